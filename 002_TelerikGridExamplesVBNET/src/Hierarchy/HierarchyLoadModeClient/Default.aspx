<%@ Page Inherits="Telerik.GridExamplesVBNET.Hierarchy.HierarchyLoadModeClient.DefaultVB" %>
<html>
<head>
	<title>Hierarchy load mode: client</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView DataKeyNames="CustomerID" HierarchyLoadMode="Client">
				<DetailTables>
					<radG:GridTableView DataMember="Orders" DataKeyNames="OrderID" HierarchyLoadMode="Client">
						<ParentTableRelation>
							<radG:GridRelationFields MasterKeyField="CustomerID" DetailKeyField="CustomerID" />
						</ParentTableRelation>
						<DetailTables>
							<radG:GridTableView DataMember="OrderDetails">
								<ParentTableRelation>
									<radG:GridRelationFields MasterKeyField="OrderID" DetailKeyField="OrderID" />
								</ParentTableRelation>
							</radG:GridTableView>
						</DetailTables>
					</radG:GridTableView>
				</DetailTables>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
