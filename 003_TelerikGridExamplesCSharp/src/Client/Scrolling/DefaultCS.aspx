<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.Scrolling.DefaultCS" %>
<html>
<head>
	<title>Scrolling</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" Text="AllowScroll" />
		<asp:CheckBox ID="CheckBox2" runat="server" AutoPostBack="True" Text="UseStaticHeaders" />
		<asp:CheckBox ID="CheckBox3" runat="server" AutoPostBack="True" Text="ShowHeader" />
		<asp:CheckBox ID="CheckBox4" runat="server" AutoPostBack="True" Text="ShowFooter" />
		<asp:Label ID="Label1" runat="server" />
		<asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="True" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<ClientSettings>
				<Scrolling AllowScroll="True" UseStaticHeaders="True" />
			</ClientSettings>
		</radG:RadGrid>
	</form>
</body>
</html>
