<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.Windows.DefaultVB" %>
<html>
<head>
	<title>Windows color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="Windows" />
	</form>
</body>
</html>
