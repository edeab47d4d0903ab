/*
 * Lets users edit, update, delete and insert customer rows through RadGrid1's command item,
 * working on a customer DataTable kept in session state. CustomersTable loads the table once per
 * session; after that, every change lands in that in-memory copy and is not written back to the
 * database. RadGrid2 binds to the same table, so it shows RadGrid1's changes once it rebinds.
 * ItemCommand handles the custom command names, UpdateItem and DeleteItem find rows by the
 * CustomerID data key, and InsertCommand adds new rows.
 */
using System;
using System.Collections;
using System.Data;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Xml.Linq;
using Telerik.QuickStart;
using Telerik.WebControls;

namespace Telerik.GridExamplesCSharp.Programming.CommandItem
{
	public class DefaultCS : Telerik.QuickStart.XhtmlPage
	{	
        protected Button Button1;
		protected RadGrid RadGrid2;
		protected RadGrid RadGrid1;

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
			RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
            RadGrid1.ItemCommand += new GridCommandEventHandler(RadGrid1_ItemCommand);
						
			RadGrid2.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid2_NeedDataSource);	
			
			RadGrid1.PreRender += new EventHandler(RadGrid1_PreRender);	
			RadGrid1.InsertCommand += new GridCommandEventHandler(RadGrid1_InsertCommand);
		}

		public DataTable CustomersTable
		{
			get
			{
				// The first access in a session queries the database and stores the result; later
				// accesses in that session return the stored table.
				DataTable dt = (DataTable)Session["CustomersTable"];
                if (dt == null)
                {
                    dt = QuickStart.DataSourceHelperCS.GetDataTable("SELECT [CustomerID], [CompanyName], [ContactName], [ContactTitle], [Address], [City] FROM [Customers]");
                    Session["CustomersTable"] = dt;
                }
				return dt;
			}
		}

		private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)        
		{
            RadGrid1.DataSource = CustomersTable;
		}

        protected void RadGrid1_ItemCommand(object source, GridCommandEventArgs e)
        {
           switch(e.CommandName) 
           {
				case "EditSelected":
					// With nothing selected, the command does nothing and no rebind happens.
					if (RadGrid1.SelectedIndexes.Count == 0) return;
					foreach (GridDataItem item in RadGrid1.SelectedItems)
					{
						item.Edit = true;
					}
					// Rebind redraws the table so the chosen items appear in edit mode.
					e.Item.OwnerTableView.Rebind();
					break;
			    case "UpdateEdited":
					if (RadGrid1.EditIndexes.Count == 0) return;

					foreach (GridDataItem item in RadGrid1.EditItems)
					{                        
						// UpdateItem also takes the item out of edit mode, so after the rebind
						// only rows whose lookup failed stay editable.
						UpdateItem(item);                        
					}
					e.Item.OwnerTableView.Rebind();
					break;				
			    case "DeleteSelected":
					if (RadGrid1.SelectedIndexes.Count == 0) return;

					foreach (GridDataItem item in RadGrid1.SelectedItems)
					{
						DeleteItem(item);
					}
					e.Item.OwnerTableView.Rebind();
					break;
				case "CancelAll":
					foreach (GridDataItem item in RadGrid1.EditItems)
					{
						item.Edit = false;
					}
					// This also closes an open insert form, not only the rows in edit mode.
					e.Item.OwnerTableView.IsItemInserted = false;
					e.Item.OwnerTableView.Rebind();
					break;
		   }
        }

		private void UpdateItem(GridEditableItem editedItem)
		{
			// The key is embedded as a quoted literal in a DataTable filter; doubling single
			// quotes keeps a key like AB'C valid.
			DataRow[] rows = CustomersTable.Select("CustomerID = '" + editedItem.GetDataKeyValue("CustomerID").ToString().Replace("'", "''") + "'");
			// Zero or several matches skip the update and leave the item in edit mode.
			if (rows.Length != 1) return;
			Hashtable newValues = new Hashtable();
			// Fills newValues with each editable column's field name mapped to its entered value.
			editedItem.OwnerTableView.ExtractValuesFromItem(newValues, editedItem);
			DataRow curRow = rows[0];
            curRow.BeginEdit();
            try 
            {
                foreach (DictionaryEntry entry in newValues)
                {
                    curRow[(string)entry.Key] = entry.Value;

                }
                curRow.EndEdit();
            } 
            catch (Exception) 
            {
                // If any assignment throws, the row goes back to its values from before BeginEdit,
                // yet the item still leaves edit mode below.
                curRow.CancelEdit();
            }                    
			editedItem.Edit = false;
		}

		private void DeleteItem(GridEditableItem editedItem)
		{
			DataTable table = CustomersTable;
			DataRow[] rows = table.Select("CustomerID = '" + editedItem.GetDataKeyValue("CustomerID").ToString().Replace("'", "''") + "'");
			if (rows.Length != 1) return;
			// The row is removed from the session table only.
			table.Rows.Remove(rows[0]);
		}


		private void RadGrid2_NeedDataSource(object source, GridNeedDataSourceEventArgs e)        
		{
			RadGrid2.DataSource = CustomersTable;
		}
		
		private void RadGrid1_PreRender(object sender, System.EventArgs e)
		{
			GridTableView view = RadGrid1.MasterTableView;
			foreach (GridItem item in view.GetItems(GridItemType.CommandItem))
			{
				// Finds the command item's LinkButton1 and gives it a client-side confirm;
				// answering no returns false and stops the postback.
				WebControl deleteLink = item.FindControl("LinkButton1") as LinkButton;
				deleteLink.Attributes["onclick"] = "javascript:return confirm('Delete all selected customers?');";
			}
		}

		private void RadGrid1_InsertCommand(object source, GridCommandEventArgs e)        
		{
            // The values come from the insert form item, not from e.Item.
            GridEditableItem editableItem = e.Item.OwnerTableView.GetInsertItem();
            DataTable dt = CustomersTable;
            DataRow newRow = dt.NewRow();
            Hashtable values = new Hashtable();
            e.Item.OwnerTableView.ExtractValuesFromItem(values, editableItem);
            try 
            {
                foreach (DictionaryEntry entry in values)
                {
                    newRow[(string)entry.Key] = entry.Value;
                }
            }
            catch (Exception) 
            {
                // The command is canceled and the partly filled row is not added.
                e.Canceled = true;
                return;
            }
            // This is reached only when every value was assigned without an exception.
            dt.Rows.Add(newRow);
		}
	}
}
