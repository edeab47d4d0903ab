<%@ Page Inherits="Telerik.GridExamplesVBNET.Hierarchy.SelfReferencing.DefaultVB" %>
<html>
<head>
	<title>Self-referencing hierarchy</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView HierarchyDefaultExpanded="True">
				<SelfHierarchySettings KeyName="ID" ParentKeyName="ParentID" />
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
