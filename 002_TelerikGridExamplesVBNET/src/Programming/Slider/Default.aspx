<%@ Page Inherits="Telerik.GridExamplesVBNET.Programming.Slider.DefaultVB" %>
<html>
<head>
	<title>Slider</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:DropDownList ID="ddlPagerMode" runat="server" AutoPostBack="True">
			<asp:ListItem Value="Slider" />
			<asp:ListItem Value="Advanced" />
			<asp:ListItem Value="NextPrevNumericAndAdvanced" />
		</asp:DropDownList>
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True">
			<MasterTableView AllowCustomPaging="True" PageSize="15" VirtualItemCount="3000">
				<PagerStyle Mode="Slider" />
			</MasterTableView>
		</radG:RadGrid>
		<asp:Label ID="Label1" runat="server" />
	</form>
</body>
</html>
