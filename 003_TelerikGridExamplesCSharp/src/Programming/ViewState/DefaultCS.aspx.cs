/*
 * Shows how a RadGrid's data-source persistence mode relates to its ViewState size. A dropdown
 * chooses whether the bound invoice rows are kept in ViewState, and a label reports the grid's
 * ViewState size. The rows are the first 600 invoices from an Access file, loaded in
 * RadGrid1_NeedDataSource.
 */
namespace Telerik.GridExamplesCSharp.Programming.ViewState
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using JetOleDb;
	using Telerik.WebControls;
	using Telerik.QuickStart;
		
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		protected System.Web.UI.WebControls.DropDownList DropDownList1;
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.Label Label1;
		protected Telerik.WebControls.RadGrid RadGrid1;

		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
			/* THIS EXAMPLE USES MICROSOFT ACCESS AS BACKEND SERVER.
			 * IF YOU WANT TO MAKE THIS WORK WITH MICROSOFT SQL SERVER, IN GRID/CS/ViewState FOLDER
			 * YOU WILL FIND _README_FOR_SQLSERVER.TXT FILE THAT CONTAINS DETAILED INSTRUCTIONS ON WHAT NEEDS TO BE DONE. */
			OleDbConnection myConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter myCommand = new OleDbDataAdapter();
			myCommand.SelectCommand = new OleDbCommand("SELECT Top 600 * FROM Invoices", myConnection);
			DataTable myTable = new DataTable();
			myConnection.Open();
			try 
			{	
				myCommand.Fill(myTable);
			}
			finally
			{	
				// The connection is closed in finally, so it is released even if Fill throws.
				myConnection.Close();
			}
			RadGrid1.DataSource = myTable;
        }


		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
			this.DropDownList1.SelectedIndexChanged += new System.EventHandler(this.DropDownList1_SelectedIndexChanged);
			this.Button1.Click += new System.EventHandler(this.Button1_Click);
			RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			this.RadGrid1.PreRender += new System.EventHandler(this.RadGrid1_PreRender);
			this.Load += new System.EventHandler(this.Page_Load);

		}

		private void Page_Load(object sender, System.EventArgs e)
		{
			}

		private void DropDownList1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Only the exact value "Yes" selects ViewState persistence. Any other value, including
			// "yes", falls through to NoPersistence.
			if(DropDownList1.SelectedItem.Value == "Yes")
				RadGrid1.MasterTableView.DataSourcePersistenceMode = GridDataSourcePersistenceMode.ViewState;
			else
				RadGrid1.MasterTableView.DataSourcePersistenceMode = GridDataSourcePersistenceMode.NoPersistence;

			// Rebinds right after the mode change, so the grid binds again under the new setting
			// within the same postback.
			RadGrid1.MasterTableView.Rebind();
		}


		private void Button1_Click(object sender, System.EventArgs e)
		{
		}

		private void RadGrid1_PreRender(object sender, System.EventArgs e)
		{
			
		}

		protected override void Render(System.Web.UI.HtmlTextWriter writer)
		{
			// The label is set in Render, after the event handlers have run, so the figure follows
			// any mode change made in this postback. It must come before base.Render, or the page
			// would be written with the old label text.
			Label1.Text = "r.a.d.<strong>grid</strong>'s ViewState size is " + RadGrid1.ViewStateSize;
			base.Render (writer);
		}
}
}
