<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.GridInModalDialogs.DefaultCS" %>
<html>
<head>
	<title>Grid in modal dialogs</title>
</head>
<body>
	<a href="../../QuickStart/GridExamples/Client/GridInModalDialogs/DefaultCS1.aspx" onclick="window.open(this.href, 'Dialog', 'width=800,height=600'); return false;">Open the grid</a>
</body>
</html>
