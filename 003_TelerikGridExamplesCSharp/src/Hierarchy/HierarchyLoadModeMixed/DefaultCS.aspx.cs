using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;

using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Hierarchy.HierarchyLoadModeMixed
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
		}
        		
        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {                        
            // The master source is set only for master requests; both detail levels below get the
            // full tables every time, and the grid relates them to parents.
            if (!e.IsFromDetailTable)
                RadGrid1.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Customers");
            // Index 0 at both levels must match the detail tables declared in the markup.
            RadGrid1.MasterTableView.DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Orders");
            RadGrid1.MasterTableView.DetailTables[0].DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM [Order Details]");
        }
        

	}

}
