<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.SEOPaging.DefaultVB" %>
<html>
<head>
	<title>SEO paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<PagerStyle Mode="NumericPages" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid2" runat="server" AllowPaging="True">
			<PagerStyle Mode="NextPrevAndNumeric" />
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
