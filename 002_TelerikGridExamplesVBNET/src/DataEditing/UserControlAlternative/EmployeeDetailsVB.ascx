<%@ Control %>
<table>
	<tr><td>TitleOfCourtesy:</td><td><asp:TextBox ID="TextBox1" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.TitleOfCourtesy") %>' /></td></tr>
	<tr><td>FirstName:</td><td><asp:TextBox ID="TextBox2" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.FirstName") %>' /></td></tr>
	<tr><td>LastName:</td><td><asp:TextBox ID="TextBox3" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.LastName") %>' /></td></tr>
	<tr><td>Title:</td><td><asp:TextBox ID="TextBox4" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Title") %>' /></td></tr>
	<tr><td>City:</td><td><asp:TextBox ID="TextBox5" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.City") %>' /></td></tr>
	<tr><td>Country:</td><td><asp:TextBox ID="TextBox6" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.Country") %>' /></td></tr>
	<tr><td>HomePhone:</td><td><asp:TextBox ID="TextBox7" runat="server" Text='<%# DataBinder.Eval(NamingContainer, "DataItem.HomePhone") %>' /></td></tr>
</table>
<asp:Button ID="btnUpdate" runat="server" Text="Update" CommandName="Update" />
<asp:Button ID="btnCancel" runat="server" Text="Cancel" CommandName="Cancel" CausesValidation="False" />
