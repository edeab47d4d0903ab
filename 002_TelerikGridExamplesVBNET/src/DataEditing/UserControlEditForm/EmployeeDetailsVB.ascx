<%@ Control %>
<table>
	<tr><td>TitleOfCourtesy:</td><td><asp:DropDownList ID="ddlTOC" runat="server" SelectedValue='<%# DataBinder.Eval(NamingContainer, "DataItem.TitleOfCourtesy") %>'>
		<asp:ListItem>Dr.</asp:ListItem>
		<asp:ListItem>Mr.</asp:ListItem>
		<asp:ListItem>Mrs.</asp:ListItem>
		<asp:ListItem>Ms.</asp:ListItem>
	</asp:DropDownList></td></tr>
	<tr><td>FirstName:</td><td><asp:TextBox ID="TextBox2" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.FirstName") %>' /></td></tr>
	<tr><td>LastName:</td><td><asp:TextBox ID="TextBox3" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.LastName") %>' /></td></tr>
	<tr><td>Title:</td><td><asp:TextBox ID="TextBox4" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Title") %>' /></td></tr>
	<tr><td>HireDate:</td><td><asp:TextBox ID="Textbox5" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.HireDate", "{0:d}") %>' /></td></tr>
	<tr><td>BirthDate:</td><td><asp:TextBox ID="TextBox11" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.BirthDate", "{0:d}") %>' /></td></tr>
	<tr><td>Address:</td><td><asp:TextBox ID="TextBox6" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Address") %>' /></td></tr>
	<tr><td>City:</td><td><asp:TextBox ID="TextBox8" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.City") %>' /></td></tr>
	<tr><td>Region:</td><td><asp:TextBox ID="TextBox9" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Region") %>' /></td></tr>
	<tr><td>Country:</td><td><asp:TextBox ID="TextBox7" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Country") %>' /></td></tr>
	<tr><td>HomePhone:</td><td><asp:TextBox ID="TextBox10" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.HomePhone") %>' /></td></tr>
	<tr><td>Notes:</td><td><asp:TextBox ID="TextBox1" runat="server" TextMode="MultiLine" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Notes") %>' /></td></tr>
</table>
<asp:Button ID="btnUpdate" runat="server" Text="Update" CommandName="Update" Visible='<%# Convert.ToInt32(DataBinder.Eval(NamingContainer, "ItemIndex")) >= 0 %>' />
<asp:Button ID="btnInsert" runat="server" Text="Insert" CommandName="PerformInsert" Visible='<%# Convert.ToInt32(DataBinder.Eval(NamingContainer, "ItemIndex")) < 0 %>' />
<asp:Button ID="btnCancel" runat="server" Text="Cancel" CommandName="Cancel" CausesValidation="False" />
