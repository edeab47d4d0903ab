<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.NeedDataSource.DefaultVB" %>
<html>
<head>
	<title>NeedDataSource</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
