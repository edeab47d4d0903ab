<%@ Page Inherits="Telerik.GridExamplesCSharp.Programming.WebMail.DefaultCS" %>
<html>
<head>
	<title>Web mail</title>
</head>
<body>
	<form id="Form1" runat="server">
		<asp:LinkButton ID="GoToInbox" runat="server" Text="Inbox" OnClick="GoToInboxClick" />
		<radG:RadGrid ID="FoldersTree" runat="server">
			<MasterTableView AutoGenerateColumns="False" DataKeyNames="FolderID" HierarchyLoadMode="Client">
				<Columns>
					<radG:GridBoundColumn DataField="FolderID" UniqueName="FolderID" Visible="False" />
					<radG:GridBoundColumn DataField="FolderName" UniqueName="FolderName" Visible="False" />
					<radG:GridTemplateColumn UniqueName="Folder"><ItemTemplate><asp:LinkButton ID="FolderLink" runat="server" CommandName="Select" Text='<%# DataBinder.Eval(Container, "DataItem.FolderName") %>' /></ItemTemplate></radG:GridTemplateColumn>
				</Columns>
				<DetailTables>
					<radG:GridTableView DataMember="SubFolders" AutoGenerateColumns="False">
						<Columns>
							<radG:GridBoundColumn DataField="SubFolderID" UniqueName="SubFolderID" Visible="False" />
							<radG:GridBoundColumn DataField="ParentFolder" UniqueName="ParentFolder" Visible="False" />
							<radG:GridBoundColumn DataField="FolderName" UniqueName="FolderName" Visible="False" />
							<radG:GridTemplateColumn UniqueName="Folder"><ItemTemplate><asp:LinkButton ID="FolderLink" runat="server" CommandName="Select" Text='<%# DataBinder.Eval(Container, "DataItem.FolderName") %>' /></ItemTemplate></radG:GridTemplateColumn>
						</Columns>
					</radG:GridTableView>
				</DetailTables>
			</MasterTableView>
		</radG:RadGrid>
		<radG:RadGrid ID="RadGrid1" runat="server" AllowPaging="True" PageSize="10" AllowMultiRowSelection="True">
			<MasterTableView AutoGenerateColumns="False" DataKeyNames="MailID">
				<Columns>
					<radG:GridTemplateColumn UniqueName="CheckBoxColumn">
						<ItemTemplate><asp:CheckBox ID="CheckBox1" runat="server" AutoPostBack="True" OnCheckedChanged="ToggleRowSelection" /></ItemTemplate>
					</radG:GridTemplateColumn>
					<radG:GridBoundColumn DataField="Sender" HeaderText="From" />
					<radG:GridBoundColumn DataField="Subject" HeaderText="Subject" />
					<radG:GridBoundColumn DataField="Received" HeaderText="Received" />
				</Columns>
			</MasterTableView>
		</radG:RadGrid>
		<asp:Button ID="Button1" runat="server" Text="Postback" />
	</form>
</body>
</html>
