<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.ColumnsReorder.DefaultCS" %>
<html>
<head>
	<title>Columns reorder</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" Text="AllowColumnsReorder" />
		<asp:CheckBox ID="CheckBox2" runat="server" AutoPostBack="True" Text="ReorderColumnsOnClient" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<ClientSettings AllowColumnsReorder="True" />
		</radG:RadGrid>
	</form>
</body>
</html>
