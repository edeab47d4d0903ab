<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.Resizing.DefaultCS" %>
<html>
<head>
	<title>Resizing</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" Text="AllowColumnResize" />
		<asp:CheckBox ID="CheckBox2" runat="server" AutoPostBack="True" Text="AllowRowResize" />
		<asp:CheckBox ID="CheckBox3" runat="server" AutoPostBack="True" Text="EnableRealTimeResize" />
		<asp:CheckBox ID="CheckBox4" runat="server" AutoPostBack="True" Text="ResizeGridOnColumnResize" />
		<asp:CheckBox ID="CheckBox5" runat="server" AutoPostBack="True" Text="ClipCellContentOnResize" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<ClientSettings>
				<Resizing AllowColumnResize="True" />
			</ClientSettings>
		</radG:RadGrid>
	</form>
</body>
</html>
