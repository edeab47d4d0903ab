<%@ Page Inherits="Telerik.GridExamplesCSharp.GeneralFeatures.Paging.DefaultCS" %>
<html>
<head>
	<title>Paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<PagerStyle Mode="NextPrevAndNumeric" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid2" runat="server" AllowPaging="True">
			<PagerStyle Mode="NumericPages" Position="Top" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid3" runat="server" AllowPaging="True">
			<PagerStyle Mode="Advanced" Position="TopAndBottom" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid4" runat="server" AllowPaging="True" AllowCustomPaging="True">
			<PagerStyle Mode="NextPrevAndNumeric" />
			<MasterTableView VirtualItemCount="200" />
		</radG:RadGrid>
	</form>
</body>
</html>
