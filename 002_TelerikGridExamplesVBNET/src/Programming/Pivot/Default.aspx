<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.Pivot.DefaultVB" %>
<html>
<head>
	<title>Pivot</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
