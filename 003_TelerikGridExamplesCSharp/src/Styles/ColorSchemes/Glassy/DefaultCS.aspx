<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Glassy.DefaultCS" %>
<html>
<head>
	<title>Glassy color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Glassy" />
	</form>
</body>
</html>
