// Part of the stand-in for the grid control library (namespace Telerik.WebControls): the command item,
// a row above and/or below the table holding the CommandItemTemplate (or an "Add new record" button).
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public enum GridCommandItemDisplay { None, Top, Bottom, TopAndBottom }

	public partial class GridTableView
	{
		public GridCommandItemDisplay CommandItemDisplay { get { return Setting("CommandItemDisplay", GridCommandItemDisplay.None); } set { ViewState["CommandItemDisplay"] = value; } }
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridCommandItem))] public ITemplate CommandItemTemplate { get; set; }

		/// <summary>Creates the command item at that place (Top or Bottom) if the display asks for one there.</summary>
		private void CreateCommandItem(GridCommandItemDisplay place, bool dataBind)
		{
			if (CommandItemDisplay == place || CommandItemDisplay == GridCommandItemDisplay.TopAndBottom)
				CreateItem(new GridCommandItem(this), null, dataBind);
		}
	}

	public partial class GridCommandItem
	{
		/// <summary>One header cell across the table with the template, or the button that opens the insert item.</summary>
		internal override void Arrange(int columnSpan)
		{
			Cells.Clear();
			var cell = new TableHeaderCell { ColumnSpan = columnSpan };
			ITemplate template = OwnerTableView.CommandItemTemplate;
			if (template != null) template.InstantiateIn(cell);
			else cell.Controls.Add(new LinkButton { Text = "Add new record", CommandName = "InitInsert", CausesValidation = false });
			Cells.Add(cell);
		}
	}
}
