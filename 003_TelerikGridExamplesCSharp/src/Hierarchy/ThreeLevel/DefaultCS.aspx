<%@ Page Inherits="Telerik.GridExamplesCSharp.Hierarchy.ThreeLevel.DefaultCS" %>
<html>
<head>
	<title>Three-level hierarchy</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView DataKeyNames="CustomerID">
				<DetailTables>
					<radG:GridTableView DataMember="Orders" DataKeyNames="OrderID">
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
