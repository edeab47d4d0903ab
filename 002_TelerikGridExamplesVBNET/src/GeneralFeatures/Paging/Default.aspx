<%@ Page Inherits="Telerik.GridExamplesVBNET.GeneralFeatures.Paging.DefaultVB" %>
<html>
<head>
	<title>Paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<PagerStyle Mode="NextPrevAndNumeric" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid2" runat="server" AllowPaging="True">
			<PagerStyle Mode="NumericPages" Position="Top" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid3" runat="server" AllowPaging="True">
			<PagerStyle Mode="Advanced" Position="TopAndBottom" />
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid4" runat="server" AllowPaging="True">
			<MasterTableView AutoGenerateColumns="False">
				<Columns>
					<radG:GridTemplateColumn UniqueName="ContactName">
						<HeaderTemplate>
							<asp:LinkButton ID="ShowAll" runat="server" CommandName="ShowAll" Text="All" />
						</HeaderTemplate>
						<ItemTemplate><%# DataBinder.Eval(Container, "DataItem.ContactName") %></ItemTemplate>
					</radG:GridTemplateColumn>
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
