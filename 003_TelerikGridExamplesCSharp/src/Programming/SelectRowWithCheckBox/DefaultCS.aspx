<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.SelectRowWithCheckBox.DefaultCS" %>
<html>
<head>
	<title>Select rows with check boxes</title>
</head>
<body>
	<form id="Form1" runat="server">
		<radG:RadGrid ID="RadGrid1" runat="server" AllowMultiRowSelection="True">
			<MasterTableView>
				<Columns>
					<radG:GridTemplateColumn UniqueName="CheckBoxTemplateColumn">
						<ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" OnCheckedChanged="ToggleRowSelection" /></ItemTemplate>
					</radG:GridTemplateColumn>
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
		<asp:Button ID="Button2" runat="server" Text="Postback" />
	</form>
</body>
</html>
