<%@ Page Inherits="Telerik.GridExamplesVBNET.DataEditing.TemplateFormUpdate.DefaultVB" %>
<html>
<head>
	<title>Template form update</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Label ID="Label1" runat="server" />
		<asp:Label ID="Label2" runat="server" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False" CommandItemDisplay="Top">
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
				<EditFormSettings EditFormType="Template">
					<FormTemplate>
						<table>
							<tr><td>TitleOfCourtesy:</td><td><asp:DropDownList ID="ddlTOC" runat="server" /></td></tr>
							<tr><td>FirstName:</td><td><asp:TextBox ID="TextBox2" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.FirstName") %>' /></td></tr>
							<tr><td>LastName:</td><td><asp:TextBox ID="TextBox3" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.LastName") %>' /></td></tr>
							<tr><td>Title:</td><td><asp:TextBox ID="TextBox4" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Title") %>' /></td></tr>
							<tr><td>HireDate:</td><td><asp:TextBox ID="Textbox5" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.HireDate", "{0:d}") %>' /></td></tr>
							<tr><td>BirthDate:</td><td><asp:TextBox ID="TextBox11" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.BirthDate", "{0:d}") %>' /></td></tr>
							<tr><td>Address:</td><td><asp:TextBox ID="TextBox6" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Address") %>' /></td></tr>
							<tr><td>City:</td><td><asp:TextBox ID="TextBox8" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.City") %>' /></td></tr>
							<tr><td>Region:</td><td><asp:TextBox ID="TextBox9" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Region") %>' /></td></tr>
							<tr><td>Country:</td><td><asp:TextBox ID="TextBox7" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.Country") %>' /></td></tr>
							<tr><td>HomePhone:</td><td><asp:TextBox ID="TextBox10" runat="server" Text='<%# DataBinder.Eval(Container, "DataItem.HomePhone") %>' /></td></tr>
							<tr><td>Notes:</td><td><asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Text='<%# DataBinder.Eval(Container, "DataItem.Notes") %>' /></td></tr>
						</table>
						<asp:Button ID="btnUpdate" runat="server" Text="Update" CommandName="Update" Visible='<%# Container.ItemIndex >= 0 %>' />
						<asp:Button ID="btnInsert" runat="server" Text="Insert" CommandName="PerformInsert" Visible='<%# Container.ItemIndex < 0 %>' />
						<asp:Button ID="btnCancel" runat="server" Text="Cancel" CommandName="Cancel" CausesValidation="False" />
					</FormTemplate>
				</EditFormSettings>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
