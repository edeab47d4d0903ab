/*
 * Supplies a RadGrid with customer rows from DataSourceHelperCS through the NeedDataSource
 * handler, which OnInit attaches before calling the base method.
 */
namespace Telerik.GridExamplesCSharp.Styles.ColorSchemes.Lime
{
	using System;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using Telerik.WebControls;
	using Telerik.QuickStart;
		
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		protected Telerik.WebControls.RadGrid RadGrid1;

		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
            // The query has no TOP clause, so every customer row is fetched.
            RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
        }

		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
            RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);


		}
}
}
