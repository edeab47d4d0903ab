<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Grey.DefaultVB" %>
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
