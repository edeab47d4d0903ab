<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Excel.DefaultCS" %>
<html>
<head>
	<title>Excel color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Excel" />
	</form>
</body>
</html>
