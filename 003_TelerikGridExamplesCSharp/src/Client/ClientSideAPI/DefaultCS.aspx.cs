/*
 * Shows a customer grid whose client-side reordering and resizing options are toggled by three
 * checkboxes on the server. During Init, Page_Init copies the grid's current settings into the
 * boxes. When a box changes, the shared CheckedChanged handler writes its new value back to the
 * matching grid setting. The many text boxes and labels are only declared here and get no
 * server-side logic.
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

namespace Telerik.GridExamplesCSharp.Client.ClientSideAPI
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.TextBox TextBox1;

		protected System.Web.UI.WebControls.Label Label1;

		protected System.Web.UI.WebControls.Label Label2;

		protected System.Web.UI.WebControls.TextBox TextBox2;

		protected System.Web.UI.WebControls.CheckBox CheckBox1;

		protected System.Web.UI.WebControls.CheckBox CheckBox2;

		protected System.Web.UI.WebControls.CheckBox CheckBox3;

		protected System.Web.UI.WebControls.Label Label3;

		protected System.Web.UI.WebControls.TextBox TextBox3;

		protected System.Web.UI.WebControls.Label Label4;

		protected System.Web.UI.WebControls.TextBox TextBox4;

		protected System.Web.UI.WebControls.Label Label5;

		protected System.Web.UI.WebControls.TextBox TextBox5;

		protected System.Web.UI.WebControls.Label Label6;

		protected System.Web.UI.WebControls.TextBox TextBox6;

		protected System.Web.UI.WebControls.Label Label8;

		protected System.Web.UI.WebControls.TextBox TextBox8;

		protected System.Web.UI.WebControls.Label Label7;

		protected System.Web.UI.WebControls.TextBox TextBox7;
		protected System.Web.UI.WebControls.Button Button1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		/// <summary>
		/// One handler serves all three boxes, and the sender's ID picks which setting to update.
		/// Renaming a box's ID without updating the case labels silently stops that toggle, and any
		/// other ID falls through with no change.
		/// </summary>
		private void CheckedChanged(object sender, EventArgs e)
		{
			switch ((sender as CheckBox).ID) {
				case "CheckBox1" :
					{
						RadGrid1.ClientSettings.ReorderColumnsOnClient = CheckBox1.Checked;
						break;
					}
				case "CheckBox2" :
					{
						RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize = CheckBox2.Checked;
						break;
					}
				case "CheckBox3" :
					{
						RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize = CheckBox3.Checked;
						break;
					}
			}
		}
		#region Page Initialization

		/// <summary>
		/// Runs on every request, postbacks included, during Init and before posted checkbox values
		/// are applied, so each box starts from the grid's value.
		/// </summary>
		private void Page_Init(object sender, EventArgs e)
		{

			CheckBox1.Checked = RadGrid1.ClientSettings.ReorderColumnsOnClient;
			CheckBox2.Checked = RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize;
			CheckBox3.Checked = RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize;
		}
        /// <summary>
        /// InitializeComponent must come before base.OnInit: that call raises Init, and Page_Init
        /// is only subscribed inside InitializeComponent.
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
			 this.CheckBox3.CheckedChanged += new System.EventHandler(this.CheckedChanged);
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
            this.Init += new System.EventHandler(this.Page_Init);
        }
        #endregion Page Initialization

    }
}
