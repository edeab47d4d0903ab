<%@ Page Inherits="Telerik.GridExamplesVBNET.Hierarchy.TwoTablesAtLevel.DefaultVB" %>
<html>
<head>
	<title>Two tables at a level</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView DataKeyNames="OrderID">
				<DetailTables>
					<radG:GridTableView DataMember="Customers">
						<ParentTableRelation>
							<radG:GridRelationFields MasterKeyField="CustomerID" DetailKeyField="CustomerID" />
						</ParentTableRelation>
					</radG:GridTableView>
					<radG:GridTableView DataMember="Employees">
						<ParentTableRelation>
							<radG:GridRelationFields MasterKeyField="EmployeeID" DetailKeyField="EmployeeID" />
						</ParentTableRelation>
					</radG:GridTableView>
				</DetailTables>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
