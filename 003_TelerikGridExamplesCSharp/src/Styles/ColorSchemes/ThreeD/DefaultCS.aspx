<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.ThreeD.DefaultCS" %>
<html>
<head>
	<title>ThreeD color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="ThreeD" />
	</form>
</body>
</html>
