/*
 * Lets five checkboxes switch a customer grid's client-side resizing options. The grid is filled
 * on demand by an OLE DB query against an Access file. Page_Init, subscribed in
 * InitializeComponent, copies the grid's five resizing flags into the boxes during Init. The
 * shared CheckedChanged handler then writes a changed box back to its flag.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;
using Telerik.QuickStart;
using JetOleDb;

namespace Telerik.GridExamplesCSharp.Client.Resizing
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
            
		protected System.Web.UI.WebControls.Button Button1;
		protected System.Web.UI.WebControls.CheckBox CheckBox1;
		protected System.Web.UI.WebControls.CheckBox CheckBox2;
		protected System.Web.UI.WebControls.CheckBox CheckBox3;
		protected System.Web.UI.WebControls.CheckBox CheckBox5;
		protected System.Web.UI.WebControls.CheckBox CheckBox4;
		protected Telerik.WebControls.RadGrid RadGrid1;
		
		/// <summary>
		/// Opens the connection explicitly and closes it in finally, so a failing Fill still
		/// releases it; every customer row is loaded, with no TOP limit.
		/// </summary>
		private void RadGrid1_NeedDataSource(object source, Telerik.WebControls.GridNeedDataSourceEventArgs e)
		{
		  OleDbConnection conn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"));
		  OleDbDataAdapter cmd = new OleDbDataAdapter();
		  cmd.SelectCommand = new OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", conn);
		  DataTable dt = new DataTable();
      
		  conn.Open();
		  try
		  {
		    cmd.Fill(dt);
		  }
		  finally
		  {
		    conn.Close();
		  }
		  RadGrid1.DataSource = dt;
		}
        
		
		/// <summary>
		/// The sender's ID chooses the flag. Boxes 1 to 5 map to column resize, row resize,
		/// real-time resize, grid resize on column resize and content clipping; the order in which
		/// the fields are declared does not matter.
		/// </summary>
		private void CheckedChanged(object sender, EventArgs e)
		{
			switch ((sender as CheckBox).ID) {
				case "CheckBox1" :
					{
						RadGrid1.ClientSettings.Resizing.AllowColumnResize = CheckBox1.Checked;
						break;
					}
				case "CheckBox2" :
					{
						RadGrid1.ClientSettings.Resizing.AllowRowResize = CheckBox2.Checked;
						break;
					}
				case "CheckBox3" :
					{
						RadGrid1.ClientSettings.Resizing.EnableRealTimeResize = CheckBox3.Checked;
						break;
					}
				case "CheckBox4" :
					{
						RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize = CheckBox4.Checked;
						break;
					}
				case "CheckBox5" :
					{
						RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize = CheckBox5.Checked;
						break;
					}
			}
		}
        #region Page Initialization
        /// <summary>
        /// Page_Init is defined further down but is only subscribed in InitializeComponent, which
        /// has to run before base.OnInit raises Init.
        /// </summary>
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }
        private void InitializeComponent()
        {
			 this.CheckBox1.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox2.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox3.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox4.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 this.CheckBox5.CheckedChanged += new System.EventHandler(this.CheckedChanged);
			 RadGrid1.NeedDataSource += new Telerik.WebControls.GridNeedDataSourceEventHandler(this.RadGrid1_NeedDataSource);
			 this.Init += new System.EventHandler(this.Page_Init);
        }
        #endregion Page Initialization

        #region Page Initialization

		private void Page_Init(object sender, EventArgs e)
		{
			CheckBox1.Checked = RadGrid1.ClientSettings.Resizing.AllowColumnResize;
			CheckBox2.Checked = RadGrid1.ClientSettings.Resizing.AllowRowResize;
			CheckBox3.Checked = RadGrid1.ClientSettings.Resizing.EnableRealTimeResize;
			CheckBox4.Checked = RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize;
			CheckBox5.Checked = RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize;
		}
		#endregion Page Initialization

	}
}
