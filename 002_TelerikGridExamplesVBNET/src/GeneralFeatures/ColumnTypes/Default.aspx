<%@ Page Inherits="Telerik.GridExamplesVBNET.GeneralFeatures.ColumnTypes.DefaultVB" %>
<html>
<head>
	<title>Column types</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Button ID="btnExport" runat="server" Text="Export to Excel" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False" EditMode="InPlace">
				<Columns>
					<radG:GridEditCommandColumn />
					<radG:GridBoundColumn DataField="CustomerID" HeaderText="CustomerID" ReadOnly="True" />
					<radG:GridBoundColumn DataField="CompanyName" HeaderText="CompanyName" />
					<radG:GridBoundColumn DataField="ContactName" HeaderText="ContactName" />
					<radG:GridBoundColumn DataField="ContactTitle" HeaderText="ContactTitle" />
					<radG:GridBoundColumn DataField="Address" HeaderText="Address" />
					<radG:GridBoundColumn DataField="PostalCode" HeaderText="PostalCode" />
					<radG:GridCheckBoxColumn DataField="Bool" HeaderText="CheckBox column" UniqueName="CheckBoxColumn" />
					<radG:GridDropDownColumn DataField="Bool" HeaderText="DropDown column" UniqueName="DropDownColumn" ListTextField="Text" ListValueField="Value" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
