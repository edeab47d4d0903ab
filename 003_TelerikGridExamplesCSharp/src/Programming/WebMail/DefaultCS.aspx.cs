/*
 * Runs a two-pane mail view. FoldersTree is a RadGrid of folders with SubFolders detail tables,
 * and RadGrid1 lists the mails in the chosen folder. CurrFolder keeps the chosen folder name in
 * ViewState, so it survives postbacks. Selecting a folder row or clicking the Inbox button writes
 * CurrFolder, resets paging and rebinds RadGrid1. Every query goes through GetDataTable against an
 * Access mail file, using positional parameters.
 */
namespace Telerik.GridExamplesCSharp.Programming.WebMail
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using Telerik.WebControls;
	using Telerik.QuickStart;
	using JetOleDb;
		
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		protected Telerik.WebControls.RadGrid FoldersTree;
		protected System.Web.UI.WebControls.Button Button1;
		protected Telerik.WebControls.RadGrid RadGrid1;
		private string CurrFolder
		{
			get
			{
				// ViewState holds no entry until a folder has been chosen, so Inbox is the
				// default, for example on the first request.
				object folder = ViewState["CurrFolder"];
				if(folder != null)
					return (string)folder;
				else
					return "Inbox";
			}
			set
			{	
				ViewState["CurrFolder"] = value;
			}
		}


        private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
			// CurrFolder is bound to the ? placeholder as a parameter value and is not
			// concatenated into the SQL text.
			RadGrid1.DataSource = this.GetDataTable("SELECT * FROM Mails Where FolderName = ?", CurrFolder);
			
        }
			

		protected void GoToInboxClick(Object sender, EventArgs e)
		{
			this.CurrFolder = "Inbox";
			// Row index 3 is the row this page selects as Inbox. Page_PreRender uses the same
			// index, so both must change together.
			this.FoldersTree.Items[3].Selected = true;
			// The page index goes back to 0, so the newly chosen folder's list starts at its first
			// page.
			RadGrid1.CurrentPageIndex = 0;
			RadGrid1.Rebind();
			
		}

		protected void ToggleRowSelection(object sender, EventArgs e)
		{
			((sender as CheckBox).Parent.Parent as GridItem).Selected = (sender as CheckBox).Checked;
		}

		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
            FoldersTree.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(FoldersTree_NeedDataSource);
			FoldersTree.DetailTableDataBind += new Telerik.WebControls.GridDetailTableDataBindEventHandler(FoldersTree_DetailTableDataBind);
            this.FoldersTree.SelectedIndexChanged += new System.EventHandler(this.FoldersTree_SelectedIndexChanged);
			RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			this.Load += new System.EventHandler(this.Page_Load);
			this.PreRender += new System.EventHandler(this.Page_PreRender);
		}
		#region MasterTable
		private void FoldersTree_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			FoldersTree.DataSource = this.GetDataTable("SELECT * FROM Folders");
		}
		#endregion
		#region DetailTable
		private void FoldersTree_DetailTableDataBind(object source, Telerik.WebControls.GridDetailTableDataBindEventArgs e)
		{
			Telerik.WebControls.GridDataItem dataItem = e.DetailTableView.ParentItem;

		
			// Only detail tables whose DataMember is SubFolders are given data. Any other
			// DataMember leaves DataSource unset.
			switch (e.DetailTableView.DataMember)
			{
				case "SubFolders":
				{
					e.DetailTableView.DataSource = this.GetDataTable("SELECT * FROM SubFolders where ParentFolder = ?",
						dataItem["FolderName"].Text);
					break;
				}				
			}
		}
		#endregion

		private void Page_PreRender(object sender, System.EventArgs e)
		{
			// Row 3 is selected only on the first request, and postbacks leave the selection
			// untouched here.
			if(!this.IsPostBack)
				this.FoldersTree.Items[3].Selected = true;
		}

		private void FoldersTree_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Reads the folder name from the first selected row, as the text of the LinkButton
			// that must be the first control in cell index 3. If that control is not a LinkButton,
			// the cast yields null and reading Text throws.
			this.CurrFolder = (FoldersTree.SelectedItems[0].Cells[3].Controls[0] as LinkButton).Text;
			RadGrid1.CurrentPageIndex = 0;
			RadGrid1.Rebind();
		}

		private DataTable GetDataTable(string queryString, params object[] parameterValues)
		{
			/* THIS EXAMPLE USES MICROSOFT ACCESS AS BACKEND SERVER.
			 * IF YOU WANT TO MAKE THIS WORK WITH MICROSOFT SQL SERVER, IN GRID/CS/WebMail FOLDER
			 * YOU WILL FIND _README_FOR_SQLSERVER.TXT FILE THAT CONTAINS DETAILED INSTRUCTIONS ON WHAT NEEDS TO BE DONE. */
			OleDbConnection myConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Mail.mdb"));
			OleDbDataAdapter myCommand = new OleDbDataAdapter();
			myCommand.SelectCommand = new OleDbCommand(queryString, myConnection);
			// OLE DB binds ? placeholders by position, so parameterValues must follow the order of
			// the placeholders in the query. The "?" names given to the parameters play no part in
			// matching.
			foreach (object parameterValue in parameterValues)
			{
				myCommand.SelectCommand.Parameters.Add(new OleDbParameter("?", parameterValue));
			}
			DataTable myTable = new DataTable();
			myConnection.Open();
			try 
			{	
				myCommand.Fill(myTable);
			}
			finally
			{	
				// The connection is closed in finally, so each call releases it even when Fill
				// throws.
				myConnection.Close();
			}
			return myTable;
		}

		private void Page_Load(object sender, System.EventArgs e)
		{

		}
}
}
