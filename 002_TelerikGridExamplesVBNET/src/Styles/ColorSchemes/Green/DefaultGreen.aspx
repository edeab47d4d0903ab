<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Green.DefaultVB" %>
<html>
<head>
	<title>Green color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Green" />
	</form>
</body>
</html>
