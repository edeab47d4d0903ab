<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Lime.DefaultVB" %>
<html>
<head>
	<title>Lime color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Lime" />
	</form>
</body>
</html>
