// Part of the stand-in for the grid control library (namespace Telerik.WebControls): grouping. Rows are
// ordered by the group-by fields, each group gets a header item above its rows showing its select fields
// (aggregates computed over the group's rows), a group's header expands or collapses it, the grid shows
// its group panel, and with GroupingEnabled each bound column's header has a button that groups by it.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public enum GridGroupLoadMode { Server, Client }

	public partial class GridTableView
	{
		/// <summary>The group-by fields in order of the groups, ahead of the sort string.</summary>
		private string GroupSortString(string sort)
		{
			var parts = new List<string>();
			foreach (GridGroupByExpression expression in GroupByExpressions)
				foreach (GridGroupByField field in expression.GroupByFields)
					parts.Add(field.FieldName + (field.SortOrder == GridSortOrder.Descending ? " DESC" : " ASC"));
			if (!string.IsNullOrEmpty(sort)) parts.Add(sort);
			return parts.Count == 0 ? null : string.Join(", ", parts.ToArray());
		}

		/// <summary>The row's values of the group-by fields down to that level; text compares as its table does.</summary>
		private string GroupKey(DataRowView row, int level)
		{
			var key = new System.Text.StringBuilder();
			for (int i = 0; i <= level; i++)
				foreach (GridGroupByField field in GroupByExpressions[i].GroupByFields)
					key.Append(Convert.ToString(row[field.FieldName], CultureInfo.InvariantCulture)).Append('\u001f');
			return row.Row.Table.CaseSensitive ? key.ToString() : key.ToString().ToUpperInvariant();
		}

		/// <summary>Creates the headers of the groups that start at this row; says whether all its groups are expanded.</summary>
		private bool CreateGroupHeaders(List<DataRowView> rows, int index, bool dataBind)
		{
			bool shown = true;
			for (int level = 0; level < GroupByExpressions.Count; level++)
			{
				string key = GroupKey(rows[index], level);
				if (index == 0 || key != GroupKey(rows[index - 1], level))
				{
					int end = index + 1;
					while (end < rows.Count && GroupKey(rows[end], level) == key) end++;
					var item = new GridGroupHeaderItem(this) { GroupKey = key };
					if (!shown) HideInCollapsedGroup(item);
					var cell = new TableCell { ColumnSpan = VisibleColumnCount };
					if (level > 0) cell.Style["padding-left"] = (level * 20) + "px";
					cell.Controls.Add(new LinkButton { Text = item.Expanded ? "-" : "+", CommandName = "ExpandCollapse", CausesValidation = false });
					cell.Controls.Add(new LiteralControl(" " + GroupText(GroupByExpressions[level], rows.GetRange(index, end - index))));
					item.AddCell(null, cell);
					AddRow(item);
					OwnerGrid.RaiseItemCreated(new GridItemEventArgs(item));
					if (dataBind)
					{
						item.DataBind();
						OwnerGrid.RaiseItemDataBound(new GridItemEventArgs(item));
					}
				}
				shown = shown && GroupExpanded(key);
			}
			return shown;
		}

		/// <summary>"Alias: value" for each select field, the value formatted with the field's FormatString.</summary>
		private static string GroupText(GridGroupByExpression expression, List<DataRowView> rows)
		{
			var parts = new List<string>();
			foreach (GridGroupByField field in expression.SelectFields)
			{
				object value = Aggregate(field, rows);
				string format = string.IsNullOrEmpty(field.FormatString) ? "{0}" : field.FormatString;
				parts.Add(field.Alias + ": " + (value == null || value is DBNull ? "" : string.Format(format, value)));
			}
			return string.Join("; ", parts.ToArray());
		}

		private static object Aggregate(GridGroupByField field, List<DataRowView> rows)
		{
			var values = new List<object>();
			foreach (DataRowView row in rows) if (!(row[field.FieldName] is DBNull)) values.Add(row[field.FieldName]);
			switch (field.Aggregate)
			{
				case GridAggregateFunction.None:
				case GridAggregateFunction.First: return rows[0][field.FieldName];
				case GridAggregateFunction.Last: return rows[rows.Count - 1][field.FieldName];
				case GridAggregateFunction.Count: return values.Count;
				case GridAggregateFunction.Sum:
				case GridAggregateFunction.Avg:
					decimal sum = 0;
					foreach (object value in values) sum += Convert.ToDecimal(value, CultureInfo.InvariantCulture);
					if (field.Aggregate == GridAggregateFunction.Sum) return sum;
					return values.Count == 0 ? null : (object)(sum / values.Count);
				default:
					object best = null;
					int sign = field.Aggregate == GridAggregateFunction.Min ? -1 : 1;
					foreach (object value in values) if (best == null || Comparer.Default.Compare(value, best) * sign > 0) best = value;
					return best;
			}
		}

		public GridGroupLoadMode GroupLoadMode { get { return Setting("GroupLoadMode", GridGroupLoadMode.Server); } set { ViewState["GroupLoadMode"] = value; } }

		/// <summary>An item of a collapsed group is sent hidden in client load mode, and left out otherwise.</summary>
		private void HideInCollapsedGroup(GridItem item) { Hide(item, GroupLoadMode == GridGroupLoadMode.Client); }

		/// <summary>Hides an item: sent with display:none where the client may show it, left out of the output otherwise.</summary>
		private static void Hide(GridItem item, bool sent)
		{
			if (sent) item.Style["display"] = "none";
			else item.Visible = false;
		}

		/// <summary>Groups keep the state they were given; the others follow GroupsDefaultExpanded.</summary>
		internal bool GroupExpanded(string key)
		{
			foreach (string state in GroupStates) if (state.Substring(1) == key) return state[0] == '+';
			return GroupsDefaultExpanded;
		}

		internal void SetGroupExpanded(string key, bool expanded)
		{
			var states = new List<string>(GroupStates);
			states.RemoveAll(state => state.Substring(1) == key);
			states.Add((expanded ? "+" : "-") + key);
			ViewState["GroupStates"] = states.ToArray();
		}

		private string[] GroupStates { get { return Setting("GroupStates", new string[0]); } }

		/// <summary>Keeps the data's fields for checking new expressions; with GroupingEnabled, adds a button to each
		/// bound column's header that groups by its field.</summary>
		private void InitializeGrouping(DataTable data)
		{
			GroupByExpressions.Fields = data.Columns.Count > 0 ? data.Columns : null;
			GridItem[] headers = GetItems(GridItemType.Header);
			if (!OwnerGrid.GroupingEnabled || headers.Length == 0) return;
			foreach (GridColumn column in RenderColumns)
			{
				var bound = column as GridBoundColumn;
				if (bound == null || string.IsNullOrEmpty(bound.DataField)) continue;
				TableCell cell = headers[0][column.UniqueName];
				if (!cell.HasControls()) cell.Controls.Add(new LiteralControl(cell.Text));
				cell.Controls.Add(new LiteralControl(" "));
				cell.Controls.Add(new LinkButton { Text = "Group", ToolTip = "Group by " + bound.HeaderText, CommandName = "GroupByColumn", CommandArgument = bound.DataField, CausesValidation = false });
			}
		}
	}

	public partial class GridGroupByExpressionCollection
	{
		/// <summary>The fields of the data the view last built its items from.</summary>
		internal DataColumnCollection Fields;

		/// <summary>Once the view has data, an expression must name its fields, and sum or average only numbers.</summary>
		protected override void InsertItem(int index, GridGroupByExpression item)
		{
			var fields = new List<GridGroupByField>(item.SelectFields);
			fields.AddRange(item.GroupByFields);
			if (Fields != null) foreach (GridGroupByField field in fields)
			{
				if (!Fields.Contains(field.FieldName)) throw new ArgumentException("The data has no field '" + field.FieldName + "'");
				TypeCode type = Type.GetTypeCode(Fields[field.FieldName].DataType);
				if ((field.Aggregate == GridAggregateFunction.Sum || field.Aggregate == GridAggregateFunction.Avg) && (type < TypeCode.SByte || type > TypeCode.Decimal))
					throw new ArgumentException(field.Aggregate + " needs a field of numbers; '" + field.FieldName + "' is not");
			}
			base.InsertItem(index, item);
		}
	}

	public partial class GridGroupHeaderItem
	{
		/// <summary>The group's values of the group-by fields down to its level.</summary>
		internal string GroupKey;

		public override bool Expanded
		{
			get { return OwnerTableView.GroupExpanded(GroupKey); }
			set { OwnerTableView.SetGroupExpanded(GroupKey, value); }
		}
	}

	public partial class RadGrid
	{
		/// <summary>Groups by the column's field: GroupsChanging sees the new expression before it is added.</summary>
		private void GroupByColumn(GridCommandEventArgs e, GridTableView view)
		{
			string field = Convert.ToString(e.CommandArgument);
			var expression = new GridGroupByExpression();
			expression.SelectFields.Add(new GridGroupByField { FieldName = field });
			expression.GroupByFields.Add(new GridGroupByField { FieldName = field, SortOrder = GridSortOrder.Ascending });
			var args = new GridGroupsChangingEventArgs(view, GridGroupsChangingAction.GroupByNewExpression, expression);
			RaiseGroupsChanging(args);
			if (args.Canceled) return;
			view.GroupByExpressions.Add(expression);
			view.Rebind();
		}

		/// <summary>Removes the master table's grouping at that place: GroupsChanging sees it first.</summary>
		private void Ungroup(int index)
		{
			GridGroupByExpressionCollection expressions = _master.GroupByExpressions;
			if (index < 0 || index >= expressions.Count) return;
			var args = new GridGroupsChangingEventArgs(_master, GridGroupsChangingAction.Ungroup, expressions[index]);
			RaiseGroupsChanging(args);
			if (args.Canceled) return;
			expressions.RemoveAt(index);
			_master.Rebind();
		}

		/// <summary>The panel above the table listing the master table's groupings, each with a button that
		/// ungroups it (a postback to the grid, "Ungroup:" and its place), with the panel's styles.</summary>
		private void RenderGroupPanel(HtmlTextWriter writer)
		{
			RenderStyled(writer, GroupPanel.PanelStyle, "GroupPanel_" + Skin);
			writer.RenderBeginTag(HtmlTextWriterTag.Div);
			GridGroupByExpressionCollection expressions = _master.GroupByExpressions;
			for (int i = 0; i < expressions.Count; i++)
			{
				var names = new List<string>();
				foreach (GridGroupByField field in expressions[i].GroupByFields) names.Add(field.FieldName);
				RenderStyled(writer, GroupPanel.PanelItemsStyle, "GroupPanelItems_" + Skin);
				writer.RenderBeginTag(HtmlTextWriterTag.Span);
				writer.WriteEncodedText(string.Join(", ", names.ToArray()) + " ");
				writer.AddAttribute(HtmlTextWriterAttribute.Href, Page.ClientScript.GetPostBackClientHyperlink(this, "Ungroup:" + i, true));
				writer.RenderBeginTag(HtmlTextWriterTag.A);
				writer.Write("Ungroup");
				writer.RenderEndTag();
				writer.RenderEndTag();
			}
			writer.RenderEndTag();
		}

		private static void RenderStyled(HtmlTextWriter writer, Style style, string defaultClass)
		{
			if (string.IsNullOrEmpty(style.CssClass)) writer.AddAttribute(HtmlTextWriterAttribute.Class, defaultClass);
			style.AddAttributesToRender(writer);
		}
	}
}
