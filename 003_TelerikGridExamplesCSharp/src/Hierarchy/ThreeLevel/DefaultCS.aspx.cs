/*
 * Binds a markup-declared RadGrid three levels deep: customers, their orders, then order line
 * items. Each NeedDataSource call supplies the top level only when it is not a detail-table
 * request, and always reassigns the full Orders and Order Details tables to the nested views. On
 * the first request Page_Load selects one row deep in the hierarchy.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;

using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Hierarchy.ThreeLevel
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
			RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			Load += new System.EventHandler(this.Page_Load);
		}

        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {            
            // Detail-table requests skip the customer query, but the two nested sources below are
            // still refreshed.
            if (!e.IsFromDetailTable)                
                RadGrid1.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Customers");
            RadGrid1.MasterTableView.DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Orders");
            RadGrid1.MasterTableView.DetailTables[0].DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM [Order Details]");
        }

		private void Page_Load(object sender, System.EventArgs e)
		{
            if (!IsPostBack)
            {   
                // The index path points into the nested tables; the !IsPostBack guard stops it
                // overriding later user selections.
                RadGrid1.SelectedIndexes.Add(1, 0, 1, 0, 0);
            }
		}
		
	}
}
