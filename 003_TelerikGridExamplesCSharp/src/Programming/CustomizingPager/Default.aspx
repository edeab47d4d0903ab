<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.CustomizingPager.DefaultCS" %>
<html>
<head>
	<title>Customizing the pager</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
