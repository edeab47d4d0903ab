<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Desert.DefaultCS" %>
<html>
<head>
	<title>Desert color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Desert" />
	</form>
</body>
</html>
