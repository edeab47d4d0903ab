<%@ Page Inherits="Telerik.GridExamplesCSharp.AJAX.VirtualScrollPaging.DefaultCS" %>
<html>
<head>
	<title>Virtual scroll paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" PageSize="50">
			<PagerStyle Mode="NextPrevNumericAndAdvanced" />
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
