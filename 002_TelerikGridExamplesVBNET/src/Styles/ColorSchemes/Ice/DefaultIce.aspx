<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Ice.DefaultVB" %>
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
