<%@ Page Inherits="Telerik.GridExamplesVBNET.GeneralFeatures.Migration.DefaultVB" %>
<html>
<head>
	<title>Migration</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DataGrid ID="DataGrid1" runat="server" AllowPaging="True" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" />
		<radG:RadGrid ID="RadGrid2" runat="server" AllowPaging="True">
			<PagerStyle Mode="NumericPages" />
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
