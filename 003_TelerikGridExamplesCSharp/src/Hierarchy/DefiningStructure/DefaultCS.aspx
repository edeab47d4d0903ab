<%@ Page Inherits="Telerik.GridExamplesCSharp.Hierarchy.DefiningStructure.DefaultCS" %>
<html>
<head>
	<title>Defining the structure in code</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:PlaceHolder ID="PlaceHolder1" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
