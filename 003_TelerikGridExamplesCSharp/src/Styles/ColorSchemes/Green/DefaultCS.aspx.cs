namespace Telerik.GridExamplesCSharp.Styles.ColorSchemes.Green
{
	using System;
	using System.Data;
	using System.Web;
	using System.Web.UI.WebControls;
	using System.Web.UI.HtmlControls;
	using JetOleDb;
	using Telerik.WebControls;
	using Telerik.QuickStart;
		
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		protected Telerik.WebControls.RadGrid RadGrid1;

		/// <summary>
		/// Supplies customer rows to the grid whenever it rebinds. A new table is filled on every
		/// call.
		/// </summary>
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
        {
			/* THIS EXAMPLE USES MICROSOFT ACCESS AS BACKEND SERVER.
			 * IF YOU WANT TO MAKE THIS WORK WITH MICROSOFT SQL SERVER, IN GRID/CS/Styles FOLDER
			 * YOU WILL FIND _README_FOR_SQLSERVER.TXT FILE THAT CONTAINS DETAILED INSTRUCTIONS ON WHAT NEEDS TO BE DONE. */
			OleDbConnection myConnection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
			OleDbDataAdapter myCommand = new OleDbDataAdapter();
			myCommand.SelectCommand = new OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", myConnection);
			DataTable myTable = new DataTable();
			// Open comes before try, so finally closes only an opened connection. Close still runs
			// if Fill throws. This page only changes the grid's look, so the data is the same as
			// the other schemes.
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

		override protected void OnInit(EventArgs e)
		{
			InitializeComponent();
			base.OnInit(e);
		}
		private void InitializeComponent()
        {    
            RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(RadGrid1_NeedDataSource);


		}
}
}
