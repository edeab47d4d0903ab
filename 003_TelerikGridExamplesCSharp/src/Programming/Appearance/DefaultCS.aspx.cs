/*
 * Shows a RadGrid of customers whose order line items are loaded per customer, and lets the user
 * recolor parts of either table. Rows are read from an Access database file through OLE DB.
 * NeedDataSource loads the customer list, and DetailTableDataBind loads line items for the
 * expanded customer and adds a computed Price column. btnApply_Click uses two drop-downs to pick a
 * table view and one of its styles, then copies the two color pickers' colors into that style.
 */
using System;
using System.Data;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using JetOleDb;
using Telerik.WebControls;

using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Programming.Appearance
{
	public class DefaultCS : Telerik.QuickStart.XhtmlPage
	{	
        protected DropDownList DropDownList1;
        protected Button btnApply;
        protected DropDownList DropDownList4;
        protected Button Button1;
        protected RadGrid RadGrid1;
        protected ColorPicker ColorPicker1;
        protected ColorPicker ColorPicker2;
		
		private void Page_Load(object sender, System.EventArgs e)
        {            
        }
        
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
		    this.btnApply.Click += new EventHandler(btnApply_Click);
            RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);            
			RadGrid1.DetailTableDataBind += new GridDetailTableDataBindEventHandler(RadGrid1_DetailTableDataBind);            
		    this.Button1.Click += new EventHandler(Button1_Click);				
			this.RadGrid1.PreRender += new EventHandler(RadGrid1_PreRender);
			this.Load += new EventHandler(this.Page_Load);	
		}

        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e) 
        {
            // Server.MapPath turns the app-relative path into a file path on the server for the
            // connection string.
            OleDbConnection conn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
            OleDbDataAdapter adapter = new OleDbDataAdapter();            
            adapter.SelectCommand = new OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", conn);
            

            DataTable table = new DataTable("Customers");
            
            conn.Open();
            // The finally block closes the connection even when Fill throws.
            try 
            {
                adapter.Fill(table);
            }
            finally 
            {
                conn.Close();
            }
            RadGrid1.DataSource = table;
        }
        
        private void RadGrid1_DetailTableDataBind(object source, GridDetailTableDataBindEventArgs e)
		{           
            GridDataItem parentItem = e.DetailTableView.ParentItem;
		    if (parentItem.Edit) return;

            // Only the detail table named OrderDetails gets data here; any other detail table is
            // left unbound.
            if (e.DetailTableView.DataMember == "OrderDetails")
		    {
                OleDbConnection conn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
                OleDbDataAdapter adapter = new OleDbDataAdapter();                
                
                DataTable table = new DataTable("Customers");
                
                conn.Open();
                try 
                {
            		// Each line item is joined to its order so that rows can be filtered by the
            		// customer who placed the order.
            		OleDbCommand command = new OleDbCommand(
                       @"SELECT CustomerID, OD.* from Orders, 
						[Order Details] OD Where Orders.OrderID = OD.OrderID and CustomerID = ?", conn);
                    // OLE DB binds parameters by position, so this value fills the single ? in the
                    // query; the name given here plays no part in matching.
                    command.Parameters.AddWithValue("@CustomerID", parentItem["CustomerID"].Text);
                    adapter.SelectCommand = command;
                    
                    adapter.Fill(table);
                } 
                finally 
                {
                    conn.Close();
                }
                // The DataTable computes this expression column for each row. UnitPrice 10,
                // Quantity 3 and Discount 0.5 give (10 * 3) - 0.5 = 29.5.
                table.Columns.Add("Price", typeof(double), "(UnitPrice * Quantity) - Discount");
                e.DetailTableView.DataSource = table;
		    }
		}

		/// <summary>
		/// The column is hidden rather than removed, so it stays defined and the detail handler can
		/// still look up parentItem["CustomerID"].
		/// </summary>
		private void RadGrid1_PreRender(object sender, System.EventArgs e)
		{
			//Hide column
			RadGrid1.MasterTableView.GetColumn("CustomerID").Visible = false;
		}

		private void btnApply_Click(object sender, System.EventArgs e)
		{
			GridTableView tableView = null;
			switch(DropDownList1.SelectedItem.Value)
			{
				case "Customers":
					tableView = RadGrid1.MasterTableView;
					break;
				case "OrderDetails":
					// DetailTables[0] is taken as the line-items table.
					tableView = RadGrid1.MasterTableView.DetailTables[0];
					break;
				default:					
					break;
			}
			// An unrecognized table choice leaves tableView null, and the method returns without
			// changing anything.
			if (tableView == null) return;

			TableItemStyle style = null;

			switch(DropDownList4.SelectedItem.Value)
			{
				case "ItemStyle":					
					style = tableView.ItemStyle;
					break;
				case "HeaderStyle":					
					style = tableView.HeaderStyle;
					break;
				case "AlternatingItemStyle":					
					style = tableView.AlternatingItemStyle;
					break;
				case "GroupHeaderItemStyle":					
					style = tableView.GroupHeaderItemStyle;
					break;
				default:					
					break;
			}

			// An unrecognized style choice returns the same way.
			if (style == null) return;

            // ColorPicker1 supplies the text color and ColorPicker2 the background.
            style.ForeColor = ColorPicker1.SelectedColor;
            style.BackColor = ColorPicker2.SelectedColor;
		}

		private void Button1_Click(object sender, System.EventArgs e)
		{
		}
	}
}
