<%@ Page Inherits="Grid3xNET1VB.Resources" %>
<html>
<head>
	<title>Resources</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DataGrid ID="DataGrid1" runat="server" />
	</form>
</body>
</html>
