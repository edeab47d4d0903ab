<%@ Page Inherits="Telerik.GridExamples.Grid.Examples.Overview.DefaultVB" %>
<html>
<head>
	<title>Overview</title>
</head>
<body>
</body>
</html>
