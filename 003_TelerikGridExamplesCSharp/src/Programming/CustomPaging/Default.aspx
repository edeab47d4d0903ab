<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.CustomPaging.DefaultCS" %>
<html>
<head>
	<title>Custom paging</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:TextBox ID="TextBox1" runat="server" Text="100" />
		<asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="TextBox1" ErrorMessage="Enter the item count" />
		<asp:RegularExpressionValidator ID="RegularExpressionValidator1" runat="server" ControlToValidate="TextBox1" ValidationExpression="\d+" ErrorMessage="The item count must be a number" />
		<asp:Button ID="Button1" runat="server" Text="Apply" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" AllowCustomPaging="True">
			<PagerStyle Mode="NextPrevAndNumeric" />
			<MasterTableView VirtualItemCount="100">
				<Columns>
					<radG:GridButtonColumn CommandName="Delete" Text="Delete" UniqueName="DeleteColumn" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
