<%@ Page Inherits="Telerik.GridExamplesCSharp.GroupBy.Expressions.DefaultCS" %>
<html>
<head>
	<title>Group-by expressions</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:TextBox ID="TextBox1" runat="server" Text="Country Group By Country" />
		<asp:Button ID="btnGroupBy" runat="server" Text="Group by" />
		<asp:Button ID="btnClearAll" runat="server" Text="Clear all" />
		<asp:CheckBox ID="CheckBox1" runat="server" Text="Groups expanded" Checked="True" AutoPostBack="True" />
		<asp:Button ID="btnPostBack" runat="server" Text="Postback" />
		<asp:Label ID="Label1" runat="server" Visible="False" />
		<radG:RadGrid ID="RadGrid1" runat="server" GroupingEnabled="True" />
	</form>
</body>
</html>
