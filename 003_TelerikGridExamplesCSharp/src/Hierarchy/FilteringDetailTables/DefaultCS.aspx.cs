/*
 * Binds a three-level RadGrid declared in markup: customers at the top, then orders, then order
 * details. NeedDataSource hands each detail table the complete Orders or Order Details table, not
 * rows for one parent. Page_Load preselects one nested row on the first request only.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;

namespace Telerik.GridExamplesCSharp.Hierarchy.FilteringDetailTables
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{		
        protected RadGrid RadGrid1;
        protected Button Button1;

		protected override void OnInit(System.EventArgs e)
		{
			//
			// CODEGEN: The following call is required by the ASP.NET Web Form Designer.
			//
			InitializeComponent();
			base.OnInit(e);

		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor
		/// </summary>
		private void InitializeComponent()
		{   
			this.RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			this.Load += new System.EventHandler(this.Page_Load);

		}

        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {
            // The master source is set only for top-level requests, but both detail sources are
            // reassigned on every call, whichever level asked.
            if (!e.IsFromDetailTable)                
                RadGrid1.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Customers");
            RadGrid1.MasterTableView.DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Orders");
            RadGrid1.MasterTableView.DetailTables[0].DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM [Order Details]");
        }

		private void Page_Load(object sender, System.EventArgs e)
		{
            if (!IsPostBack)
            {                
                // The arguments form a path of indexes through the nested tables. It runs only on
                // first load, so postbacks keep whatever the user selected.
                RadGrid1.SelectedIndexes.Add(1, 0, 1, 0, 0);
            }
		}
        

	}

}
