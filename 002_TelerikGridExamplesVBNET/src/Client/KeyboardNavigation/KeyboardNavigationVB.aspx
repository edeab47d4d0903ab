<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.KeyboardNavigation.DefaultVB" %>
<html>
<head>
	<title>Keyboard navigation</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<asp:Image ID="Image1" runat="server" />
	</form>
</body>
</html>
