<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Ice.DefaultCS" %>
<html>
<head>
	<title>Ice color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Ice" />
	</form>
</body>
</html>
