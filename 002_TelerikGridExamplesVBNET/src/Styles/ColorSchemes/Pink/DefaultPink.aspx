<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Pink.DefaultVB" %>
<html>
<head>
	<title>Pink color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Pink" />
	</form>
</body>
</html>
