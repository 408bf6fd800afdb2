<%@ Page AutoEventWireup="false" Inherits="SampleWithTwoGantts.WebForm1" %>
<%@ Register TagPrefix="gtp" Namespace="PlexityHide.GTP.WEB" Assembly="PlexityHide.GTP" %>
<html>
<body>
<form id="Form1" runat="server">
<gtp:Gantt_ASP id="Gantt_ASP1" runat="server" />
<gtp:Gantt_ASP id="Gantt_ASP2" runat="server" />
</form>
</body>
</html>
