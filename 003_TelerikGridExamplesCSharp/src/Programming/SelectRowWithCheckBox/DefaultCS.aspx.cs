namespace Telerik.GridExamplesCSharp.Programming.SelectRowWithCheckBox
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using Telerik.WebControls;
	using Telerik.QuickStart;
	using JetOleDb;
		
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
        protected System.Web.UI.WebControls.Button Button1;
        protected System.Web.UI.WebControls.Button Button2;
        protected Telerik.WebControls.RadGrid RadGrid1;

        /// <summary>
        /// Called by the grid whenever it needs rows. A new table is filled from the Customers
        /// query on every call.
        /// </summary>
        private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
			/* THIS EXAMPLE USES MICROSOFT ACCESS AS BACKEND SERVER.
			 * IF YOU WANT TO MAKE THIS WORK WITH MICROSOFT SQL SERVER, IN GRID/CS/SelectRowWithCheckBox FOLDER
			 * YOU WILL FIND _README_FOR_SQLSERVER.TXT FILE THAT CONTAINS DETAILED INSTRUCTIONS ON WHAT NEEDS TO BE DONE. */
			OleDbConnection myConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter myCommand = new OleDbDataAdapter();
			myCommand.SelectCommand = new OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", myConnection);
			DataTable myTable = new DataTable();
			// The connection is opened before the try block, so the finally block only closes a
			// connection that opened. Close still runs if Fill throws.
			myConnection.Open();
			try 
			{	
				myCommand.Fill(myTable);
			}
			finally
			{	
				myConnection.Close();
			}
			RadGrid1.DataSource = myTable;
        }

        /// <summary>
        /// This handler is wired from markup to each row's checkbox. The checkbox's parent is the
        /// cell and the cell's parent is the row. The checkbox must sit directly in its cell, or
        /// the cast to GridItem yields null.
        /// </summary>
        protected void ToggleRowSelection(object sender, EventArgs e)
        {
            ((sender as CheckBox).Parent.Parent as GridItem).Selected = (sender as CheckBox).Checked;
        }

		override protected void OnInit(EventArgs e)
		{
			// Handlers are attached before base.OnInit raises the Init event, so they are in place
			// before the grid first asks for data.
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
            RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);


		}
}
}
