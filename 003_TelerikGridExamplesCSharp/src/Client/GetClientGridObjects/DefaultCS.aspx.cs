/*
 * Fills four grids with the same six-column customer query, each through its own data request
 * handler. The grids share no state, and each handler sets only its own grid's source. All four
 * handlers are attached during page initialization, so a grid whose handler was not attached would
 * get no data from this code.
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

namespace Telerik.GridExamplesCSharp.Client.GetClientGridObjects
{
    public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
        
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected Telerik.WebControls.RadGrid RadGrid2;
		protected Telerik.WebControls.RadGrid RadGrid3;
		protected Telerik.WebControls.RadGrid RadGrid4;
		protected System.Web.UI.WebControls.Button Button1;
		
		/// <summary>
		/// Each handler runs its own query, so a request in which every grid binds runs the
		/// customer query four times.
		/// </summary>
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		private void RadGrid2_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid2.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		private void RadGrid3_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid3.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		private void RadGrid4_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid4.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        #region Page Initialization
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }
        /// <summary>
        /// All four subscriptions happen before base.OnInit, so every grid has its handler before
        /// any binding event of the request.
        /// </summary>
        private void InitializeComponent()
        {
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
			this.RadGrid2.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid2_NeedDataSource);
			this.RadGrid3.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid3_NeedDataSource);
			this.RadGrid4.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid4_NeedDataSource);
        }
        #endregion Page Initialization

    }
}
