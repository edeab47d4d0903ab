<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Classic.DefaultCS" %>
<html>
<head>
	<title>Classic color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Classic" />
	</form>
</body>
</html>
