// Stand-in for the grid control library's sort and group-by expressions (namespace Telerik.WebControls),
// written from the example pages that build, parse and read them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Text.RegularExpressions;

namespace Telerik.WebControls
{
	public class GridSortExpression
	{
		public GridSortExpression() { SortOrder = GridSortOrder.Ascending; }
		public string FieldName { get; set; }
		public GridSortOrder SortOrder { get; set; }

		/// <summary>Sets the order from its name or from ASC / DESC.</summary>
		public void SetSortOrder(string sortOrder)
		{
			string text = (sortOrder ?? "").Trim().ToUpperInvariant();
			if (text == "ASC") SortOrder = GridSortOrder.Ascending;
			else if (text == "DESC") SortOrder = GridSortOrder.Descending;
			else SortOrder = (GridSortOrder)Enum.Parse(typeof(GridSortOrder), sortOrder, true);
		}

		public override string ToString()
		{
			return SortOrder == GridSortOrder.Descending ? FieldName + " DESC" : FieldName + " ASC";
		}
	}

	public class GridSortExpressionCollection : Collection<GridSortExpression>
	{
		public GridSortExpressionCollection() { AllowNaturalSort = true; }

		public bool AllowNaturalSort { get; set; }

		public void AddSortExpression(GridSortExpression expression) { Add(expression); }

		public GridSortExpression this[string fieldName]
		{
			get
			{
				foreach (GridSortExpression expression in this) if (string.Equals(expression.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return expression;
				return null;
			}
		}

		public bool ContainsExpression(string fieldName) { return this[fieldName] != null; }

		/// <summary>The expressions in sort order, as a SQL ORDER BY list; null when none sorts.</summary>
		public string GetSortString()
		{
			var parts = new List<string>();
			foreach (GridSortExpression expression in this) if (expression.SortOrder != GridSortOrder.None) parts.Add(expression.ToString());
			return parts.Count == 0 ? null : string.Join(", ", parts.ToArray());
		}

		/// <summary>The order a column takes on its next sort: ascending, descending, then none where natural sort is on.</summary>
		internal GridSortOrder NextOrder(GridSortOrder order)
		{
			if (order == GridSortOrder.None) return GridSortOrder.Ascending;
			if (order == GridSortOrder.Ascending) return GridSortOrder.Descending;
			return AllowNaturalSort ? GridSortOrder.None : GridSortOrder.Ascending;
		}

		internal object Save()
		{
			var fields = new ArrayList();
			foreach (GridSortExpression expression in this) fields.Add(new object[] { expression.FieldName, (int)expression.SortOrder });
			return new object[] { AllowNaturalSort, fields };
		}

		internal void Load(object state)
		{
			var saved = (object[])state;
			AllowNaturalSort = (bool)saved[0];
			Clear();
			foreach (object[] field in (ArrayList)saved[1]) Add(new GridSortExpression { FieldName = (string)field[0], SortOrder = (GridSortOrder)(int)field[1] });
		}
	}

	public class GridGroupByField
	{
		public string FieldName { get; set; }
		public string FieldAlias { get; set; }
		public string HeaderText { get; set; }
		public string FormatString { get; set; }
		public GridAggregateFunction Aggregate { get; set; }
		public GridSortOrder SortOrder { get; set; }

		/// <summary>The name the field's value goes by in a group header.</summary>
		internal string Alias
		{
			get
			{
				if (!string.IsNullOrEmpty(FieldAlias)) return FieldAlias;
				return Aggregate == GridAggregateFunction.None ? FieldName : Aggregate + "Of" + FieldName;
			}
		}

		internal object Save() { return new object[] { FieldName, FieldAlias, HeaderText, FormatString, (int)Aggregate, (int)SortOrder }; }

		internal static GridGroupByField Load(object state)
		{
			var s = (object[])state;
			return new GridGroupByField { FieldName = (string)s[0], FieldAlias = (string)s[1], HeaderText = (string)s[2], FormatString = (string)s[3], Aggregate = (GridAggregateFunction)(int)s[4], SortOrder = (GridSortOrder)(int)s[5] };
		}
	}

	public class GridGroupByFieldList : Collection<GridGroupByField>
	{
		public GridGroupByField FindByName(string name)
		{
			foreach (GridGroupByField field in this) if (string.Equals(field.FieldName, name, StringComparison.OrdinalIgnoreCase)) return field;
			return null;
		}
	}

	public class GridGroupByExpression
	{
		private static readonly Regex GroupBy = new Regex(@"\s+group\s+by\s+", RegexOptions.IgnoreCase);
		private static readonly Regex SelectField = new Regex(@"^(?:(?<agg>\w+)\s*\(\s*(?<field>[\w.]+)\s*\)|(?<field>[\w.]+))(?:\s+(?:as\s+)?(?<alias>\w+))?$", RegexOptions.IgnoreCase);
		private static readonly Regex GroupField = new Regex(@"^(?<field>[\w.]+)(?:\s+(?<order>asc|desc))?$", RegexOptions.IgnoreCase);

		private readonly GridGroupByFieldList _selectFields = new GridGroupByFieldList();
		private readonly GridGroupByFieldList _groupByFields = new GridGroupByFieldList();

		public GridGroupByExpression() { }

		/// <summary>Reads "select fields Group By group fields", e.g. "Country, Sum(Freight) Total Group By Country".</summary>
		public GridGroupByExpression(string expression)
		{
			string[] parts = GroupBy.Split((expression ?? "").Trim());
			if (parts.Length != 2 || parts[0].Trim().Length == 0 || parts[1].Trim().Length == 0)
				throw new ArgumentException("The expression must read 'select fields Group By group fields': '" + expression + "'");
			foreach (string text in parts[0].Split(','))
			{
				Match m = SelectField.Match(text.Trim());
				if (!m.Success) throw new ArgumentException("Cannot read the select field '" + text.Trim() + "'");
				var field = new GridGroupByField { FieldName = m.Groups["field"].Value, FieldAlias = m.Groups["alias"].Success ? m.Groups["alias"].Value : null };
				if (m.Groups["agg"].Success)
				{
					GridAggregateFunction aggregate;
					if (!Enum.TryParse(m.Groups["agg"].Value, true, out aggregate) || aggregate == GridAggregateFunction.None)
						throw new ArgumentException("Unknown aggregate '" + m.Groups["agg"].Value + "'");
					field.Aggregate = aggregate;
				}
				_selectFields.Add(field);
			}
			foreach (string text in parts[1].Split(','))
			{
				Match m = GroupField.Match(text.Trim());
				if (!m.Success) throw new ArgumentException("Cannot read the group-by field '" + text.Trim() + "'");
				bool desc = m.Groups["order"].Success && m.Groups["order"].Value.ToLowerInvariant() == "desc";
				_groupByFields.Add(new GridGroupByField { FieldName = m.Groups["field"].Value, SortOrder = desc ? GridSortOrder.Descending : GridSortOrder.Ascending });
			}
		}

		public static GridGroupByExpression Parse(string expression) { return new GridGroupByExpression(expression); }

		public GridGroupByFieldList SelectFields { get { return _selectFields; } }
		public GridGroupByFieldList GroupByFields { get { return _groupByFields; } }

		internal object Save()
		{
			var select = new ArrayList();
			foreach (GridGroupByField f in _selectFields) select.Add(f.Save());
			var group = new ArrayList();
			foreach (GridGroupByField f in _groupByFields) group.Add(f.Save());
			return new object[] { select, group };
		}

		internal static GridGroupByExpression Load(object state)
		{
			var s = (object[])state;
			var expression = new GridGroupByExpression();
			foreach (object f in (ArrayList)s[0]) expression._selectFields.Add(GridGroupByField.Load(f));
			foreach (object f in (ArrayList)s[1]) expression._groupByFields.Add(GridGroupByField.Load(f));
			return expression;
		}
	}

	public partial class GridGroupByExpressionCollection : Collection<GridGroupByExpression>
	{
		internal object Save()
		{
			var list = new ArrayList();
			foreach (GridGroupByExpression expression in this) list.Add(expression.Save());
			return list;
		}

		internal void Load(object state)
		{
			Clear();
			foreach (object expression in (ArrayList)state) Add(GridGroupByExpression.Load(expression));
		}
	}
}
