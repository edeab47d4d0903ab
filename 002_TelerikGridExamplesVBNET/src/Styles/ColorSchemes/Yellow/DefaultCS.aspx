<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Yellow.DefaultVB" %>
<html>
<head>
	<title>Yellow color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Yellow" />
	</form>
</body>
</html>
