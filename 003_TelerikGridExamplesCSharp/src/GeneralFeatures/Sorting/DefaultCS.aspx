<%@ Page Inherits="Telerik.GridExamplesCSharp.GeneralFeatures.Sorting.DefaultCS" %>
<html>
<head>
	<title>Sorting</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="True">
			<asp:ListItem>False</asp:ListItem>
			<asp:ListItem>True</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="Dropdownlist2" runat="server" AutoPostBack="True">
			<asp:ListItem>True</asp:ListItem>
			<asp:ListItem>False</asp:ListItem>
		</asp:DropDownList>
		<asp:CheckBox ID="CheckBox1" runat="server" Text="Add sort expressions" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowSorting="True" />
	</form>
</body>
</html>
