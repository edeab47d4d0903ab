<%@ Page Inherits="Telerik.GridExamplesVBNET.GeneralFeatures.Filt.DefaultVB" %>
<html>
<head>
	<title>Filtering</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowFilteringByColumn="True" ShowFooter="True" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
