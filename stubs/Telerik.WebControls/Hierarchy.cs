// Part of the stand-in for the grid control library (namespace Telerik.WebControls): hierarchy. The
// detail tables of a table view (declared in markup or built in code) are templates; under each
// expanded data item a copy of each is bound to the rows that the parent relation, or the page's
// DetailTableDataBind handler, gives that item. A self-referencing view nests its own rows by key.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public enum GridChildLoadMode { ServerOnDemand, Client }

	/// <summary>A pair of key fields joining a detail table's rows to its parent item.</summary>
	public class GridRelationFields
	{
		public string MasterKeyField { get; set; }
		public string DetailKeyField { get; set; }
	}

	public class GridRelationFieldsCollection : Collection<GridRelationFields> { }

	/// <summary>The key and parent-key fields of a self-referencing table.</summary>
	[TypeConverter(typeof(ExpandableObjectConverter))]
	public class GridSelfHierarchySettings
	{
		public string KeyName { get; set; }
		public string ParentKeyName { get; set; }
	}

	public partial class GridTableView
	{
		private readonly GridRelationFieldsCollection _relation = new GridRelationFieldsCollection();
		private readonly GridSelfHierarchySettings _selfHierarchy = new GridSelfHierarchySettings();
		private GridExpandColumn _expandColumn;
		private DataTable _fullData;
		internal GridTableView Template;
		internal readonly List<KeyValuePair<bool, int[]>> PendingPaths = new List<KeyValuePair<bool, int[]>>();

		[PersistenceMode(PersistenceMode.InnerProperty)]
		public GridRelationFieldsCollection ParentTableRelation { get { return Template != null ? Template.ParentTableRelation : _relation; } }

		[PersistenceMode(PersistenceMode.InnerProperty)]
		public GridSelfHierarchySettings SelfHierarchySettings { get { return Template != null ? Template.SelfHierarchySettings : _selfHierarchy; } }

		public GridChildLoadMode HierarchyLoadMode { get { return Setting("HierarchyLoadMode", GridChildLoadMode.ServerOnDemand); } set { ViewState["HierarchyLoadMode"] = value; } }
		public bool HierarchyDefaultExpanded { get { return Setting("HierarchyDefaultExpanded", false); } set { ViewState["HierarchyDefaultExpanded"] = value; } }

		/// <summary>In a self-referencing view, the indexes of the items that have rows under them.</summary>
		private int[] ItemsWithChildren { get { return (int[])ViewState["ItemsWithChildren"] ?? new int[0]; } set { ViewState["ItemsWithChildren"] = value; } }

		/// <summary>Whether the item has detail tables or, in a self-referencing view, rows under it.</summary>
		internal bool HasDetails(GridItem item)
		{
			return DetailTables.Count > 0 || (IsSelfReferencing && Array.IndexOf(ItemsWithChildren, item.ItemIndex) >= 0);
		}

		/// <summary>Notes which of the rows shown have rows under them in the whole self-referencing table.</summary>
		private void FindItemsWithChildren(DataTable data, List<DataRowView> rows)
		{
			if (!IsSelfReferencing) return;
			var found = new List<int>();
			for (int i = 0; i < rows.Count; i++)
				if (data.Select(ChildRowsFilter(rows[i][SelfHierarchySettings.KeyName])).Length > 0) found.Add(i);
			ItemsWithChildren = found.ToArray();
		}

		private GridItemStyles Styles { get { return Template != null ? Template.Styles : _styles; } }

		private GridExpandColumn ExpandColumn
		{
			get
			{
				if (_expandColumn == null) _expandColumn = new GridExpandColumn { OwnerTableView = this };
				return _expandColumn;
			}
		}

		private bool IsSelfReferencing { get { return !string.IsNullOrEmpty(SelfHierarchySettings.ParentKeyName); } }

		/// <summary>Whether a row belongs under this view's parent item, by the parent relation.</summary>
		private bool MatchesParent(DataRowView row)
		{
			if (ParentItem == null || ParentItem.DataItem == null) return true;
			foreach (GridRelationFields fields in ParentTableRelation)
			{
				object parentValue = DataBinder.Eval(ParentItem.DataItem, fields.MasterKeyField);
				if (!string.Equals(Convert.ToString(parentValue), Convert.ToString(row[fields.DetailKeyField]))) return false;
			}
			return true;
		}

		/// <summary>The source of a detail table as the page set it, then as its DetailTableDataBind handler sets it.</summary>
		private void PrepareDetailSource()
		{
			DataSource = Template.DataSource ?? OwnerGrid.MasterTableView.DataSource;
			OwnerGrid.RaiseDetailTableDataBind(new GridDetailTableDataBindEventArgs(this));
		}

		/// <summary>Marks the items on the paths of SelectedIndexes.Add: expanded on the way, selected at the end.</summary>
		private void ApplyPendingPaths()
		{
			foreach (KeyValuePair<bool, int[]> path in PendingPaths)
			{
				int[] indexes = path.Value;
				if (indexes.Length == 1) SetIndex(path.Key ? SelectedIndexSet : EditIndexSet, indexes[0], true);
				else SetIndex(ExpandToggledIndexSet, indexes[0], !HierarchyDefaultExpanded);
			}
		}

		/// <summary>Adds the row that holds an item's detail tables under it: shown with them where the item is
		/// expanded, hidden with them in client load mode, and left out of the output otherwise.</summary>
		private void CreateNestedViews(GridDataItem item, bool dataBind)
		{
			if (!HasDetails(item)) return;
			var nested = new GridNestedViewItem(this, item.ItemIndex);
			nested.AddCell(null, new TableCell { ColumnSpan = RenderColumns.FindAll(c => c.Visible).Count });
			AddRow(nested);
			if (item.Expanded || ClientLoaded) CreateDetailViews(nested, item, dataBind);
			ShowNestedViews(nested, item.Expanded);
		}

		private bool ClientLoaded { get { return HierarchyLoadMode == GridChildLoadMode.Client && DetailTables.Count > 0; } }

		private void ShowNestedViews(GridNestedViewItem nested, bool expanded)
		{
			nested.Visible = true;
			nested.Style.Remove("display");
			if (!expanded) Hide(nested, ClientLoaded);
		}

		/// <summary>Expands or collapses one item; the detail tables under the other items keep their state.</summary>
		internal void ToggleExpanded(GridDataItem item)
		{
			item.Expanded = !item.Expanded;
			int index = _table.Rows.GetRowIndex(item) + 1;
			var nested = index < _table.Rows.Count ? _table.Rows[index] as GridNestedViewItem : null;
			if (nested == null) return;
			TableCell cell = nested.Cells[0];
			if (!item.Expanded && !ClientLoaded) cell.Controls.Clear();
			if (item.Expanded && !cell.HasControls())
			{
				OwnerGrid.RaiseNeedDataSource(true);
				CreateDetailViews(nested, item, true);
			}
			ShowNestedViews(nested, item.Expanded);
		}

		/// <summary>A copy of each detail table (and, when self-referencing, of this view) under the item.</summary>
		private void CreateDetailViews(GridNestedViewItem nested, GridDataItem item, bool dataBind)
		{
			var templates = new List<GridTableView>(DetailTables);
			if (IsSelfReferencing) templates.Add(Template ?? this);
			for (int t = 0; t < templates.Count; t++)
			{
				var view = new GridTableView { Template = templates[t], ID = "Detail" + t };
				view.OwnerGrid = OwnerGrid;
				view.ParentTableView = this;
				view.ParentItem = item;
				nested.Cells[0].Controls.Add(view);
				foreach (KeyValuePair<bool, int[]> path in PendingPaths)
					if (path.Value.Length > 2 && path.Value[0] == item.ItemIndex && path.Value[1] == t)
					{
						var rest = new int[path.Value.Length - 2];
						Array.Copy(path.Value, 2, rest, 0, rest.Length);
						view.PendingPaths.Add(new KeyValuePair<bool, int[]>(path.Key, rest));
					}
				if (!dataBind) continue;
				if (IsSelfReferencing && t == templates.Count - 1)
				{
					view.DataSource = _fullData ?? OwnerGrid.MasterTableView.DataSource;
					view.FilterExpression = ChildRowsFilter(DataBinder.Eval(item.DataItem, SelfHierarchySettings.KeyName));
				}
				else view.PrepareDetailSource();
				view.DataBind();
			}
		}

		/// <summary>The filter of a self-referencing table's rows under the row with that key.</summary>
		private string ChildRowsFilter(object key) { return SelfHierarchySettings.ParentKeyName + " = " + Literal(key); }

		private static string Literal(object value)
		{
			if (value is string) return "'" + ((string)value).Replace("'", "''") + "'";
			return Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture);
		}

		/// <summary>The data items of this view and of the detail tables under them.</summary>
		internal List<GridItem> AllDataItems()
		{
			var list = new List<GridItem>();
			foreach (TableRow row in _table.Rows)
			{
				if (row is GridDataItem) list.Add((GridItem)row);
				else if (row is GridNestedViewItem)
					foreach (Control view in row.Cells[0].Controls)
						if (view is GridTableView) list.AddRange(((GridTableView)view).AllDataItems());
			}
			return list;
		}
	}
}
