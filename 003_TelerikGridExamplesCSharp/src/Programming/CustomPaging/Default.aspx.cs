using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;

namespace Telerik.GridExamplesCSharp.Programming.CustomPaging
{
    /// <summary>
    /// Page that shows the session-held item list with custom paging: only the current page is
    /// built, and VirtualItemCount gives the pager the full count.
    /// </summary>
    public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
        protected RadGrid RadGrid1;
        protected TextBox TextBox1;
        protected Button Button1;
        protected RegularExpressionValidator RegularExpressionValidator1;
        protected RequiredFieldValidator RequiredFieldValidator1;

        DataLayer _myDataLayer;
        /// <summary>
        /// Gets a new DataLayer and sets it to a new one if null;
        /// </summary>
        private DataLayer MyDataLayer
        {
            get
            {
                // One DataLayer per request, wrapping this user's session.
                if (_myDataLayer == null)
                    _myDataLayer = new DataLayer(Session);
                return _myDataLayer;
            }
        }

        protected override void OnInit(EventArgs e)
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
            this.Button1.Click += new EventHandler(Button1_Click);
            this.RadGrid1.DeleteCommand += new GridCommandEventHandler(RadGrid1_DeleteCommand);
            this.RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
            this.RadGrid1.PageIndexChanged += new GridPageChangedEventHandler(RadGrid1_PageIndexChanged);

            this.Load += new EventHandler(Page_Load);
        }

        /// <summary>
        /// Determines whether the page is loaded for the first time and if so,
        /// initializes the count with the Textbox1's text value. 
        /// </summary>
        /// <param name="sender">The page that has thrown the event</param>
        /// <param name="e">The arguments thrown by the event</param>
        private void Page_Load(object sender, EventArgs e)
        {
            // On first load the count comes from the text box's initial text; later requests keep
            // the session's state.
            if (!Page.IsPostBack)
                MyDataLayer.Initialize(int.Parse(TextBox1.Text));
        }

        /// <summary>
        /// Resets the data source, calculates current page index.
        /// </summary>
        /// <param name="newPageIndex">current page index</param>
        private void PageChanging(int newPageIndex)
        {
            // Dropping the cached page forces GetDataSource to rebuild rows starting at the new
            // offset.
            MyDataLayer.ResetDataSource();
            // With PageSize 10, page index 2 starts at row 20.
            startIndex = newPageIndex * RadGrid1.MasterTableView.PageSize;
        }
        /// <summary>
        /// Event handler for the PageIndexChanged event
        /// </summary>
        /// <param name="source">The object on which the event would be raised.</param>
        /// <param name="e">Additional data passed from this event.</param>
        private void RadGrid1_PageIndexChanged(object source, GridPageChangedEventArgs e)
        {
            PageChanging(e.NewPageIndex);
        }

        /// <summary>
        /// Event handler for the NeedDataSource event
        /// </summary>
        /// <param name="source">The object on which the event would be raised.</param>
        /// <param name="e">Additional data passed from this event.</param>
        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {
            // startIndex is set only by PageChanging during this request; otherwise it stays 0.
            this.RadGrid1.DataSource = MyDataLayer.GetDataSource(startIndex, RadGrid1.MasterTableView.PageSize).DefaultView;
        }
        /// <summary>
        /// Event handler for the DeleteCommand event
        /// </summary>
        /// <param name="source">The object on which the event would be raised.</param>
        /// <param name="e">Additional data passed from this event.</param>
        private void RadGrid1_DeleteCommand(object source, GridCommandEventArgs e)
        {
            GridDataItem item = e.Item as GridDataItem;
            MyDataLayer.DeleteItem(int.Parse(item["ID"].Text));
            // The virtual count is lowered so the pager shows the reduced page count.
            RadGrid1.MasterTableView.VirtualItemCount = MyDataLayer.Count;

            if (RadGrid1.MasterTableView.VirtualItemCount == 0)
                RadGrid1.MasterTableView.CurrentPageIndex = 0;
            else
            {
                // Rounds up: 21 items with PageSize 10 gives (21 + 9) / 10 - 1 = 2, so a page left
                // empty moves back to the last real page.
                int lastPageIndex = (RadGrid1.MasterTableView.VirtualItemCount + RadGrid1.MasterTableView.PageSize - 1) / RadGrid1.MasterTableView.PageSize - 1;
                if (RadGrid1.MasterTableView.CurrentPageIndex > lastPageIndex)
                    RadGrid1.MasterTableView.CurrentPageIndex = lastPageIndex;
            }
            // Rebuilds the rows from the adjusted page so the deleted item's place is filled from
            // the next page.
            PageChanging(RadGrid1.MasterTableView.CurrentPageIndex);
        }
        /// <summary>
        /// Event handler for the click event of the button labeled "Button1". 
        /// </summary>
        /// <param name="sender">The button.</param>
        /// <param name="e">Additional data passed from this event.</param>
        private void Button1_Click(object sender, EventArgs e)
        {
            // Runs before Initialize; both clear the cached page, and this one sets startIndex to
            // 0 for the rebind.
            PageChanging(0);
            MyDataLayer.Initialize(int.Parse(TextBox1.Text));
            RadGrid1.MasterTableView.VirtualItemCount = MyDataLayer.Count;
            RadGrid1.MasterTableView.CurrentPageIndex = 0;
            RadGrid1.Rebind();
        }

        /// <summary>
        /// Per-request field, so it starts at 0 on every request.
        /// </summary>
        int startIndex = 0;
    }
}
