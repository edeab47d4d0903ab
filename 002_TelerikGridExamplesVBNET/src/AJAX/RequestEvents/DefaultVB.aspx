<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.RequestEvents.DefaultVB" %>
<html>
<head>
	<title>Request events</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
