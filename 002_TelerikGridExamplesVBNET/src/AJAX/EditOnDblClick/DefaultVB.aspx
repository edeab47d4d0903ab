<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.EditOnDblClick.DefaultVB" %>
<html>
<head>
	<title>Edit on double-click</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Label ID="Label1" runat="server" />
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView EditMode="InPlace" />
		</radG:RadGrid>
	</form>
</body>
</html>
