<%@ Page Inherits="Telerik.GridExamplesVBNET.AJAX.LoadingTemplate.DefaultVB" %>
<html>
<head>
	<title>Loading template</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<asp:Label ID="Label1" runat="server" Text="Transparency" />
		<asp:TextBox ID="TextBox1" runat="server" />
		<asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="TextBox1" Type="Integer" MinimumValue="0" MaximumValue="100" ErrorMessage="0 to 100" />
		<asp:Button ID="Button2" runat="server" Text="Apply" />
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<radG:RadGrid ID="RadGrid2" runat="server" />
	</form>
</body>
</html>
