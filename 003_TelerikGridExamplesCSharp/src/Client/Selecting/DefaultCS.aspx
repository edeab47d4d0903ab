<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.Selecting.DefaultCS" %>
<html>
<head>
	<title>Selecting</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" Text="AllowRowSelect" />
		<asp:CheckBox ID="CheckBox2" runat="server" AutoPostBack="True" Text="AllowMultiRowSelection" />
		<asp:CheckBox ID="CheckBox3" runat="server" AutoPostBack="True" Text="EnableDragToSelectRows" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<ClientSettings>
				<Selecting AllowRowSelect="True" />
			</ClientSettings>
		</radG:RadGrid>
	</form>
</body>
</html>
