/*
 * Lets four checkboxes and a drop-down list adjust a customer grid's scrolling, header, footer and
 * pager position. On the first request, Page_Init binds three pager position names to the list and
 * sets the list and checkboxes from the grid's current settings; on postbacks it leaves them in
 * their posted state. Changes then arrive through CheckedChanged, which maps a box's ID to a
 * setting, and DropDownListChanged, which maps the selected index to a pager position.
 */
using System;
using System.Collections;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Client.Scrolling
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected System.Web.UI.WebControls.CheckBox CheckBox2;
		protected System.Web.UI.WebControls.CheckBox CheckBox3;
		protected System.Web.UI.WebControls.CheckBox CheckBox4;
		protected System.Web.UI.WebControls.DropDownList DropDownList1;
		protected System.Web.UI.WebControls.Label Label1;
		protected Telerik.WebControls.RadGrid RadGrid1;
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
            RadGrid1.DataSource = Telerik.QuickStart.DataSourceHelperCS.GetDataTable(
                "SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"
            );
        }
        
		
		/// <summary>
		/// CheckBox3 and CheckBox4 set ShowHeader and ShowFooter on the grid itself, while the
		/// first two set scrolling options.
		/// </summary>
		private void CheckedChanged(object sender, EventArgs e)
		{
			switch ((sender as CheckBox).ID) {
				case "CheckBox1" :
					{
						RadGrid1.ClientSettings.Scrolling.AllowScroll = CheckBox1.Checked;
						break;
					}
				case "CheckBox2" :
					{
						RadGrid1.ClientSettings.Scrolling.UseStaticHeaders = CheckBox2.Checked;
						break;
					}
				case "CheckBox3" :
					{
						RadGrid1.ShowHeader = CheckBox3.Checked;
						break;
					}
				case "CheckBox4" :
					{
						RadGrid1.ShowFooter = CheckBox4.Checked;
						break;
					}
			}
		}
        
		
		/// <summary>
		/// Relies on list positions: index 0 is Top, 1 is Bottom and 2 is TopAndBottom, matching
		/// the order in which Page_Init adds the items. Reordering those Add calls without changing
		/// these cases sets the wrong position, and any other index leaves the pager unchanged.
		/// </summary>
		private void DropDownListChanged(object sender, EventArgs e)
		{
			switch ((sender as DropDownList).SelectedIndex) {
				case 0 :
					RadGrid1.PagerStyle.Position = Telerik.WebControls.GridPagerPosition.Top;
					break;
				case 1 :
					RadGrid1.PagerStyle.Position = Telerik.WebControls.GridPagerPosition.Bottom;
					break;
				case 2 :
					RadGrid1.PagerStyle.Position = Telerik.WebControls.GridPagerPosition.TopAndBottom;
					break;
			}
		}
		#region Page Initialization
		private void Page_Init(object sender, EventArgs e)
		{

			// Only the first request fills and sets the controls, so on a postback they keep the
			// values the user posted.
			if (!IsPostBack) {
				ArrayList pagerPositions = new ArrayList();
				pagerPositions.Add("Top");
				pagerPositions.Add("Bottom");
				pagerPositions.Add("TopAndBottom");

				DropDownList1.DataSource = pagerPositions;
				DropDownList1.DataBind();
      
				// Picks the index for the grid's current position; for example, Bottom gives 1.
				// Any other position leaves the list's default selection.
				switch (RadGrid1.PagerStyle.Position)
         {
					case Telerik.WebControls.GridPagerPosition.Top :
						DropDownList1.SelectedIndex = 0;
						break;
					case Telerik.WebControls.GridPagerPosition.Bottom :
						DropDownList1.SelectedIndex = 1;
						break;
					case Telerik.WebControls.GridPagerPosition.TopAndBottom :
						DropDownList1.SelectedIndex = 2;
						break;
				}
				CheckBox1.Checked = RadGrid1.ClientSettings.Scrolling.AllowScroll;
				CheckBox2.Checked = RadGrid1.ClientSettings.Scrolling.UseStaticHeaders;
				CheckBox3.Checked = RadGrid1.ShowHeader;
				CheckBox4.Checked = RadGrid1.ShowFooter;
			}
		}
		#endregion Page Initialization

        #region Web Form Designer generated code
        protected override void OnInit(EventArgs e)
        {
            //
            // CODEGEN: This call is required by the ASP.NET Web Form Designer.
            //
            InitializeComponent();
            base.OnInit(e);
        }
		
        /// <summary>
        ///     Required method for Designer support - do not modify
        ///     the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
			 this.CheckBox1.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox2.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox3.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox4.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.DropDownList1.SelectedIndexChanged += new System.EventHandler(this.DropDownListChanged);
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
            this.Init += new System.EventHandler(this.Page_Init);
        }
        #endregion
    }
}
