/*
 * Binds a grid to the first 25 customer rows, read through an OLE DB connection to an Access file
 * mapped from an application-relative path. A Load handler is attached but its body is empty, so
 * the data request handler is the only server-side logic.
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
namespace QuickStart.GridExamples.Client.GridInModalDialogs
{
    public abstract class DefaultCS2 : Telerik.QuickStart.XhtmlPage
    {
        
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.Button Button1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
		  OleDbConnection conn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
		  OleDbDataAdapter cmd = new OleDbDataAdapter();
		  cmd.SelectCommand = new OleDbCommand("SELECT TOP 25 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", conn);
		  DataTable dt = new DataTable();
      
		  // Closing in finally keeps the connection from staying open when Fill throws.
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
        /// <summary>
        /// Both handlers are attached before base.OnInit, ahead of the Load event.
        /// </summary>
        private void InitializeComponent()
        {
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
            this.Load += new System.EventHandler(this.Page_Load);
        }
        #endregion Page Initialization

		#region "Event Handlers"
		private void Page_Load(object sender, EventArgs e)
		{

		}
		#endregion "Event Handlers"
    }
}
