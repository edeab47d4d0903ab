/*
 * Lets the user type a group-by expression into TextBox1, then parses it and adds it to RadGrid1's
 * master table view. The grid is bound to per-customer order totals from an Access database.
 * Expressions added by the button, and new groupings made in the grid, both pass through
 * CustomizeExpression, which ensures a currency-formatted TotalAmount sum. A failed parse or add
 * stores an HTML-encoded message in errorMsg, and Render then hides the grid and shows that
 * message in Label1.
 */
using System;
using JetOleDb;
using System.Data;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.GroupBy.Expressions
{	
	public class DefaultCS : XhtmlPage
	{
		protected System.Web.UI.WebControls.Button btnPostBack;
		protected System.Web.UI.WebControls.TextBox TextBox1;
		protected System.Web.UI.WebControls.Button btnGroupBy;
		protected System.Web.UI.WebControls.Button btnClearAll;
		protected Telerik.WebControls.RadGrid RadGrid1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected System.Web.UI.WebControls.Label Label1;
		
		/// <summary>
		/// Empty means no error. It is set only by btnGroupBy_Click and read in Render, so it lives
		/// just for the current request.
		/// </summary>
		private string errorMsg = string.Empty;
		
		private void Page_Load(object sender, System.EventArgs e)
		{			
		}
		
		#region RadGrid1 NeedDataSource
		
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
			OleDbConnection cnn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter adapter = new OleDbDataAdapter();
						
			// The join is in the Where clause, so customers without orders do not appear. Each
			// order detail with Quantity 2, UnitPrice 10 and Discount 0.5 adds 2 * 10 - 0.5 = 19.5
			// to that customer's TotalAmount.
			adapter.SelectCommand = new OleDbCommand(@"SELECT Customers.CustomerID, Country, City, CompanyName, ContactName, Count(Orders.OrderID) as TotalOrders, Sum(OD.Quantity * OD.UnitPrice - Discount) as TotalAmount
				FROM Customers, Orders, [Order Details] OD
				Where (Orders.CustomerID = Customers.CustomerID) and
					  (OD.OrderID = Orders.OrderID)
				Group By Customers.CustomerID, Country, City, CompanyName, ContactName
			  ", cnn);
			
			DataSet dataSource = new DataSet();
			
			cnn.Open();
			try
			{
				adapter.Fill(dataSource);
			}
			finally
			{
				cnn.Close();
			}
			
			// Makes string comparisons inside the data set, such as sorting or filtering its
			// table, ignore letter case.
			dataSource.CaseSensitive = false;
			
			RadGrid1.DataSource = dataSource.Tables[0];						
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
            this.btnGroupBy.Click += new System.EventHandler(this.btnGroupBy_Click);
            this.btnClearAll.Click += new System.EventHandler(this.btnClearAll_Click);
            this.CheckBox1.CheckedChanged += new System.EventHandler(this.CheckBox1_CheckedChanged);
            this.RadGrid1.ColumnCreated += new Telerik.WebControls.GridColumnCreatedEventHandler(this.RadGrid1_ColumnCreated);
            this.RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
            this.RadGrid1.GroupsChanging += new Telerik.WebControls.GridGroupsChangingEventHandler(this.RadGrid1_GroupsChanging);
            this.btnPostBack.Click += new System.EventHandler(this.btnPostBack_Click);
            this.Load += new System.EventHandler(this.Page_Load);
        }
		#endregion

		#region Controls events		
		private void btnPostBack_Click(object sender, System.EventArgs e)
		{			
		}
		
		private void btnGroupBy_Click(object sender, System.EventArgs e)
		{
			try
			{
				//create the expression and insert some calculation fields
				Telerik.WebControls.GridGroupByExpression groupExpression = Telerik.WebControls.GridGroupByExpression.Parse(TextBox1.Text);
				CustomizeExpression(groupExpression);								
				
				//add the expression to the GroupByExpressions collection
				RadGrid1.MasterTableView.GroupByExpressions.Add(groupExpression);
				// Rebind makes the grid request data again through NeedDataSource, so the new
				// grouping shows in this response.
				RadGrid1.Rebind();
			}
			catch (Exception ex)
			{
				// Catching every exception keeps a bad expression from failing the page. The
				// message is encoded because Label1 writes its text out as HTML.
				errorMsg = string.Format("<strong>Cannot add group by expression: {0}</strong><br>", Server.HtmlEncode(ex.Message));
			}			
		}		
		
		private void btnClearAll_Click(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.GroupByExpressions.Clear();
			RadGrid1.Rebind();
		}
		
		#endregion		
		
		protected override void Render(HtmlTextWriter writer)
		{
			//In case of error just show the error message instead of the grid
			if (errorMsg != string.Empty)
			{
				RadGrid1.Visible = false;
				Label1.Text = errorMsg;
				Label1.Visible = true;
			}
			
			base.Render(writer);
		}

		//customize the calculation fields
		private void CustomizeExpression(GridGroupByExpression expression)
		{
			// If the expression already selects TotalAmount, only its format is changed. Otherwise
			// a Sum field aliased SubTotal is added, so one expression never gains a second
			// TotalAmount field.
			GridGroupByField calcField = expression.SelectFields.FindByName("TotalAmount");
			
			if (calcField == null)
			{
				GridGroupByField totalAmountCalculationField = new GridGroupByField();
				totalAmountCalculationField.FieldName = "TotalAmount";
				totalAmountCalculationField.FieldAlias = "SubTotal";
				totalAmountCalculationField.Aggregate = GridAggregateFunction.Sum;
				totalAmountCalculationField.FormatString = "{0:C}";
				expression.SelectFields.Add(totalAmountCalculationField);
			}
			else
			{
				//if the client has provided stand-alone calculation field with the same data field
				//reuse it instead of adding new one
				calcField.FormatString = "{0:C}";
			}
		}

		/// <summary>
		/// Customizes only newly added group expressions; removals and other actions pass through
		/// unchanged.
		/// </summary>
		private void RadGrid1_GroupsChanging(object source, Telerik.WebControls.GridGroupsChangingEventArgs e)
		{
			//don't customize on removals
			if (e.Action == GridGroupsChangingAction.GroupByNewExpression)
				CustomizeExpression(e.Expression);
		}

		private void CheckBox1_CheckedChanged(object sender, System.EventArgs e)
		{
			RadGrid1.MasterTableView.GroupsDefaultExpanded = CheckBox1.Checked;
			// Existing groups are marked for binding again so the new expanded state applies to
			// them; with no groups there is nothing to rebuild.
			if (RadGrid1.MasterTableView.GroupByExpressions.Count > 0)
				RadGrid1.MasterTableView.SetLevelRequiresBinding();
		}

		private void RadGrid1_ColumnCreated(object sender, Telerik.WebControls.GridColumnCreatedEventArgs e)
		{
			if (e.Column is Telerik.WebControls.GridBoundColumn && (e.Column as GridBoundColumn).DataField == "TotalAmount")
				(e.Column as GridBoundColumn).DataFormatString = "{0:C}";
		}
	}
}
