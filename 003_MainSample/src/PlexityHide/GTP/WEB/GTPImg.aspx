<%@ Page AutoEventWireup="false" Inherits="PlexityHide.GTP.WEB.GTPImg" %>
