<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.Sort.DefaultVB" %>
<html>
<head>
	<title>Sort expressions</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DropDownList ID="DropDownList1" runat="server" AutoPostBack="True">
			<asp:ListItem>False</asp:ListItem>
			<asp:ListItem>True</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="DropDownList3" runat="server">
			<asp:ListItem>CustomerID</asp:ListItem>
			<asp:ListItem>Country</asp:ListItem>
			<asp:ListItem>City</asp:ListItem>
			<asp:ListItem>CompanyName</asp:ListItem>
			<asp:ListItem>ContactName</asp:ListItem>
			<asp:ListItem>ContactTitle</asp:ListItem>
			<asp:ListItem>PostalCode</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="DropDownList2" runat="server">
			<asp:ListItem>Ascending</asp:ListItem>
			<asp:ListItem>Descending</asp:ListItem>
		</asp:DropDownList>
		<asp:Button ID="btnAddExpression" runat="server" Text="Add expression" />
		<asp:Button ID="Clear" runat="server" Text="Clear" />
		<asp:TextBox ID="TextBox1" runat="server" />
		<asp:Button ID="btnPostBack" runat="server" Text="Postback" />
		<radG:RadGrid ID="RadGrid1" runat="server" AllowSorting="True" />
	</form>
</body>
</html>
