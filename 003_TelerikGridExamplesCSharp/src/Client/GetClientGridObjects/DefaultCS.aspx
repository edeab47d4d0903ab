<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.GetClientGridObjects.DefaultCS" %>
<html>
<head>
	<title>Get client grid objects</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<radG:RadGrid ID="RadGrid2" runat="server" />
		<radG:RadGrid ID="RadGrid3" runat="server" />
		<radG:RadGrid ID="RadGrid4" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
