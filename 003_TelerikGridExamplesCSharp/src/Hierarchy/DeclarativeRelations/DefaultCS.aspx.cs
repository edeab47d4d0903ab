using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Hierarchy.DeclarativeRelations
{	
	/// <summary>
	/// Illustrates declarative hierarchy relations.
	/// </summary>
	
	public abstract class DefaultCS : XhtmlPage
	{
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.Button Button1;
		
		#region RadGrid1 NeedDataSource

		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{			
			// The master table is only reassigned on a master-level request. A request coming from
			// a detail table leaves it unchanged.
			if (!e.IsFromDetailTable)
				RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
			
			//use the Orders data table as data source for the detail table
			RadGrid1.MasterTableView.DetailTables[0].DataSource = DataSourceHelperCS.GetDataTable("SELECT OrderID, CustomerID, OrderDate FROM Orders");
			
			//use the Order Details data table as data source for the detail table
			RadGrid1.MasterTableView.DetailTables[0].DetailTables[0].DataSource = DataSourceHelperCS.GetDataTable("SELECT * FROM [Order Details]");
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
