<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.GridInFrames.DefaultFrameCS" %>
<html>
<head>
	<title>Grid in frames</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" />
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
