/*
 * Binds one grid to every row and column of the LargeOrderDetails table, read from an Access
 * database given by an application-relative path; the only wiring is the grid's data request
 * handler, attached during page initialization.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.QuickStart;
using Telerik.WebControls;
using System.Data.OleDb;

namespace Telerik.GridExamplesCSharp.AJAX.VirtualScrollPaging
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected System.Web.UI.WebControls.Button Button1;
		protected Telerik.WebControls.RadGrid RadGrid1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            // The grid asks for data through this handler, so this is the only place its source is
            // set.
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT * FROM LargeOrderDetails"
                , "~/Grid/Data/Access/db1.mdb"
            );
        }
        #region Page Initialization
        /// <summary>
        /// Handlers are attached before base.OnInit so they are in place for Init and every later
        /// event.
        /// </summary>
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }
        private void InitializeComponent()
        {
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
        }
        #endregion Page Initialization

    }
}
