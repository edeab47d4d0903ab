/*
 * Demonstrates paging on four grids. RadGrid1 to RadGrid3 bind the full customer table from
 * DataSourceHelperCS, while RadGrid4 gets rows generated in memory. For RadGrid4, PageIndexChanged
 * stores the first row index of the requested page in start_index, and CreateDataSource then
 * builds only that page's rows. The handler must therefore run before NeedDataSource in the same
 * request.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.GeneralFeatures.Paging
{	
	public abstract class DefaultCS : XhtmlPage
	{
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected Telerik.WebControls.RadGrid RadGrid3;						
		protected Telerik.WebControls.RadGrid RadGrid4;
		protected Telerik.WebControls.RadGrid RadGrid2;

		//use this variable to track the index of the first item shown
		private int start_index = 0;
		
		#region RadGrid1 NeedDataSource
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
		}

		#endregion
		#region RadGrid2 NeedDataSource
		
		private void RadGrid2_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid2.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
		}

		#endregion
		#region RadGrid3 NeedDataSource
		
		private void RadGrid3_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid3.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
		}

		#endregion
				
		//create a custom datasource
		private DataView CreateDataSource()
		{			
			// Builds exactly PageSize rows starting at start_index. For example, PageSize 10 and
			// start_index 20 give IDs 20 to 29, Property1 "Item 21" to "Item 30", and a first
			// Property2 of 1.23 * (100 - 21) = 97.17.
			DataTable dt = new DataTable();
			dt.Columns.Add(new DataColumn("ID", typeof(System.Int32)));			
			dt.Columns.Add(new DataColumn("Property1", typeof(System.String)));			
			dt.Columns.Add(new DataColumn("Property2", typeof(System.Double)));			
						
			DataRow NewRow;
			
			//fill the table with the appropriate number of items
			for (int i = start_index; i < start_index + RadGrid4.MasterTableView.PageSize; i++)
			{
				NewRow = dt.NewRow();
				NewRow[0] = i;
				NewRow[1] = "Item " + (i + 1).ToString();
				// Property2 falls by 1.23 per row and turns negative once i passes 99; i = 100
				// gives -1.23.
				NewRow[2] = 1.23 * (100 - (i + 1));
				dt.Rows.Add(NewRow);						
			}
			
			return dt.DefaultView;
		}
		
		
		private void RadGrid4_PageIndexChanged(object source, Telerik.WebControls.GridPageChangedEventArgs e)
		{
			// A new page object serves each request, so start_index is 0 unless this handler runs
			// in the same request. For example, NewPageIndex 2 with PageSize 10 gives 20.
			start_index = e.NewPageIndex * RadGrid4.MasterTableView.PageSize;			
		}

		private void RadGrid4_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid4.DataSource = CreateDataSource();			
		}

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
            this.RadGrid2.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid2_NeedDataSource);
			this.RadGrid3.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid3_NeedDataSource);
			this.RadGrid4.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid4_NeedDataSource);
			this.RadGrid4.PageIndexChanged += new Telerik.WebControls.GridPageChangedEventHandler(this.RadGrid4_PageIndexChanged);
		}
		#endregion		
	}
}
