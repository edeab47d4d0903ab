<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Blue.DefaultCS" %>
<html>
<head>
	<title>Blue color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Blue" />
	</form>
</body>
</html>
