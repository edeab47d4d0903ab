<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.GridInModalDialogs.DefaultVB" %>
<html>
<head>
	<title>Grid in modal dialogs</title>
</head>
<body>
</body>
</html>
