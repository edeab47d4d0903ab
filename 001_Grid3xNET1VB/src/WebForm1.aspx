<%@ Page Inherits="Grid3xNET1VB.WebForm1" %>
<html>
<head>
	<title>WebForm1</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False">
				<Columns>
					<radG:GridBoundColumn DataField="LastName" UniqueName="LastName" HeaderText="LastName" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
