<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Desert.DefaultVB" %>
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
