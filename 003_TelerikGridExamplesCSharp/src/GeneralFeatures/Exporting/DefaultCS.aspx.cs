/*
 * Binds RadGrid1 to customer rows from DataSourceHelperCS whenever the grid asks for data. Button1
 * exports the master table view to Excel and Button2 exports it to Word. Both exports pass the two
 * check box states as their second and third arguments, so the same options apply to either
 * format.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.GeneralFeatures.Exporting
{	
	public abstract class DefaultCS : XhtmlPage
	{
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.Button Button2;
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected System.Web.UI.WebControls.CheckBox CheckBox2;
	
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
            this.Button1.Click += new System.EventHandler(this.Button1_Click);
            this.Button2.Click += new System.EventHandler(this.Button2_Click);
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
        }
		
		#endregion

		#region RadGrid1 NeedDataSource
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
		}
		
		#endregion
		
		private void Button1_Click(object sender, System.EventArgs e)
		{
			// The file name is given without an extension. The states of CheckBox1 and CheckBox2
			// are read at click time, after postback data has been loaded.
			RadGrid1.MasterTableView.ExportToExcel("RadGridExportToExcel", CheckBox1.Checked, CheckBox2.Checked);
		}

		private void Button2_Click(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.ExportToWord("RadGridExportToWord", CheckBox1.Checked, CheckBox2.Checked);
		}
		
	}
}
