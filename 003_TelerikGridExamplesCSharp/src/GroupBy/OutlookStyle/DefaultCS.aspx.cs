/*
 * Binds RadGrid1 to the Customers table, read from an Access database through JetOleDb, whenever
 * the grid raises NeedDataSource.
 */
using System;
using JetOleDb;
using System.Data;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.GroupBy.OutlookStyle
{	
	public class DefaultCS : XhtmlPage
	{
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.Button btnPostBack;
		
		
		#region RadGrid1 NeedDataSource

		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			OleDbConnection cnn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter adapter = new OleDbDataAdapter();
			
			adapter.SelectCommand = new OleDbCommand("SELECT CustomerID, Country, City, CompanyName, ContactName, ContactTitle, PostalCode FROM Customers", cnn);
			
			DataSet dataSource = new DataSet();
			// The connection is opened just before Fill and closed in finally, so it is released
			// even when the query throws.
			cnn.Open();
			try
			{
				adapter.Fill(dataSource);
			}
			finally
			{
				cnn.Close();
			}
			
			// Fill puts the query result in the data set's first table, and that table is the one
			// handed to the grid.
			RadGrid1.DataSource = dataSource.Tables[0];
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
		}
		#endregion
	}
}
