<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.RecreateScripts.DefaultVB" %>
<html>
<head>
	<title>Recreate scripts</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
	</form>
</body>
</html>
