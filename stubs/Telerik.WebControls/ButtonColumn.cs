// Part of the stand-in for the grid control library (namespace Telerik.WebControls): a column with a
// button in each data item that bubbles its command (e.g. Delete) to the grid.
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public class GridButtonColumn : GridColumn
	{
		public string CommandName { get; set; }
		public string Text { get; set; }

		public override void InitializeCell(TableCell cell, GridItem item)
		{
			if (item is GridDataItem) cell.Controls.Add(new LinkButton { Text = Text, CommandName = CommandName, CausesValidation = false });
			else base.InitializeCell(cell, item);
		}
	}
}
