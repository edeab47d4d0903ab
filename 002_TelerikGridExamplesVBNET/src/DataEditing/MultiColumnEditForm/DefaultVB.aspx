<%@ Page Inherits="Telerik.GridExamplesVBNET.DataEditing.MultiColumnEditForm.DefaultVB" %>
<html>
<head>
	<title>Multi-column edit form</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView>
				<Columns>
					<radG:GridEditCommandColumn />
				</Columns>
				<EditFormSettings ColumnNumber="2" />
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
