<%@ Page Inherits="Telerik.GridExamplesCSharp.Client.GridInFrames.DefaultCS" %>
<html>
<head>
	<title>Grid in frames</title>
</head>
<body>
	<iframe src="DefaultFrameCS.aspx" width="100%" height="600"></iframe>
</body>
</html>
