<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Brick.DefaultCS" %>
<html>
<head>
	<title>Brick color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Brick" />
	</form>
</body>
</html>
