<%@ Page Inherits="Telerik.GridExamplesVBNET.Client.ColumnFormatting.DefaultVB" %>
<html>
<head>
	<title>Column formatting</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DropDownList ID="ComboDates" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SelectedIndexChanged">
			<asp:ListItem Value="{0:d}">Short date</asp:ListItem>
			<asp:ListItem Value="{0:D}">Long date</asp:ListItem>
			<asp:ListItem Value="{0:yyyy-MM-dd HH:mm}">yyyy-MM-dd HH:mm</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="ComboCurrrency" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SelectedIndexChanged">
			<asp:ListItem Value="{0:C}">Currency</asp:ListItem>
			<asp:ListItem Value="{0:N2}">Two decimals</asp:ListItem>
			<asp:ListItem Value="{0:F0}">Whole number</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="ComboNumber" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SelectedIndexChanged">
			<asp:ListItem Value="{0:N}">Number</asp:ListItem>
			<asp:ListItem Value="{0:P}">Percent</asp:ListItem>
			<asp:ListItem Value="{0:E2}">Scientific</asp:ListItem>
		</asp:DropDownList>
		<asp:DropDownList ID="ComboTelephone" runat="server" AutoPostBack="True" OnSelectedIndexChanged="SelectedIndexChanged">
			<asp:ListItem Value="{0:(###) ###-####}">(###) ###-####</asp:ListItem>
			<asp:ListItem Value="{0:###-###-####}">###-###-####</asp:ListItem>
			<asp:ListItem Value="{0:### ### ####}">### ### ####</asp:ListItem>
		</asp:DropDownList>
		<radG:RadGrid ID="RadGrid1" runat="server">
			<MasterTableView AutoGenerateColumns="False">
				<Columns>
					<radG:GridBoundColumn DataField="ID" UniqueName="ID" HeaderText="ID" />
					<radG:GridBoundColumn DataField="Dates" UniqueName="Dates" HeaderText="Dates" DataFormatString="{0:d}" />
					<radG:GridBoundColumn DataField="Currency" UniqueName="Currrency" HeaderText="Currency" DataFormatString="{0:C}" />
					<radG:GridBoundColumn DataField="Number" UniqueName="Number" HeaderText="Number" DataFormatString="{0:N}" />
					<radG:GridBoundColumn DataField="Telephone" UniqueName="Telephone" HeaderText="Telephone" DataFormatString="{0:(###) ###-####}" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
	</form>
</body>
</html>
