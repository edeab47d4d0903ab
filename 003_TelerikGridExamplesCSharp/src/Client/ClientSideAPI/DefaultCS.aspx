<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.ClientSideAPI.DefaultCS" %>
<html>
<head>
	<title>Client-side API</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" Text="ReorderColumnsOnClient" />
		<asp:CheckBox ID="CheckBox2" runat="server" AutoPostBack="True" Text="ResizeGridOnColumnResize" />
		<asp:CheckBox ID="CheckBox3" runat="server" AutoPostBack="True" Text="ClipCellContentOnResize" />
		<asp:Label ID="Label1" runat="server" /><asp:TextBox ID="TextBox1" runat="server" />
		<asp:Label ID="Label2" runat="server" /><asp:TextBox ID="TextBox2" runat="server" />
		<asp:Label ID="Label3" runat="server" /><asp:TextBox ID="TextBox3" runat="server" />
		<asp:Label ID="Label4" runat="server" /><asp:TextBox ID="TextBox4" runat="server" />
		<asp:Label ID="Label5" runat="server" /><asp:TextBox ID="TextBox5" runat="server" />
		<asp:Label ID="Label6" runat="server" /><asp:TextBox ID="TextBox6" runat="server" />
		<asp:Label ID="Label7" runat="server" /><asp:TextBox ID="TextBox7" runat="server" />
		<asp:Label ID="Label8" runat="server" /><asp:TextBox ID="TextBox8" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<ClientSettings AllowColumnsReorder="True">
				<Resizing AllowColumnResize="True" />
			</ClientSettings>
		</radG:RadGrid>
	</form>
</body>
</html>
