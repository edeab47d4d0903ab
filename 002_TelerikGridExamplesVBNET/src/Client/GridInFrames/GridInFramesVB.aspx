<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.GridInFrames.DefaultVB" %>
<html>
<head>
	<title>Grid in frames</title>
</head>
<body>
</body>
</html>
