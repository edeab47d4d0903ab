<%@ Page Inherits="Telerik.GridExamplesVBNET.DataEditing.UserControlEditForm.DefaultVB" %>
<html>
<head>
	<title>User control edit form</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False" CommandItemDisplay="Top" DataKeyNames="EmployeeID">
				<Columns>
					<radG:GridEditCommandColumn />
					<radG:GridBoundColumn DataField="EmployeeID" UniqueName="EmployeeID" HeaderText="EmployeeID" />
					<radG:GridBoundColumn DataField="TitleOfCourtesy" UniqueName="TitleOfCourtesy" HeaderText="TitleOfCourtesy" />
					<radG:GridBoundColumn DataField="FirstName" UniqueName="FirstName" HeaderText="FirstName" />
					<radG:GridBoundColumn DataField="LastName" UniqueName="LastName" HeaderText="LastName" />
					<radG:GridBoundColumn DataField="Title" UniqueName="Title" HeaderText="Title" />
					<radG:GridBoundColumn DataField="HireDate" UniqueName="HireDate" HeaderText="HireDate" DataFormatString="{0:d}" />
					<radG:GridBoundColumn DataField="BirthDate" UniqueName="BirthDate" HeaderText="BirthDate" DataFormatString="{0:d}" />
					<radG:GridBoundColumn DataField="City" UniqueName="City" HeaderText="City" />
					<radG:GridBoundColumn DataField="Country" UniqueName="Country" HeaderText="Country" />
				</Columns>
				<EditFormSettings EditFormType="WebUserControl" UserControlName="EmployeeDetailsVB.ascx" />
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
