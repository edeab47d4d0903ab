<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.ViewState.DefaultCS" %>
<html>
<head>
	<title>ViewState</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="True">
			<asp:ListItem Value="Yes">Yes</asp:ListItem>
			<asp:ListItem Value="No">No</asp:ListItem>
		</asp:DropDownList>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<asp:Label ID="Label1" runat="server" />
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
