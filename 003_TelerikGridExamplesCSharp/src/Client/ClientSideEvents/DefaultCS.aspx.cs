/*
 * Supplies data for a customer grid whose client-side events are the subject of the page. The
 * server side only answers the grid's data request with six customer columns; the text box, label
 * and button fields have no code here.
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

namespace Telerik.GridExamplesCSharp.Client.ClientSideEvents
{
    public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {

        protected Telerik.WebControls.RadGrid RadGrid1;
        protected System.Web.UI.WebControls.TextBox TextBox1;

        protected System.Web.UI.WebControls.Label Label1;
        protected System.Web.UI.WebControls.Button Button1;

        private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }

        #region Page Initialization
        /// <summary>
        /// Attaching the data handler before base.OnInit ensures it is in place for every later
        /// event of the request.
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
