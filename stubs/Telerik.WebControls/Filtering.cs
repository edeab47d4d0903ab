// Part of the stand-in for the grid control library (namespace Telerik.WebControls): filtering by column.
// With AllowFilteringByColumn a filter row under the header holds a box and a Filter button for each bound
// column; the Filter command keeps the rows whose value in that column matches the box (text columns: the
// text contains it, any case; other columns: equal to it). The columns' filter values are kept in the
// table view's view state and apply together with its FilterExpression.
using System;
using System.Collections;
using System.Data;
using System.Globalization;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	/// <summary>The row under the header that holds the columns' filter boxes.</summary>
	public class GridFilteringItem : GridItem
	{
		public GridFilteringItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.FilteringItem) { }
	}

	public abstract partial class GridColumn
	{
		/// <summary>Fills the column's cell of the filter row.</summary>
		internal virtual void InitializeFilterCell(TableCell cell, GridItem item) { }
	}

	public partial class GridBoundColumn
	{
		internal override void InitializeFilterCell(TableCell cell, GridItem item)
		{
			cell.Controls.Add(new TextBox { ID = "FilterTextBox_" + UniqueName, Text = item.OwnerTableView.GetColumnFilter(DataField) });
			cell.Controls.Add(new Button { ID = "Filter_" + UniqueName, Text = "Filter", CommandName = "Filter", CommandArgument = UniqueName, CausesValidation = false });
		}
	}

	public partial class GridTableView
	{
		/// <summary>The filter values by data field.</summary>
		private Hashtable ColumnFilters { get { return (Hashtable)ViewState["ColumnFilters"] ?? new Hashtable(); } }

		internal string GetColumnFilter(string dataField) { return (string)ColumnFilters[dataField ?? ""] ?? ""; }

		internal void SetColumnFilter(string dataField, string value)
		{
			Hashtable filters = ColumnFilters;
			if (string.IsNullOrEmpty(value)) filters.Remove(dataField);
			else filters[dataField] = value;
			ViewState["ColumnFilters"] = filters;
		}

		/// <summary>Whether the row matches every column's filter value.</summary>
		internal bool MatchesColumnFilters(DataRowView row)
		{
			foreach (DictionaryEntry filter in ColumnFilters)
			{
				string field = (string)filter.Key, text = (string)filter.Value;
				DataColumn column = row.Row.Table.Columns[field];
				if (column == null) continue;
				object value = row[field];
				if (value == null || value is DBNull) return false;
				if (column.DataType == typeof(string))
				{
					if (((string)value).IndexOf(text, StringComparison.OrdinalIgnoreCase) < 0) return false;
					continue;
				}
				object wanted;
				try { wanted = Convert.ChangeType(text.Trim(), column.DataType, CultureInfo.InvariantCulture); }
				catch (Exception ex) when (ex is FormatException || ex is InvalidCastException || ex is OverflowException) { return false; }
				if (!value.Equals(wanted)) return false;
			}
			return true;
		}
	}

	public partial class RadGrid
	{
		/// <summary>The Filter command: keeps the column's box value as its filter and binds again.</summary>
		private void Filter(GridCommandEventArgs e, GridTableView view)
		{
			var column = view.GetColumn(Convert.ToString(e.CommandArgument)) as GridBoundColumn;
			if (column == null) return;
			var box = e.Item[column.UniqueName].FindControl("FilterTextBox_" + column.UniqueName) as TextBox;
			view.SetColumnFilter(column.DataField, box != null ? box.Text.Trim() : "");
			view.Rebind();
		}
	}
}
