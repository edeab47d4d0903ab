<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.CommandItem.DefaultCS" %>
<html>
<head>
	<title>Command item</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowMultiRowSelection="True">
			<MasterTableView AutoGenerateColumns="False" EditMode="InPlace" CommandItemDisplay="Top" DataKeyNames="CustomerID">
				<CommandItemTemplate>
					<asp:LinkButton ID="btnEditSelected" runat="server" CommandName="EditSelected" Text="Edit selected" />
					<asp:LinkButton ID="btnUpdateEdited" runat="server" CommandName="UpdateEdited" Text="Update" />
					<asp:LinkButton ID="btnCancel" runat="server" CommandName="CancelAll" Text="Cancel editing" />
					<asp:LinkButton ID="LinkButton2" runat="server" CommandName="InitInsert" Text="Add new" />
					<asp:LinkButton ID="LinkButton3" runat="server" CommandName="PerformInsert" Text="Add this customer" />
					<asp:LinkButton ID="LinkButton1" runat="server" CommandName="DeleteSelected" Text="Delete selected customers" />
				</CommandItemTemplate>
				<Columns>
					<radG:GridButtonColumn CommandName="Select" Text="Select" UniqueName="SelectColumn" />
					<radG:GridBoundColumn DataField="CustomerID" HeaderText="CustomerID" />
					<radG:GridBoundColumn DataField="CompanyName" HeaderText="CompanyName" />
					<radG:GridBoundColumn DataField="ContactName" HeaderText="ContactName" />
					<radG:GridBoundColumn DataField="ContactTitle" HeaderText="ContactTitle" />
					<radG:GridBoundColumn DataField="Address" HeaderText="Address" />
					<radG:GridBoundColumn DataField="City" HeaderText="City" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid2" runat="server" EnableViewState="False" />
	</form>
</body>
</html>
