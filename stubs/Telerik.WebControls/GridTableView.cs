// Stand-in for the grid control library's table view (namespace Telerik.WebControls): the master table
// and each detail table. Controls[0] is a Table whose rows are the items; settings not set on the view
// fall back on the grid's. The rows shown are kept in view state so that a postback recreates them.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public class GridTableViewCollection : Collection<GridTableView>
	{
		private readonly GridTableView _owner;
		internal GridTableViewCollection(GridTableView owner) { _owner = owner; }
		protected override void InsertItem(int index, GridTableView item)
		{
			item.ParentTableView = _owner;
			base.InsertItem(index, item);
		}
	}

	/// <summary>The key field values of each data item, by item index.</summary>
	public class GridDataKeyArray : ReadOnlyCollectionBase
	{
		internal void Add(Hashtable keys) { InnerList.Add(keys); }
		internal void Clear() { InnerList.Clear(); }
		public Hashtable this[int index] { get { return (Hashtable)InnerList[index]; } }
	}

	[ParseChildren(true), PersistChildren(false)]
	public partial class GridTableView : WebControl, INamingContainer
	{
		private RadGrid _ownerGrid;
		private readonly Table _table = new Table();
		private readonly GridColumnCollection _columns;
		private readonly GridTableViewCollection _detailTables;
		private readonly GridSortExpressionCollection _sortExpressions = new GridSortExpressionCollection();
		private readonly GridGroupByExpressionCollection _groupByExpressions = new GridGroupByExpressionCollection();
		private readonly List<GridColumn> _autoColumns = new List<GridColumn>();
		private readonly List<GridDataItem> _dataItems = new List<GridDataItem>();
		private readonly GridDataKeyArray _dataKeyValues = new GridDataKeyArray();
		private readonly GridItemStyles _styles = new GridItemStyles();
		internal readonly List<int> EditIndexSet = new List<int>();
		internal readonly List<int> SelectedIndexSet = new List<int>();
		internal readonly List<int> ExpandToggledIndexSet = new List<int>();
		private object _persisted;
		private GridPagingManager _pagingManager;

		public GridTableView()
		{
			_columns = new GridColumnCollection(this);
			_detailTables = new GridTableViewCollection(this);
			_table.ID = "Table";
			Controls.Add(_table);
		}

		/// <summary>Adds an item under an ID from its place, so that the items a postback recreates, or a rebind makes again, keep their names.</summary>
		private void AddRow(GridItem item)
		{
			item.ID = "ctl" + (_table.Rows.Count + 1).ToString("00");
			_table.Rows.Add(item);
		}

		public GridTableView(RadGrid ownerGrid) : this() { _ownerGrid = ownerGrid; }

		public RadGrid OwnerGrid { get { return _ownerGrid ?? (ParentTableView != null ? ParentTableView.OwnerGrid : null); } internal set { _ownerGrid = value; } }
		public GridTableView ParentTableView { get; internal set; }
		public GridDataItem ParentItem { get; internal set; }
		private bool IsMaster { get { return OwnerGrid != null && OwnerGrid.MasterTableView == this; } }

		private object State(string key) { return ViewState[key] ?? (Template != null ? Template.State(key) : null); }

		/// <summary>The view's setting, else its template's, else the grid's.</summary>
		private T Setting<T>(string key, T defaultValue)
		{
			return GridStateObject.Value(State(key), OwnerGrid != null ? OwnerGrid.GetSetting(key, defaultValue) : defaultValue);
		}

		public int PageSize { get { return Setting("PageSize", 10); } set { ViewState["PageSize"] = value; } }
		public bool AllowPaging { get { return Setting("AllowPaging", false); } set { ViewState["AllowPaging"] = value; } }
		public bool AllowSorting { get { return Setting("AllowSorting", false); } set { ViewState["AllowSorting"] = value; } }
		public bool AllowCustomPaging { get { return Setting("AllowCustomPaging", false); } set { ViewState["AllowCustomPaging"] = value; } }
		public bool AllowCustomSorting { get { return Setting("AllowCustomSorting", false); } set { ViewState["AllowCustomSorting"] = value; } }
		public bool AllowMultiColumnSorting { get { return Setting("AllowMultiColumnSorting", false); } set { ViewState["AllowMultiColumnSorting"] = value; } }
		public bool AllowFilteringByColumn { get { return Setting("AllowFilteringByColumn", false); } set { ViewState["AllowFilteringByColumn"] = value; } }
		public bool AutoGenerateColumns { get { return Setting("AutoGenerateColumns", true); } set { ViewState["AutoGenerateColumns"] = value; } }
		public bool ShowHeader { get { return Setting("ShowHeader", true); } set { ViewState["ShowHeader"] = value; } }
		public bool ShowFooter { get { return Setting("ShowFooter", false); } set { ViewState["ShowFooter"] = value; } }
		public bool GroupsDefaultExpanded { get { return Setting("GroupsDefaultExpanded", true); } set { ViewState["GroupsDefaultExpanded"] = value; } }
		public int CurrentPageIndex { get { return Setting("CurrentPageIndex", 0); } set { ViewState["CurrentPageIndex"] = value; } }
		public int VirtualItemCount { get { return Setting("VirtualItemCount", 0); } set { ViewState["VirtualItemCount"] = value; } }
		public string DataMember { get { return Setting("DataMember", ""); } set { ViewState["DataMember"] = value; } }
		public string FilterExpression { get { return Setting("FilterExpression", ""); } set { ViewState["FilterExpression"] = value; } }
		public bool IsItemInserted { get { return Setting("IsItemInserted", false); } set { ViewState["IsItemInserted"] = value; } }
		public GridDataSourcePersistenceMode DataSourcePersistenceMode { get { return Setting("DataSourcePersistenceMode", GridDataSourcePersistenceMode.ViewState); } set { ViewState["DataSourcePersistenceMode"] = value; } }
		[TypeConverter(typeof(StringArrayConverter))]
		public string[] DataKeyNames { get { return Setting("DataKeyNames", new string[0]); } set { ViewState["DataKeyNames"] = value; } }

		[Browsable(false)] public object DataSource { get; set; }

		[PersistenceMode(PersistenceMode.InnerProperty)] public GridColumnCollection Columns { get { return Template != null ? Template.Columns : _columns; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridTableViewCollection DetailTables { get { return Template != null ? Template.DetailTables : _detailTables; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridSortExpressionCollection SortExpressions { get { return Template != null ? Template.SortExpressions : _sortExpressions; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridGroupByExpressionCollection GroupByExpressions { get { return Template != null ? Template.GroupByExpressions : _groupByExpressions; } }
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridPagerItem))] public ITemplate PagerTemplate { get { return Template != null ? Template.PagerTemplate : _pagerTemplate; } set { _pagerTemplate = value; } }
		private ITemplate _pagerTemplate;

		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle ItemStyle { get { return Styles.Item; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle AlternatingItemStyle { get { return Styles.AlternatingItem; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle HeaderStyle { get { return Styles.Header; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle GroupHeaderItemStyle { get { return Styles.GroupHeader; } }
		[PersistenceMode(PersistenceMode.InnerProperty)]
		public GridPagerStyle PagerStyle
		{
			get
			{
				if (Template != null) return Template.PagerStyle;
				if (OwnerGrid != null) _styles.Pager.Fallback = OwnerGrid.PagerStyle;
				return _styles.Pager;
			}
		}

		public GridDataItemCollection Items
		{
			get
			{
				if (IsMaster) OwnerGrid.EnsureBound();
				return new GridDataItemCollection(_dataItems);
			}
		}
		public GridColumn[] AutoGeneratedColumns { get { return _autoColumns.ToArray(); } }
		public GridDataKeyArray DataKeyValues { get { return _dataKeyValues; } }
		internal GridPagingManager PagingManager { get { return _pagingManager; } }

		/// <summary>The declared columns, then the generated ones.</summary>
		internal List<GridColumn> RenderColumns
		{
			get
			{
				var list = new List<GridColumn>(Columns);
				if ((DetailTables.Count > 0 || IsSelfReferencing) && !list.Exists(c => c is GridExpandColumn)) list.Insert(0, ExpandColumn);
				list.AddRange(_autoColumns);
				return list;
			}
		}

		public GridColumn GetColumn(string uniqueName)
		{
			foreach (GridColumn column in RenderColumns) if (column.UniqueName == uniqueName) return column;
			throw new GridException("No column with UniqueName '" + uniqueName + "'");
		}

		public GridItem[] GetItems(GridItemType itemType)
		{
			var list = new List<GridItem>();
			foreach (TableRow row in _table.Rows)
			{
				var item = row as GridItem;
				if (item != null && item.ItemType == itemType) list.Add(item);
			}
			return list.ToArray();
		}

		public GridEditFormInsertItem GetInsertItem()
		{
			foreach (TableRow row in _table.Rows) if (row is GridEditFormInsertItem) return (GridEditFormInsertItem)row;
			return null;
		}

		/// <summary>Puts the editors' values of an edited item into newValues, by field name.</summary>
		public void ExtractValuesFromItem(IDictionary newValues, GridEditableItem editedItem)
		{
			foreach (GridColumn column in RenderColumns) column.FillValues(newValues, editedItem);
		}

		/// <summary>Marks the level for binding at the next chance (the grid binds it before it renders).</summary>
		public void SetLevelRequiresBinding()
		{
			if (OwnerGrid != null) OwnerGrid.RequiresBinding = true;
		}

		internal void SetIndex(List<int> set, int index, bool on)
		{
			if (on && !set.Contains(index)) set.Add(index);
			if (!on) set.Remove(index);
		}

		/// <summary>Asks the page for data (NeedDataSource), then binds.</summary>
		public void Rebind()
		{
			if (OwnerGrid != null) OwnerGrid.RaiseNeedDataSource(!IsMaster);
			if (ParentItem != null) PrepareDetailSource();
			DataBind();
		}

		public override void DataBind()
		{
			if (OwnerGrid != null) OwnerGrid.Bound = true;
			DataTable data = GridData.ToTable(DataSource, DataMember);
			var view = new DataView(data);
			if (!string.IsNullOrEmpty(FilterExpression)) view.RowFilter = FilterExpression;
			string sort = GroupSortString(AllowCustomSorting ? null : SortExpressions.GetSortString());
			if (!string.IsNullOrEmpty(sort)) view.Sort = sort;
			var rows = new List<DataRowView>();
			foreach (DataRowView row in view) if (MatchesParent(row)) rows.Add(row);
			rows.RemoveAll(row => !MatchesColumnFilters(row));
			_fullData = data;
			int total = AllowCustomPaging ? VirtualItemCount : rows.Count;
			if (AllowPaging)
			{
				var manager = new GridPagingManager(CurrentPageIndex, PageSize, total);
				CurrentPageIndex = manager.CurrentPageIndex;
				// with custom paging the source holds the page itself: its first PageSize rows are shown
				int first = AllowCustomPaging ? 0 : manager.FirstIndexInPage;
				rows = rows.GetRange(Math.Min(first, rows.Count), Math.Max(0, Math.Min(PageSize, rows.Count - first)));
			}
			ApplyPendingPaths();
			FindItemsWithChildren(data, rows);
			_persisted = DataSourcePersistenceMode == GridDataSourcePersistenceMode.ViewState ? GridData.Save(data, rows, total) : null;
			// without persistence each postback binds the items again, so they keep nothing either
			_table.EnableViewState = _persisted != null;
			BuildItems(data, rows, total, true);
			PendingPaths.Clear();
		}

		private void BuildItems(DataTable data, List<DataRowView> rows, int total, bool dataBind)
		{
			_builtLayout = Layout;
			_table.Rows.Clear();
			_dataItems.Clear();
			_dataKeyValues.Clear();
			_autoColumns.Clear();
			if (AutoGenerateColumns)
			{
				foreach (DataColumn dataColumn in data.Columns)
				{
					var column = new GridBoundColumn { DataField = dataColumn.ColumnName, OwnerTableView = this };
					_autoColumns.Add(column);
					if (OwnerGrid != null) OwnerGrid.RaiseColumnCreated(new GridColumnCreatedEventArgs(column, this));
				}
			}
			_pagingManager = AllowPaging ? new GridPagingManager(CurrentPageIndex, PageSize, total) : null;
			GridPagerPosition position = PagerStyle.Position;
			if (_pagingManager != null && position != GridPagerPosition.Bottom) CreatePager(dataBind);
			CreateCommandItem(GridCommandItemDisplay.Top, dataBind);
			if (ShowHeader) CreateItem(new GridHeaderItem(this), null, dataBind);
			if (AllowFilteringByColumn) CreateItem(new GridFilteringItem(this), null, dataBind);
			InitializeGrouping(data);
			CreateInsertItem(data, dataBind);
			for (int i = 0; i < rows.Count; i++)
			{
				bool shown = CreateGroupHeaders(rows, i, dataBind);
				var keys = new Hashtable();
				foreach (string key in DataKeyNames) keys[key] = rows[i][key];
				_dataKeyValues.Add(keys);
				var item = new GridDataItem(this, i, i % 2 == 0 ? GridItemType.Item : GridItemType.AlternatingItem);
				_dataItems.Add(item);
				CreateItem(item, rows[i], dataBind);
				if (!shown) HideInCollapsedGroup(item);
				CreateEditFormItem(item, rows[i], dataBind);
			}
			if (ShowFooter) CreateItem(new GridFooterItem(this), null, dataBind);
			CreateCommandItem(GridCommandItemDisplay.Bottom, dataBind);
			if (_pagingManager != null && position != GridPagerPosition.Top) CreatePager(dataBind);
		}

		private void CreateItem(GridItem item, object dataItem, bool dataBind)
		{
			var cells = new List<KeyValuePair<GridColumn, TableCell>>();
			foreach (GridColumn column in RenderColumns)
			{
				TableCell cell = item is GridHeaderItem ? new TableHeaderCell() : new TableCell();
				column.InitializeCell(cell, item);
				if (!column.Visible) cell.Visible = false;
				item.AddCell(column, cell);
				cells.Add(new KeyValuePair<GridColumn, TableCell>(column, cell));
			}
			item.Arrange(VisibleColumnCount);
			item.DataItem = dataItem;
			AddRow(item);
			OwnerGrid.RaiseItemCreated(new GridItemEventArgs(item));
			foreach (KeyValuePair<GridColumn, TableCell> pair in cells) pair.Key.FillCell(pair.Value, item);
			if (dataBind)
			{
				item.DataBind();
				OwnerGrid.RaiseItemDataBound(new GridItemEventArgs(item));
			}
			if (item is GridDataItem) CreateNestedViews((GridDataItem)item, dataBind);
		}

		private int VisibleColumnCount
		{
			get
			{
				int count = 0;
				foreach (GridColumn column in RenderColumns) if (column.Visible) count++;
				return Math.Max(1, count);
			}
		}

		private void CreatePager(bool dataBind)
		{
			var item = new GridPagerItem(this);
			var cell = new TableCell { ColumnSpan = VisibleColumnCount };
			item.AddCell(null, cell);
			item.PagerContentCell = cell;
			AddRow(item);
			var init = new GridItemEventArgs(item, new GridInitializePagerItem(_pagingManager));
			OwnerGrid.RaiseItemEvent(init);
			if (!init.Canceled)
			{
				if (PagerTemplate != null) PagerTemplate.InstantiateIn(cell);
				else GridPager.Fill(cell, this, _pagingManager);
			}
			OwnerGrid.RaiseItemCreated(new GridItemEventArgs(item));
			if (dataBind)
			{
				item.DataBind();
				OwnerGrid.RaiseItemDataBound(new GridItemEventArgs(item));
			}
		}

		protected override void TrackViewState()
		{
			base.TrackViewState();
			((IStateManager)_styles).TrackViewState();
			foreach (GridTableView template in _detailTables) template.TrackViewState();
		}

		/// <summary>Also keeps what the page set on the detail table templates (their styles, settings).</summary>
		protected override object SaveViewState()
		{
			var templates = new object[_detailTables.Count];
			for (int i = 0; i < templates.Length; i++) templates[i] = _detailTables[i].SaveViewState();
			return new object[] { base.SaveViewState(), ((IStateManager)_styles).SaveViewState(), _sortExpressions.Save(), _groupByExpressions.Save(),
				EditIndexSet.ToArray(), SelectedIndexSet.ToArray(), ExpandToggledIndexSet.ToArray(), _persisted, templates };
		}

		protected override void LoadViewState(object savedState)
		{
			var state = savedState as object[];
			if (state == null) { base.LoadViewState(savedState); return; }
			base.LoadViewState(state[0]);
			((IStateManager)_styles).LoadViewState(state[1]);
			_sortExpressions.Load(state[2]);
			_groupByExpressions.Load(state[3]);
			EditIndexSet.Clear(); EditIndexSet.AddRange((int[])state[4]);
			SelectedIndexSet.Clear(); SelectedIndexSet.AddRange((int[])state[5]);
			ExpandToggledIndexSet.Clear(); ExpandToggledIndexSet.AddRange((int[])state[6]);
			_persisted = state[7];
			var templates = (object[])state[8];
			for (int i = 0; i < templates.Length && i < _detailTables.Count; i++) _detailTables[i].LoadViewState(templates[i]);
			if (_persisted != null && OwnerGrid != null)
			{
				int total;
				DataTable data = GridData.Load(_persisted, out total);
				var rows = new List<DataRowView>();
				foreach (DataRowView row in data.DefaultView) rows.Add(row);
				OwnerGrid.Recreated = true;
				BuildItems(data, rows, total, false);
			}
		}

		/// <summary>Gives each item the styles of its kind: the view's own, then the grid's.</summary>
		private void ApplyStyles()
		{
			RadGrid grid = OwnerGrid;
			string skin = grid.Skin;
			foreach (TableRow row in _table.Rows)
			{
				var item = row as GridItem;
				if (item == null || item is GridNestedViewItem) continue;
				switch (item.ItemType)
				{
					case GridItemType.Header: Merge(item, "GridHeader_" + skin, HeaderStyle, grid.HeaderStyle); break;
					case GridItemType.Footer: Merge(item, "GridFooter_" + skin); break;
					case GridItemType.Pager: Merge(item, "GridPager_" + skin, PagerStyle, grid.PagerStyle); break;
					case GridItemType.FilteringItem: break;
					case GridItemType.Item:
					case GridItemType.AlternatingItem:
						if (item.Selected) Merge(item, "SelectedRow_" + skin);
						if (item.Edit) Merge(item, "EditRow_" + skin);
						if (item.ItemType == GridItemType.AlternatingItem) Merge(item, null, AlternatingItemStyle, grid.AlternatingItemStyle);
						Merge(item, item.ItemType == GridItemType.AlternatingItem ? "GridAltRow_" + skin : "GridRow_" + skin, ItemStyle, grid.ItemStyle);
						break;
					case GridItemType.EditFormItem: Merge(item, "GridEditForm_" + skin); break;
					case GridItemType.CommandItem: item.CssClass = "GridCommandRow_" + skin; break;
					default: Merge(item, "GroupHeader_" + skin, GroupHeaderItemStyle, grid.GroupHeaderItemStyle); break;
				}
				foreach (GridColumn column in RenderColumns)
				{
					TableCell cell;
					try { cell = item[column.UniqueName]; } catch (ArgumentException) { continue; }
					cell.Visible = column.Visible;
					if (item is GridHeaderItem) cell.MergeStyle(column.HeaderStyle);
					else if (item is GridFooterItem) cell.MergeStyle(column.FooterStyle);
					else if (item is GridDataItem) cell.MergeStyle(column.ItemStyle);
				}
			}
		}

		/// <summary>Merges the styles (the view's, then the grid's) into the item; the class is the default where none was set.</summary>
		private static void Merge(GridItem item, string defaultClass, params Style[] styles)
		{
			foreach (Style style in styles) item.MergeStyle(style);
			if (string.IsNullOrEmpty(item.CssClass) && defaultClass != null) item.CssClass = defaultClass;
		}

		protected override void Render(HtmlTextWriter writer)
		{
			if (OwnerGrid == null) return;
			ApplyStyles();
			_table.CssClass = ((ParentItem == null ? "MasterTable_" : "DetailTable_") + OwnerGrid.Skin + " " + CssClass).Trim();
			_table.Width = Width.IsEmpty ? Unit.Percentage(100) : Width;
			_table.RenderControl(writer);
		}

		/// <summary>Writes the table as the whole response, as Excel or Word reads it.</summary>
		public void ExportToExcel(string fileName) { ExportToExcel(fileName, false, false); }
		public void ExportToExcel(string fileName, bool ignorePaging, bool openInNewWindow) { OwnerGrid.Export(fileName, ".xls", "application/vnd.ms-excel", ignorePaging, openInNewWindow); }
		public void ExportToWord(string fileName) { ExportToWord(fileName, false, false); }
		public void ExportToWord(string fileName, bool ignorePaging, bool openInNewWindow) { OwnerGrid.Export(fileName, ".doc", "application/msword", ignorePaging, openInNewWindow); }

		internal void RenderTable(HtmlTextWriter writer)
		{
			ApplyStyles();
			_table.RenderControl(writer);
		}
	}

	public class GridException : Exception
	{
		public GridException(string message) : base(message) { }
	}
}
