<%@ Page Inherits="QuickStart.GridExamples.Client.GridInModalDialogs.DefaultCS2" %>
<html>
<head>
	<title>Grid in modal dialogs</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
