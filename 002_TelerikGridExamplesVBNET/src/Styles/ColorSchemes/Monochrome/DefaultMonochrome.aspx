<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Monochrome.DefaultVB" %>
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
