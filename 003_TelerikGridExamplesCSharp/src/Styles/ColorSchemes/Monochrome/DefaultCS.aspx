<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Monochrome.DefaultCS" %>
<html>
<head>
	<title>Monochrome color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Monochrome" />
	</form>
</body>
</html>
