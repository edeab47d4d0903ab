/*
 * Binds two RadGrids to in-memory lists that are rebuilt on every NeedDataSource call: one of
 * plain strings and one of TestListItem objects. Nothing is kept between requests, so each rebind
 * starts from the same three strings and four objects.
 */
using System;
using System.Collections;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;

namespace Telerik.GridExamplesCSharp.Programming.Binding
{
	public class DefaultCS : Telerik.QuickStart.XhtmlPage
	{	
		protected RadGrid RadGrid2;
		protected Button Button1;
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
			RadGrid2.NeedDataSource += new GridNeedDataSourceEventHandler(RadGrid2_NeedDataSource);
		}

		private void RadGrid1_NeedDataSource(object source, GridNeedDataSourceEventArgs e) 
		{
			ArrayList items = new ArrayList();
			items.Add("string1");
			items.Add("string2");
			items.Add("string3");

			RadGrid1.DataSource = items;			
		}

		private void RadGrid2_NeedDataSource(object source, GridNeedDataSourceEventArgs e) 
		{
			ArrayList items = new ArrayList();
			items.Add(new TestListItem("Item 0", 0));
			items.Add(new TestListItem("Item 1", 0));
			items.Add(new TestListItem("Item 2", 1));
			items.Add(new TestListItem("Item 3", 1));

			RadGrid2.DataSource = items;			
		}

	}

	/// <summary>
	/// Row object for RadGrid2. Data binding reads its public properties A and B. B has no setter,
	/// so it keeps the value given to the constructor.
	/// </summary>
	public class TestListItem
	{
		private string _a;
		private int _b;
		public TestListItem(string a, int b)
		{
			_a = a;
			_b = b;
		}
		public string A
		{
			get
			{
				return _a;
			}
			set {_a = value;}
		}

		public int B
		{
			get
			{
				return _b;
			}
		}

	}
}
