/*
 * Lets two checkboxes control whether a customer grid allows column reordering and whether that
 * reordering happens on the client. Page_Init loads both boxes from the grid's settings during
 * Init, and CheckedChanged pushes a changed box back into its setting.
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
using System.Data.OleDb;

namespace Telerik.GridExamplesCSharp.Client.ColumnsReorder
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;

		protected System.Web.UI.WebControls.CheckBox CheckBox2;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		/// <summary>
		/// Dispatches on the sender's ID, so each case label must match a box ID exactly: CheckBox1
		/// maps to AllowColumnsReorder and CheckBox2 to ReorderColumnsOnClient.
		/// </summary>
		private void CheckedChanged(object sender, EventArgs e)
		{
			switch ((sender as CheckBox).ID) {
				case "CheckBox1" :
					{
						RadGrid1.ClientSettings.AllowColumnsReorder = CheckBox1.Checked;
						break;
					}
				case "CheckBox2" :
					{
						RadGrid1.ClientSettings.ReorderColumnsOnClient = CheckBox2.Checked;
						break;
					}
			}
		}
		#region Page Initialization

		private void Page_Init(object sender, EventArgs e)
		{

			CheckBox1.Checked = RadGrid1.ClientSettings.AllowColumnsReorder;
			CheckBox2.Checked = RadGrid1.ClientSettings.ReorderColumnsOnClient;
		}

        /// <summary>
        /// Page_Init only runs because InitializeComponent subscribes it before base.OnInit raises
        /// Init.
        /// </summary>
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }
        private void InitializeComponent()
        {
			 this.CheckBox1.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox2.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
			 this.Init += new System.EventHandler(this.Page_Init);
        }
        #endregion Page Initialization

    }
}
