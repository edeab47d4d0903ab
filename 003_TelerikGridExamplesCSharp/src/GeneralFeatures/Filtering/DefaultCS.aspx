<%@ Page Inherits="Telerik.GridExamplesCSharp.GeneralFeatures.Filtering.DefaultCS" %>
<html>
<head>
	<title>Filtering</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowFilteringByColumn="True" />
	</form>
</body>
</html>
