<%@ Page Inherits="Telerik.GridExamplesCSharp.Styles.ColorSchemes.Grey.DefaultCS" %>
<html>
<head>
	<title>Grey color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Grey" />
	</form>
</body>
</html>
