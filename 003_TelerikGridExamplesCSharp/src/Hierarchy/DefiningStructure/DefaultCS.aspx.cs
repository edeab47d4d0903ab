/*
 * Builds a three-level RadGrid entirely in code (customers, their orders, and each order's line
 * items) and places it in PlaceHolder1. OnInit calls DefineGridStructure on every request, so the
 * grid, its columns, grouping and detail tables exist before the page processes postback data.
 * Data arrives through two events: NeedDataSource fills the top-level customer table, and
 * DetailTableDataBind queries the child rows for whichever parent row is being expanded. Child
 * tables are recognized by their DataMember names "Orders" and "OrderDetails", so those strings
 * must match between the structure code and the binding handler.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;
	
namespace Telerik.GridExamplesCSharp.Hierarchy.DefiningStructure
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{	
        protected Button Button1;
        protected PlaceHolder PlaceHolder1;
        
		/// <summary>
		/// The grid is created in code rather than declared in markup, so DefineGridStructure has
		/// to build it again on each request.
		/// </summary>
		RadGrid RadGrid1;

		private void DefineGridStructure()
		{
            RadGrid1 = new RadGrid();
            RadGrid1.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
            RadGrid1.DetailTableDataBind += new GridDetailTableDataBindEventHandler(RadGrid1_DetailTableDataBind);
            RadGrid1.CssClass = "RadGrid";
            RadGrid1.Width = Unit.Percentage(100);
            RadGrid1.PageSize = 5;
            RadGrid1.AllowPaging = true;
            RadGrid1.AutoGenerateColumns = false;
            RadGrid1.GroupingEnabled = true;
            RadGrid1.ShowGroupPanel = true;
            RadGrid1.ClientSettings.AllowDragToGroup = true;

            //Setting the master data source
            RadGrid1.MasterTableView.DataMember = "Customers";
            // The master table view gets its own page size of 15, set apart from the grid-level
            // value of 5.
            RadGrid1.MasterTableView.PageSize = 15;

            //Setting the master CSS class
            RadGrid1.MasterTableView.CssClass = "MasterTable";
            RadGrid1.ItemStyle.CssClass = "GridRow";
            RadGrid1.AlternatingItemStyle.CssClass = "GridRow";
            RadGrid1.HeaderStyle.CssClass = "GridHeader";
            RadGrid1.PagerStyle.CssClass = "GridPager";
            RadGrid1.GroupHeaderItemStyle.CssClass = "GroupHeader";
            RadGrid1.GroupPanel.PanelItemsStyle.CssClass = "GroupPanelItems";
            RadGrid1.GroupPanel.PanelStyle.CssClass = "GroupPanel";

            //Defining the master table view columns
            GridBoundColumn boundColumn = new GridBoundColumn();
            boundColumn.DataField = "CustomerID";
            boundColumn.HeaderText = "CustomerID";
            RadGrid1.MasterTableView.Columns.Add(boundColumn);

			boundColumn = new GridBoundColumn();
			boundColumn.DataField = "ContactName";
			boundColumn.HeaderText = "Contact Name";
            RadGrid1.MasterTableView.Columns.Add(boundColumn);

			//Defining the expand button column
            RadGrid1.MasterTableView.Columns.Add(new GridExpandColumn());

            //Master Table Group-By
            RadGrid1.MasterTableView.GroupByExpressions.Add(new GridGroupByExpression("Country Group By Country"));

			//Defining the child table and setting it's properties
			GridTableView tableViewOrders = new GridTableView(RadGrid1);
			// This DataMember is the only thing RadGrid1_DetailTableDataBind uses to choose the
			// orders query. Renaming it without changing that handler leaves the table with no
			// data.
			tableViewOrders.DataMember = "Orders";

	        //Add the child table view to the master table view's DetailTable collection
			RadGrid1.MasterTableView.DetailTables.Add(tableViewOrders);


            //Defining a custom group-by expression for the child table view
            GridGroupByExpression groupByExpr = new GridGroupByExpression();

            // SelectFields decide what each group header shows, and GroupByFields decide how rows
            // are split. Here rows are grouped by RequiredDate, and the header shows that date
            // plus the summed Freight of the group. For example, three orders due on the same date
            // with freight 10, 20 and 5 give one header ending "Total shipping cost is 35".
            GridGroupByField groupByField = new GridGroupByField();
            groupByField.FieldName = "RequiredDate";
            groupByField.FormatString = "Required shipping date: {0}";                        
            groupByExpr.SelectFields.Add(groupByField);
            groupByField = new GridGroupByField();
            groupByField.FieldName = "Freight";
            groupByField.Aggregate = GridAggregateFunction.Sum;
            groupByField.FormatString = "Total shipping cost is {0}";            
            groupByExpr.SelectFields.Add(groupByField);


            // A fresh GridGroupByField is needed here; reusing the previous object would put the
            // Freight sum into GroupByFields.
            groupByField = new GridGroupByField();
            groupByField.FieldName = "RequiredDate";            
            
            groupByExpr.GroupByFields.Add(groupByField);
            tableViewOrders.GroupByExpressions.Add(groupByExpr);

            //Defining the grid columns for child table.
			boundColumn = new GridBoundColumn();
			boundColumn.DataField = "OrderID";
			boundColumn.HeaderText = "OrderID";
            tableViewOrders.Columns.Add(boundColumn);

			boundColumn = new GridBoundColumn();
			boundColumn.DataField = "OrderDate";
			boundColumn.HeaderText = "Date Ordered";
            tableViewOrders.Columns.Add(boundColumn);

			// Third level: the line items of one order, attached under the orders table rather
			// than the master.
			GridTableView tableViewOrderDetails = new GridTableView(RadGrid1);	

			tableViewOrderDetails.DataMember = "OrderDetails";
			tableViewOrders.DetailTables.Add(tableViewOrderDetails);

			boundColumn = new GridBoundColumn();
			boundColumn.DataField = "UnitPrice";
			boundColumn.HeaderText = "Unit Price";
            tableViewOrderDetails.Columns.Add(boundColumn);

			boundColumn = new GridBoundColumn();
			boundColumn.DataField = "Quantity";
			boundColumn.HeaderText = "Quantity";
            tableViewOrderDetails.Columns.Add(boundColumn);
            // The grid is added to the page last, after every table, column and grouping rule is
            // defined.
            PlaceHolder1.Controls.Add(RadGrid1);

		}

		/// <summary>
		/// DefineGridStructure runs before base.OnInit, so the grid and its handlers exist for the
		/// rest of the page lifecycle on both first load and postback.
		/// </summary>
		protected override void OnInit(System.EventArgs e)
		{
			//
			// CODEGEN: The following call is required by the ASP.NET Web Form Designer.
			//
			DefineGridStructure();
			InitializeComponent();
			base.OnInit(e);

		}
		
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor
		/// </summary>
		private void InitializeComponent()
		{    
		}

        private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e)
        {
            // Only top-level requests bind here. Detail tables get rows for a single parent from
            // RadGrid1_DetailTableDataBind.
            if (!e.IsFromDetailTable)
                RadGrid1.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Customers");
        }
        
        private void RadGrid1_DetailTableDataBind(object source, GridDetailTableDataBindEventArgs e)
		{           
            // ParentItem is the expanded row one level up: a customer row for the orders table, or
            // an order row for the line-items table.
            GridDataItem parentItem = e.DetailTableView.ParentItem;
		    // A parent row in edit mode gets no child data source.
		    if (parentItem.Edit) return;
		    // The parent's CustomerID cell text is embedded in the SQL as a quoted literal. Single
		    // quotes are doubled, so a key like AB'C becomes 'AB''C'.
		    if (e.DetailTableView.DataMember == "Orders")
		        e.DetailTableView.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM Orders Where CustomerID = '" + parentItem["CustomerID"].Text.Replace("'", "''") + "'");
            else if (e.DetailTableView.DataMember == "OrderDetails")
		        e.DetailTableView.DataSource = QuickStart.DataSourceHelperCS.GetDataTable("SELECT * FROM [Order Details] Where OrderID = " + int.Parse(parentItem["OrderID"].Text));
		}
	}

}
