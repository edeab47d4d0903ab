<%@ Page Inherits="Telerik.GridExamplesCSharp.GeneralFeatures.Exporting.DefaultCS" %>
<html>
<head>
	<title>Exporting</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" Text="Export all pages" />
		<asp:CheckBox ID="CheckBox2" runat="server" Text="Open in new window" />
		<asp:Button ID="Button1" runat="server" Text="Export to Excel" />
		<asp:Button ID="Button2" runat="server" Text="Export to Word" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" />
	</form>
</body>
</html>
