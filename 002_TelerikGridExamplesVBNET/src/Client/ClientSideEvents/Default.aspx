<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.ClientSideEvents.DefaultVB" %>
<html>
<head>
	<title>Client-side events</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<asp:Label ID="Label1" runat="server" />
		<asp:TextBox ID="TextBox1" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
