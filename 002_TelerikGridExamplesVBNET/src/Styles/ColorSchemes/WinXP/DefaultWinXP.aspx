<%@ Page Inherits="Telerik.GridExamplesVBNET.Styles.ColorSchemes.WinXP.DefaultVB" %>
<html>
<head>
	<title>WinXP color scheme</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" Skin="WinXP" />
	</form>
</body>
</html>
