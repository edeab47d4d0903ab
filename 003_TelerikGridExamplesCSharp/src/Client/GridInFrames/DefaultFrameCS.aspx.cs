/*
 * Binds a grid to the first 25 rows of the customer table. The rows are read through an OLE DB
 * connection, command and adapter created afresh on each data request.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;
using Telerik.QuickStart;
using JetOleDb;

namespace Telerik.GridExamplesCSharp.Client.GridInFrames
{
    public abstract class DefaultFrameCS : Telerik.QuickStart.XhtmlPage
    {
        
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.Button Button1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
		  // Server.MapPath turns the application-relative path into a file path for the Jet
		  // provider's Data Source.
		  OleDbConnection conn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
		  OleDbDataAdapter cmd = new OleDbDataAdapter();
		  cmd.SelectCommand = new OleDbCommand("SELECT TOP 25 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", conn);
		  DataTable dt = new DataTable();
      
		  // The finally closes the connection even if Fill throws; the grid's source is assigned
		  // only after a successful fill.
		  conn.Open();
		  try
		  {
		    cmd.Fill(dt);
		  }
		  finally
		  {
		    conn.Close();
		  }
		  RadGrid1.DataSource = dt;
		}
        #region Page Initialization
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
