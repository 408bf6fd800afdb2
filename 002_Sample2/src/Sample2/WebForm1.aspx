<%@ Page AutoEventWireup="false" Inherits="Sample2.WebForm1" %>
<%@ Register TagPrefix="gtp" Namespace="PlexityHide.GTP.WEB" Assembly="PlexityHide.GTP" %>
<html>
<body>
<form id="Form1" runat="server">
<gtp:Gantt_ASP id="Gantt_ASP1" runat="server" />
</form>
</body>
</html>
