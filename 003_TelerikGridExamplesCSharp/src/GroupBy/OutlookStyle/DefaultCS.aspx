<%@ Page Inherits="Telerik.GridExamplesCSharp.GroupBy.OutlookStyle.DefaultCS" %>
<html>
<head>
	<title>Outlook-style grouping</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" ShowGroupPanel="True" GroupingEnabled="True">
			<ClientSettings AllowDragToGroup="True" />
			<MasterTableView>
				<GroupByExpressions>
					<radG:GridGroupByExpression>
						<SelectFields><radG:GridGroupByField FieldName="Country" /></SelectFields>
						<GroupByFields><radG:GridGroupByField FieldName="Country" /></GroupByFields>
					</radG:GridGroupByExpression>
				</GroupByExpressions>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="btnPostBack" runat="server" Text="Postback" />
	</form>
</body>
</html>
