/*
 * Shows the same three customer columns in two RadGrids and a standard ASP.NET DataGrid. The
 * RadGrids fetch data through NeedDataSource whenever they need it. DataGrid1 is bound by hand
 * instead: once on the first request and again on each page change.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;


namespace Telerik.GridExamplesCSharp.GeneralFeatures.Migration
{	
	/// <summary>
	/// Illustrates the grid and its similarities and differences from the ASP.NET DataGrid.
	/// </summary>
	public abstract class DefaultCS : XhtmlPage
	{ 		
		protected System.Web.UI.WebControls.Button Button1; 			
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected Telerik.WebControls.RadGrid RadGrid2;
		protected System.Web.UI.WebControls.DataGrid DataGrid1;
		
		#region RadGrid1 NeedDataSource		
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers");
		}
		
		#endregion

		#region RadGrid2 NeedDataSource		
		
		private void RadGrid2_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid2.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers");
		}
		
		#endregion
				
		private void Page_Load(object sender, System.EventArgs e)
		{
			// On postbacks DataGrid1 is not rebound here; it rebuilds its rows from view state, so
			// with view state off it would come back empty after a postback.
			if (!this.IsPostBack)
			{
				DataGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers");
				DataGrid1.DataBind();
			}
		}
		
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
			this.RadGrid2.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid2_NeedDataSource);
			this.DataGrid1.PageIndexChanged += new System.Web.UI.WebControls.DataGridPageChangedEventHandler(this.DataGrid1_PageIndexChanged);
			this.Load += new System.EventHandler(this.Page_Load);
		}
		#endregion

		private void DataGrid1_PageIndexChanged(object source, System.Web.UI.WebControls.DataGridPageChangedEventArgs e)
		{
			// CurrentPageIndex must be set before DataBind, or the grid would bind and render the
			// old page. The data is queried again because the DataGrid keeps no source between
			// requests.
			DataGrid1.CurrentPageIndex = e.NewPageIndex;
			DataGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers");
			DataGrid1.DataBind();
		}

	}
}
