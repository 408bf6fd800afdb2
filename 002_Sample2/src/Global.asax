<%@ Application Inherits="Sample2.Global" %>
