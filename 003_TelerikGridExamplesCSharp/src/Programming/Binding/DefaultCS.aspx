<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.Binding.DefaultCS" %>
<html>
<head>
	<title>Binding</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<radG:RadGrid ID="RadGrid2" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
