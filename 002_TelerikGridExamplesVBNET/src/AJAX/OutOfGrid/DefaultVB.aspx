<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.OutOfGrid.DefaultVB" %>
<html>
<head>
	<title>Out of grid</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowSorting="True" GroupingEnabled="True" ShowGroupPanel="True" />
	</form>
</body>
</html>
