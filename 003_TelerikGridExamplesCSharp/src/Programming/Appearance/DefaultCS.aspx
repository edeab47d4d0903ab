<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.Appearance.DefaultCS" %>
<html>
<head>
	<title>Appearance</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView DataKeyNames="CustomerID">
				<DetailTables>
					<radG:GridTableView DataMember="OrderDetails" />
				</DetailTables>
			</MasterTableView>
		</radG:RadGrid>
		<asp:DropDownList ID="DropDownList1" runat="server">
			<asp:ListItem>Customers</asp:ListItem>
			<asp:ListItem>OrderDetails</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="DropDownList4" runat="server">
			<asp:ListItem>ItemStyle</asp:ListItem>
			<asp:ListItem>HeaderStyle</asp:ListItem>
			<asp:ListItem>AlternatingItemStyle</asp:ListItem>
			<asp:ListItem>GroupHeaderItemStyle</asp:ListItem>
		</asp:DropDownList>
		<qs:ColorPicker ID="ColorPicker1" runat="server" />
		<qs:ColorPicker ID="ColorPicker2" runat="server" />
		<asp:Button ID="btnApply" runat="server" Text="Apply" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
