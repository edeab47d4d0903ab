/*
 * Lets the user build a RadGrid's sort order from controls on the page. Two dropdowns give a field
 * and a direction, which the add button appends as a sort expression. A third dropdown switches
 * multi-column sorting on or off, and the Clear button removes every expression. Each handler
 * changes MasterTableView settings and then rebinds, so the customer rows read in
 * RadGrid1_NeedDataSource appear in the new order.
 */
namespace Telerik.GridExamplesCSharp.Programming.Sort
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using JetOleDb;
	using Telerik.WebControls;
	using Telerik.QuickStart;
		
	public class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.DropDownList DropDownList1;
		protected System.Web.UI.WebControls.TextBox TextBox1;
		protected System.Web.UI.WebControls.DropDownList DropDownList2;
		protected System.Web.UI.WebControls.Button btnAddExpression;
		protected System.Web.UI.WebControls.Button Clear;
		protected System.Web.UI.WebControls.DropDownList DropDownList3;
		protected System.Web.UI.WebControls.Button btnPostBack;

		override protected void OnInit(EventArgs e)
		{
			
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
			this.btnAddExpression.Click += new System.EventHandler(this.btnAddExpression_Click);
			this.DropDownList1.SelectedIndexChanged += new System.EventHandler(this.DropDownList1_SelectedIndexChanged);
			RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);
			this.Clear.Click += new System.EventHandler(this.Clear_Click);


		}

        private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
			/* THIS EXAMPLE USES MICROSOFT ACCESS AS BACKEND SERVER.
			 * IF YOU WANT TO MAKE THIS WORK WITH MICROSOFT SQL SERVER, IN GRID/CS/Sort FOLDER
			 * YOU WILL FIND _README_FOR_SQLSERVER.TXT FILE THAT CONTAINS DETAILED INSTRUCTIONS ON WHAT NEEDS TO BE DONE. */
			OleDbConnection myConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter myCommand = new OleDbDataAdapter();
			myCommand.SelectCommand = new OleDbCommand("SELECT CustomerID, Country, City, CompanyName, ContactName, ContactTitle, PostalCode FROM Customers", myConnection);
			DataSet myDataSet = new DataSet();

			myConnection.Open();
			try
			{
				myCommand.Fill(myDataSet);
			}
			finally
			{
				// The connection is closed in finally, so it is released even when Fill throws.
				myConnection.Close();
			}
	
			// The single SELECT fills exactly one table, which is why Tables[0] is the grid's
			// source.
			RadGrid1.DataSource = myDataSet.Tables[0];
		}

		private void btnAddExpression_Click(object sender, System.EventArgs e)
		{
			GridSortExpression expression = new GridSortExpression();
			expression.FieldName = DropDownList3.SelectedItem.Value;
			// The direction comes from the dropdown's value string and is passed to SetSortOrder
			// unchanged.
			expression.SetSortOrder(DropDownList2.SelectedItem.Value);
			// This adds to the existing expressions instead of replacing them, and Clear_Click is
			// the only handler here that removes them.
			RadGrid1.MasterTableView.SortExpressions.AddSortExpression(expression);
			RadGrid1.MasterTableView.Rebind();
		}

		private void DropDownList1_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Boolean.Parse accepts only "True" or "False", in any letter case. Every item value
			// in DropDownList1 must be one of these, or the handler throws FormatException.
			RadGrid1.MasterTableView.AllowMultiColumnSorting = Boolean.Parse(this.DropDownList1.SelectedItem.Value);
			RadGrid1.Rebind();
		}

		private void Clear_Click(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.SortExpressions.Clear();
			RadGrid1.MasterTableView.Rebind();
		}
				
}
}
