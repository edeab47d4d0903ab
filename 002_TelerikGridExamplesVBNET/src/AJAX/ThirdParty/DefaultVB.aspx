<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.ThirdParty.DefaultVB" %>
<html>
<head>
	<title>Third party controls</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
