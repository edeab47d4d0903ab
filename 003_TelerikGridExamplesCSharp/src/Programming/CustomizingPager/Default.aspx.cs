/*
 * Replaces the grid's built-in pager with a control where the user types a page number and jumps
 * to it, while the grid reads customer rows from an Access database on demand. NeedDataSource runs
 * the query again each time the grid asks for data. ItemEvent intercepts pager setup, cancels the
 * default pager and inserts MyPager, which is bound to the grid's paging manager and table view.
 * MyPager builds its text box, link button and range validator when it is constructed, refreshes
 * them before rendering, and on click sets the table view's page index and rebinds.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using JetOleDb;
using Telerik.WebControls;

namespace Telerik.GridExamplesCSharp.Programming.CustomizingPager
{
    public class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
        protected Button Button1;
        protected RadGrid RadGrid1;

        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }

        private DataTable GetDataSource()
        {
            OleDbConnection customersConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
            OleDbDataAdapter customersDataAdapter = new OleDbDataAdapter();

            customersDataAdapter.SelectCommand = new OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", customersConnection);

            DataTable dataTable = new DataTable();

            // The connection is opened before the try, so the finally's Close only runs once Open
            // has succeeded.
            customersConnection.Open();

            try
            {
                customersDataAdapter.Fill(dataTable);
            }
            finally
            {
                customersConnection.Close();
            }
            return dataTable;
        }

        private void InitializeComponent()
        {
            RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
            RadGrid1.ItemEvent += new GridItemEventHandler(RadGrid1_ItemEvent);
        }

        /// <summary>
        /// Event handler for the NeedDataSource event
        /// </summary>
        /// <param name="source">The object on which the event would be raised.</param>
        /// <param name="e">Additional data passed from this event.</param>
        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {
            this.RadGrid1.DataSource = this.GetDataSource();
        }

        private void RadGrid1_ItemEvent(object sender, GridItemEventArgs e)
        {
            GridInitializePagerItem pagerInitEvent = e.EventInfo as GridInitializePagerItem;
            if (pagerInitEvent != null)
            {
                // Canceling stops the grid from building its default pager content, so the cell
                // holds only the custom pager.
                e.Canceled = true;
                ((e.Item as GridPagerItem).PagerContentCell).Controls.Add(new MyPager(pagerInitEvent.PagingManager, e.Item.OwnerTableView));
            }
        }
        private class MyPager : Control
        {
            private GridPagingManager paging;
            private GridTableView tableView;
            private TextBox textBox;
            private RangeValidator rangeValidator;
            public MyPager(GridPagingManager paging, GridTableView tableView)
            {
                this.paging = paging;
                this.tableView = tableView;
                // Building children here ensures textBox and rangeValidator are non-null by the
                // time OnPreRender and BtnClick use them.
                this.EnsureChildControls();
            }
            protected override void CreateChildControls()
            {
                Controls.Add(new LiteralControl("Page: "));
                textBox = new TextBox();
                // The fixed ID lets the posted value map back to this text box on the next
                // request, and the validator finds its target through this ID.
                textBox.ID = "textbox";
                textBox.Columns = 3;
                Controls.Add(textBox);
                Controls.Add(new LiteralControl(" (of " + paging.PageCount.ToString() + ") "));
                LinkButton button = new LinkButton();
                button.ID = "btn1";
                button.Text = "Change page";
                button.Click += new EventHandler(BtnClick);
                Controls.Add(button);
                rangeValidator = new RangeValidator();
                rangeValidator.ErrorMessage = " Page index should be in the range of 1 to " + paging.PageCount.ToString();
                Controls.Add(rangeValidator);
            }
            protected override void OnPreRender(EventArgs e)
            {
                // Pages are shown 1-based while CurrentPageIndex is 0-based, so index 0 is shown
                // as "1".
                this.textBox.Text = (paging.CurrentPageIndex + 1).ToString();
                rangeValidator.Type = ValidationDataType.Integer;
                rangeValidator.MinimumValue = 1.ToString();
                // With PageCount 5 the validator accepts 1 to 5, matching the error message built
                // in CreateChildControls.
                rangeValidator.MaximumValue = paging.PageCount.ToString();
                rangeValidator.ControlToValidate = this.textBox.ID;
                base.OnPreRender(e);
            }
            private void BtnClick(object sender, EventArgs e)
            {
                // Blank input leaves the page unchanged; typing "3" sets CurrentPageIndex to 2
                // before the rebind.
                if (textBox.Text.Trim() != "")
                {
                    tableView.CurrentPageIndex = int.Parse(textBox.Text) - 1;
                    tableView.Rebind();
                }
            }
        }
    }
}
