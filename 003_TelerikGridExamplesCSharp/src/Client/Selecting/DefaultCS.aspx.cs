/*
 * Lets three checkboxes toggle a customer grid's row selection, multi-row selection and
 * drag-to-select options. On every request, Page_Init fills the boxes from the grid during Init,
 * and CheckedChanged copies a changed box into its option.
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

namespace Telerik.GridExamplesCSharp.Client.Selecting
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected System.Web.UI.WebControls.CheckBox CheckBox2;
		protected System.Web.UI.WebControls.CheckBox CheckBox3;
		protected Telerik.WebControls.RadGrid RadGrid1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		/// <summary>
		/// CheckBox2 sets AllowMultiRowSelection on the grid itself, while the other two set
		/// options under ClientSettings.Selecting; an unknown ID changes nothing.
		/// </summary>
		private void CheckedChanged(object sender, EventArgs e)
		{
			switch ((sender as CheckBox).ID) {
				case "CheckBox1" :
					{
						RadGrid1.ClientSettings.Selecting.AllowRowSelect = CheckBox1.Checked;
						break;
					}
				case "CheckBox2" :
					{
						RadGrid1.AllowMultiRowSelection = CheckBox2.Checked;
						break;
					}
				case "CheckBox3" :
					{
						RadGrid1.ClientSettings.Selecting.EnableDragToSelectRows = CheckBox3.Checked;
						break;
					}
			}
		}
		#region Page Initialization

		/// <summary>
		/// There is no IsPostBack check, so this also runs on postbacks, before posted checkbox
		/// values are loaded.
		/// </summary>
		private void Page_Init(object sender, EventArgs e)
		{

			CheckBox1.Checked = RadGrid1.ClientSettings.Selecting.AllowRowSelect;
			CheckBox2.Checked = RadGrid1.AllowMultiRowSelection;
			CheckBox3.Checked = RadGrid1.ClientSettings.Selecting.EnableDragToSelectRows;
		}

        /// <summary>
        /// InitializeComponent must run first so that Page_Init is subscribed before base.OnInit
        /// raises Init.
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
