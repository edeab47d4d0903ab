<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.AccessingCellsAndRows.DefaultVB" %>
<html>
<head>
	<title>Accessing cells and rows</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Label ID="Label1" runat="server" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False" EditMode="InPlace">
				<Columns>
					<radG:GridEditCommandColumn />
					<radG:GridDropDownColumn DataField="OrderID" HeaderText="OrderID" UniqueName="ddlOrderID" ListDataMember="Orders" ListTextField="OrderID" ListValueField="OrderID" />
					<radG:GridBoundColumn DataField="ShipName" HeaderText="ShipName" UniqueName="ShipName" />
					<radG:GridBoundColumn DataField="ShipAddress" HeaderText="ShipAddress" UniqueName="ShipAddress" />
					<radG:GridDropDownColumn DataField="OrderID" HeaderText="Quantity" UniqueName="ddlQuantity" ListDataMember="OrderDetails" ListTextField="Quantity" ListValueField="OrderID" />
					<radG:GridTemplateColumn UniqueName="CheckBoxColumn">
						<ItemTemplate>
							<asp:Panel ID="Panel1" runat="server">
								<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" OnCheckedChanged="CheckedChanged" />
							</asp:Panel>
						</ItemTemplate>
					</radG:GridTemplateColumn>
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
