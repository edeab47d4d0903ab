<%@ Page Inherits="Grid3xNET1VB.WebForm1" %>
<html>
<head>
	<title>WebForm1</title>
	<script type="text/javascript">
		function AttachOnChangeHandler() {
			var box = document.getElementsByName(window['LastNameBoxName'])[0];
			if (box) box.onchange = function () { alert('LastName: ' + this.value); };
		}
	</script>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False" CommandItemDisplay="Top">
				<Columns>
					<radG:GridBoundColumn DataField="LastName" UniqueName="LastName" HeaderText="LastName" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
