<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Orange.DefaultVB" %>
<html>
<head>
	<title>Orange color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Orange" />
	</form>
</body>
</html>
