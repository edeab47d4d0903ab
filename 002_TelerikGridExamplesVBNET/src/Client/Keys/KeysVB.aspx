<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.Keys.DefaultVB" %>
<html>
<head>
	<title>Keys</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
