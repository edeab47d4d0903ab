/*
 * Binds RadGrid1 to the first ten customer rows and lets two drop-down lists switch multi-column
 * sorting and natural sort on the master table view. When CheckBox1 is checked, the sort command
 * handler also appends an ascending expression for the clicked column if the table view does not
 * already hold one. The column-created handler renames the CustomerID header.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;


namespace Telerik.GridExamplesCSharp.GeneralFeatures.Sorting
{	
	public abstract class DefaultCS : XhtmlPage
	{
		protected System.Web.UI.WebControls.DropDownList DropDownList1;
		protected System.Web.UI.WebControls.DropDownList Dropdownlist2;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected Telerik.WebControls.RadGrid RadGrid1;
	
		#region RadGrid1 event handlers
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			//use Top 10 to save some processing time
			RadGrid1.DataSource = DataSourceHelperCS.GetDataTable("SELECT TOP 10 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers");
			
		}
		
		#endregion
		
		#region DropDownList event handlers
		
		private void DropDownList1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// bool.Parse accepts "True" or "False" in any letter case and throws FormatException
			// on any other list item value.
			RadGrid1.MasterTableView.AllowMultiColumnSorting = bool.Parse(DropDownList1.SelectedItem.Value);
		}

		private void Dropdownlist2_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.SortExpressions.AllowNaturalSort = bool.Parse(Dropdownlist2.SelectedItem.Value);			
		}

		#endregion
		
		#region Web Form Designer generated code
		override protected void OnInit(EventArgs e)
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
            this.DropDownList1.SelectedIndexChanged += new System.EventHandler(this.DropDownList1_SelectedIndexChanged);
            this.Dropdownlist2.SelectedIndexChanged += new System.EventHandler(this.Dropdownlist2_SelectedIndexChanged);
            this.RadGrid1.ColumnCreated += new Telerik.WebControls.GridColumnCreatedEventHandler(this.RadGrid1_ColumnCreated);
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
            this.RadGrid1.SortCommand += new Telerik.WebControls.GridSortCommandEventHandler(this.RadGrid1_SortCommand);
        }
		#endregion

		private void RadGrid1_SortCommand(object source, Telerik.WebControls.GridSortCommandEventArgs e)			
		{
			//add additional sort expression when the check box is checked
			if (CheckBox1.Checked && 
				!e.Item.OwnerTableView.SortExpressions.ContainsExpression(e.SortExpression))
			{
				// The ContainsExpression check keeps the same field from being added twice. The
				// added expression is always ascending, whatever order the click itself requests.
				Telerik.WebControls.GridSortExpression sortExpr = new Telerik.WebControls.GridSortExpression();
				sortExpr.FieldName = e.SortExpression;
				sortExpr.SortOrder = GridSortOrder.Ascending;				
				e.Item.OwnerTableView.SortExpressions.AddSortExpression(sortExpr);
			}
		}

		/// <summary>
		/// Matches only bound columns whose DataField is exactly "CustomerID"; all other columns
		/// keep their default headers.
		/// </summary>
		private void RadGrid1_ColumnCreated(object sender, Telerik.WebControls.GridColumnCreatedEventArgs e)
		{
			//Customize CustomerID
			if (e.Column is Telerik.WebControls.GridBoundColumn && (e.Column as GridBoundColumn).DataField == "CustomerID")
				(e.Column as GridBoundColumn).HeaderText = "Customized";
		}
	}
}
