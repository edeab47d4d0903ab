<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.SimpleBinding.DefaultVB" %>
<html>
<head>
	<title>Simple binding</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowSorting="True" />
	</form>
</body>
</html>
