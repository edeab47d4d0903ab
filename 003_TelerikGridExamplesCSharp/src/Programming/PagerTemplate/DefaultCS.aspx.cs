/*
 * Handles a custom pager command on a RadGrid that shows customer rows from DataSourceHelperCS.
 * The number typed into the pager textbox is one-based and becomes the grid's zero-based page
 * index.
 */
namespace Telerik.GridExamplesCSharp.Programming.PagerTemplate
{
	using System;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using Telerik.WebControls;
	using Telerik.QuickStart;
		
	public class DefaultCS : Telerik.QuickStart.XhtmlPage
	{

		protected System.Web.UI.WebControls.Button Button1;
		protected Telerik.WebControls.RadGrid RadGrid1;
		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
            RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			RadGrid1.ItemCommand += new Telerik.WebControls.GridCommandEventHandler(this.RadGrid1_ItemCommand);


		}

        private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
            RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
        }

         protected void RadGrid1_ItemCommand(Object source, GridCommandEventArgs e) {
             // Only the CustomChangePage command is handled, and tbPageNumber is looked up inside
             // the item that raised it. Blank text, or text that int.Parse rejects, leaves the
             // index at its current value, so no rebind follows.
             if (e.CommandName == "CustomChangePage") {
					// read the value of the textbox
					TextBox tbPageNumber = e.Item.FindControl("tbPageNumber") as TextBox;
					string sPageIndex = tbPageNumber.Text;

					// store the current page index
					int  iCurrentPageIndex = e.Item.OwnerTableView.CurrentPageIndex;
					
					// if the value is blank, do nothing
					if (sPageIndex.Trim() != "") 
					{
						// parse into an integer
						try 
						{
							// Converts the one-based number to a zero-based index. Typing 3 gives
							// 2, and if page index 2 is already current the check below skips the
							// rebind.
							iCurrentPageIndex = int.Parse(sPageIndex) - 1;
						}
						catch 	
						{
						}
					}
					
					// change the currentpage index
					if (e.Item.OwnerTableView.CurrentPageIndex != iCurrentPageIndex)
					{
						e.Item.OwnerTableView.CurrentPageIndex = iCurrentPageIndex;
						e.Item.OwnerTableView.Rebind();
					}
				
			}
		}
}
}
