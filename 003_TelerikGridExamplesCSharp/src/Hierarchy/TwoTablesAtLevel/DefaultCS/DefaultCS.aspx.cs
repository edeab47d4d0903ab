using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;

using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Hierarchy.TwoTablesAtLevel.DefaultCS
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{	
        protected RadGrid RadGrid1;
        protected Button Button1;
        protected Label Label1;
        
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
		}

        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {
            // Orders are the master rows here; two sibling detail tables sit at the same level
            // under each order.
            if (!e.IsFromDetailTable)
                RadGrid1.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Orders");
            // Index 0 receives Customers and index 1 Employees, so the order of detail tables in
            // the markup must match.
            RadGrid1.MasterTableView.DetailTables[0].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Customers");
            RadGrid1.MasterTableView.DetailTables[1].DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT EmployeeID, LastName, FirstName, Title, TitleOfCourtesy, BirthDate, HireDate FROM Employees");
        }   
	}
}
