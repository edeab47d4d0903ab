<%@ Page Inherits="Telerik.GridExamplesVBNET.GroupBy.GroupLoadModeClient.DefaultVB" %>
<html>
<head>
	<title>Group load mode: client</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" ShowGroupPanel="True">
			<MasterTableView GroupLoadMode="Client">
				<GroupByExpressions>
					<radG:GridGroupByExpression>
						<SelectFields><radG:GridGroupByField FieldName="Country" /></SelectFields>
						<GroupByFields><radG:GridGroupByField FieldName="Country" /></GroupByFields>
					</radG:GridGroupByExpression>
					<radG:GridGroupByExpression>
						<SelectFields><radG:GridGroupByField FieldName="City" /></SelectFields>
						<GroupByFields><radG:GridGroupByField FieldName="City" /></GroupByFields>
					</radG:GridGroupByExpression>
				</GroupByExpressions>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="btnPostBack" runat="server" Text="Postback" />
	</form>
</body>
</html>
