<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.VirtualScrollPaging.DefaultVB" %>
<html>
<head>
	<title>Virtual scroll paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowCustomPaging="True" PageSize="50">
			<PagerStyle Mode="NextPrevNumericAndAdvanced" />
			<MasterTableView VirtualItemCount="3000" />
		</radG:RadGrid>
	</form>
</body>
</html>
