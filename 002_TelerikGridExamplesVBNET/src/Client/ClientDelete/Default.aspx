<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.ClientDelete.DefaultVB" %>
<html>
<head>
	<title>Client-side delete</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView DataKeyNames="OrderID,ProductID">
				<Columns>
					<radG:GridButtonColumn CommandName="Delete" Text="Delete" UniqueName="DeleteColumn" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
