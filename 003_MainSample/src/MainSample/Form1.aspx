<%@ Page AutoEventWireup="false" Inherits="MainSample.WebForm1" %>
<%@ Register TagPrefix="gtp" Namespace="PlexityHide.GTP.WEB" Assembly="PlexityHide.GTP" %>
<html>
<body>
<form id="Form1" runat="server">
<p>Grid colors:
<asp:RadioButtonList id="RBLGridColors" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="true">1</asp:ListItem>
<asp:ListItem Value="2">2</asp:ListItem>
<asp:ListItem Value="3">3</asp:ListItem>
<asp:ListItem Value="4">4</asp:ListItem>
</asp:RadioButtonList></p>
<p>Time item area:
<asp:RadioButtonList id="RBLTimeItemArea" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="true">1</asp:ListItem>
<asp:ListItem Value="2">2</asp:ListItem>
<asp:ListItem Value="3">3</asp:ListItem>
<asp:ListItem Value="4">4</asp:ListItem>
</asp:RadioButtonList></p>
<p>Time item colors:
<asp:RadioButtonList id="RBLTimeItemColor" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
<asp:ListItem Value="1" Selected="true">Wild colors</asp:ListItem>
<asp:ListItem Value="2">Autumn</asp:ListItem>
<asp:ListItem Value="3">Really somber</asp:ListItem>
<asp:ListItem Value="4">Nineties pc</asp:ListItem>
</asp:RadioButtonList></p>
<p><asp:CheckBox id="cbRelations" runat="server" AutoPostBack="true" Text="Relations" />
<asp:CheckBox id="cbTimeItemTexts" runat="server" AutoPostBack="true" Text="Time item texts" /></p>
<gtp:Gantt_ASP id="Gantt_ASP1" runat="server" />
</form>
</body>
</html>
