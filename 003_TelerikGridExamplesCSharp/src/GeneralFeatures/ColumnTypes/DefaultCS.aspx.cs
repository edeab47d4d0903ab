/*
 * Feeds RadGrid1 with customer rows read from an Access database through JetOleDb each time the
 * grid raises NeedDataSource. It also supplies a fixed True/False list to every drop-down column
 * editor the grid creates. The export button writes the master table view to a file named
 * Export.xls. Event handlers are attached in InitializeComponent, which OnInit runs before
 * base.OnInit.
 */
using System;
using System.Web;
using System.Data;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.GeneralFeatures.ColumnTypes
{	
	public abstract class DefaultCS : XhtmlPage
	{
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.Button btnExport;
		protected Telerik.WebControls.RadGrid RadGrid1;
		
		/// <summary>
		/// Built lazily by GetList and kept for the life of this page instance, so all drop-down
		/// editors in one request share the same two items.
		/// </summary>
		private System.Collections.ArrayList _boolList = null;
		
		private void Page_Load(object sender, System.EventArgs e)
		{			
		}

		protected System.Collections.ArrayList GetList()
		{
			if (_boolList == null)
			{
				_boolList = new System.Collections.ArrayList();
				_boolList.Add(new ListItem("True"));
				_boolList.Add(new ListItem("False"));
			}
			return _boolList;
		}

		#region RadGrid1 NeedDataSource		
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			JetOleDb.OleDbConnection MyConnection = new JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			JetOleDb.OleDbDataAdapter MyCommand = new JetOleDb.OleDbDataAdapter();

			MyCommand.SelectCommand = new JetOleDb.OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode, Bool FROM Customers", MyConnection);
			
			DataTable dt = new DataTable();
			// The finally block closes the connection even when Fill throws, so the exception
			// propagates without leaving the connection open.
			MyConnection.Open();
			try
			{
				MyCommand.Fill(dt);
			}
			finally
			{
				MyConnection.Close();
			}
			
			RadGrid1.DataSource = dt;			
		}
		
		#endregion

		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
		{
			//
			// CODEGEN: This call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);
		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{    
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
			this.RadGrid1.CreateColumnEditor += new Telerik.WebControls.GridCreateColumnEditorEventHandler(this.RadGrid1_CreateColumnEditor);
			this.RadGrid1.PreRender += new EventHandler(RadGrid1_PreRender);
			this.btnExport.Click += new System.EventHandler(this.btnExport_Click);
			this.Load += new System.EventHandler(this.Page_Load);
		}

		#endregion

		private void RadGrid1_PreRender(object sender, EventArgs e)
		{
		}

		private void RadGrid1_CreateColumnEditor(object sender, Telerik.WebControls.GridCreateColumnEditorEventArgs e)
		{
			// The type test means editors of other column kinds keep their own data sources; only
			// drop-down editors receive the True/False list.
			if (e.ColumnEditor is GridDropDownColumnEditor)
				(e.ColumnEditor as GridDropDownColumnEditor).DataSource = GetList();
		}
		
		private void btnExport_Click(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.ExportToExcel("Export.xls");
		}
	}
}
