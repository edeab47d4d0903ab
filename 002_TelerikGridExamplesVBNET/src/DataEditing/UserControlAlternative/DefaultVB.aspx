<%@ Page Inherits="Telerik.GridExamplesVBNET.DataEditing.UserControlAlternative.DefaultVB" %>
<html>
<head>
	<title>User control edit form: alternative</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Label ID="Label1" runat="server" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView>
				<Columns>
					<radG:GridEditCommandColumn />
				</Columns>
				<EditFormSettings EditFormType="WebUserControl" UserControlName="EmployeeDetailsVB.ascx" />
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
