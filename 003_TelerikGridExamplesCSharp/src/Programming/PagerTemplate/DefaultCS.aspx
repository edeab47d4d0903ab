<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.PagerTemplate.DefaultCS" %>
<html>
<head>
	<title>Pager template</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<MasterTableView>
				<PagerTemplate>
					<asp:TextBox ID="tbPageNumber" runat="server" Columns="3" />
					<asp:Button ID="btnChangePage" runat="server" CommandName="CustomChangePage" Text="Go" />
				</PagerTemplate>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
