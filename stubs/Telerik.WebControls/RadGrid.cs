// Stand-in for the grid control library's grid (namespace Telerik.WebControls), written from the example
// pages and their markup. It binds like the framework's DataGrid, asking NeedDataSource whenever it needs
// data; buttons in its items bubble up as commands; client-side scripting is not rebuilt: the client
// settings are written into the output as data.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Text;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	/// <summary>Hierarchical indexes (item, detail table, item, ...) of items in the grid.</summary>
	public class GridIndexCollection : ReadOnlyCollectionBase
	{
		private readonly RadGrid _grid;
		private readonly bool _selected;
		internal GridIndexCollection(RadGrid grid, bool selected, IEnumerable<GridItem> items)
		{
			_grid = grid;
			_selected = selected;
			foreach (GridItem item in items) InnerList.Add(item.ItemIndex.ToString());
		}

		public void Add(params int[] indexPath)
		{
			_grid.AddIndexPath(_selected, indexPath);
			InnerList.Add(string.Join("_", Array.ConvertAll(indexPath, i => i.ToString())));
		}
	}

	[ParseChildren(true), PersistChildren(false)]
	public partial class RadGrid : WebControl, INamingContainer, IPostBackEventHandler
	{
		private readonly GridTableView _master;
		private readonly GridClientSettings _clientSettings = new GridClientSettings();
		private readonly GridGroupPanel _groupPanel = new GridGroupPanel();
		private readonly GridItemStyles _styles = new GridItemStyles();
		private string _exportFileName, _exportContentType;
		private bool _exportIgnorePaging, _exportOpenInNewWindow;

		public RadGrid()
		{
			_master = new GridTableView(this) { ID = "ctl00" };
			Controls.Add(_master);
		}

		internal bool Bound;
		internal bool Recreated;
		internal bool RequiresBinding;

		internal T GetSetting<T>(string key, T defaultValue) { return GridStateObject.Value(ViewState[key], defaultValue); }

		[PersistenceMode(PersistenceMode.InnerProperty)] public GridTableView MasterTableView { get { return _master; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridClientSettings ClientSettings { get { return _clientSettings; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridGroupPanel GroupPanel { get { return _groupPanel; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle ItemStyle { get { return _styles.Item; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle AlternatingItemStyle { get { return _styles.AlternatingItem; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle HeaderStyle { get { return _styles.Header; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle GroupHeaderItemStyle { get { return _styles.GroupHeader; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public GridPagerStyle PagerStyle { get { return _styles.Pager; } }

		public string Skin { get { return GetSetting("Skin", "Default"); } set { ViewState["Skin"] = value; } }
		public int PageSize { get { return _master.PageSize; } set { ViewState["PageSize"] = value; } }
		public bool AllowPaging { get { return GetSetting("AllowPaging", false); } set { ViewState["AllowPaging"] = value; } }
		public bool AllowSorting { get { return GetSetting("AllowSorting", false); } set { ViewState["AllowSorting"] = value; } }
		public bool AllowCustomPaging { get { return GetSetting("AllowCustomPaging", false); } set { ViewState["AllowCustomPaging"] = value; } }
		public bool AllowMultiRowSelection { get { return GetSetting("AllowMultiRowSelection", false); } set { ViewState["AllowMultiRowSelection"] = value; } }
		public bool AllowFilteringByColumn { get { return GetSetting("AllowFilteringByColumn", false); } set { ViewState["AllowFilteringByColumn"] = value; } }
		public bool AutoGenerateColumns { get { return GetSetting("AutoGenerateColumns", true); } set { ViewState["AutoGenerateColumns"] = value; } }
		public bool ShowHeader { get { return GetSetting("ShowHeader", true); } set { ViewState["ShowHeader"] = value; } }
		public bool ShowFooter { get { return GetSetting("ShowFooter", false); } set { ViewState["ShowFooter"] = value; } }
		public bool GroupingEnabled { get { return GetSetting("GroupingEnabled", false); } set { ViewState["GroupingEnabled"] = value; } }
		public bool ShowGroupPanel { get { return GetSetting("ShowGroupPanel", false); } set { ViewState["ShowGroupPanel"] = value; } }
		public int LoadingTemplateTransparency { get { return GetSetting("LoadingTemplateTransparency", 0); } set { ViewState["LoadingTemplateTransparency"] = value; } }

		public int CurrentPageIndex { get { return _master.CurrentPageIndex; } set { _master.CurrentPageIndex = value; } }
		[Browsable(false)] public object DataSource { get { return _master.DataSource; } set { _master.DataSource = value; } }
		public string DataMember { get { return _master.DataMember; } set { _master.DataMember = value; } }
		public GridColumnCollection Columns { get { return _master.Columns; } }
		public GridDataItemCollection Items { get { return _master.Items; } }

		public GridItemCollection SelectedItems { get { return new GridItemCollection(FindItems(i => i.Selected)); } }
		public GridItemCollection EditItems { get { return new GridItemCollection(FindItems(i => i.Edit)); } }
		public GridIndexCollection SelectedIndexes { get { return new GridIndexCollection(this, true, FindItems(i => i.Selected)); } }
		public GridIndexCollection EditIndexes { get { return new GridIndexCollection(this, false, FindItems(i => i.Edit)); } }

		private List<GridItem> FindItems(Predicate<GridItem> match)
		{
			return _master.AllDataItems().FindAll(match);
		}

		internal void AddIndexPath(bool selected, int[] indexPath)
		{
			if (indexPath.Length > 0) _master.PendingPaths.Add(new KeyValuePair<bool, int[]>(selected, indexPath));
		}

		/// <summary>The size in characters of what the page keeps in view state for the grid: its own state, its
		/// table views' and their items'.</summary>
		public int ViewStateSize
		{
			get
			{
				object state = typeof(Control).GetMethod("SaveViewStateRecursive", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(this, null);
				var stream = new MemoryStream();
				new ObjectStateFormatter().Serialize(stream, state);
				return (int)(stream.Length + 2) / 3 * 4;
			}
		}

		private static readonly object NeedDataSourceKey = new object(), ItemCreatedKey = new object(), ItemDataBoundKey = new object(),
			ColumnCreatedKey = new object(), ItemCommandKey = new object(), PageIndexChangedKey = new object(), SortCommandKey = new object(),
			EditCommandKey = new object(), UpdateCommandKey = new object(), CancelCommandKey = new object(), DeleteCommandKey = new object(),
			InsertCommandKey = new object(), DetailTableDataBindKey = new object(), CreateColumnEditorKey = new object(),
			GroupsChangingKey = new object(), ItemEventKey = new object(), SelectedIndexChangedKey = new object();

		public event GridNeedDataSourceEventHandler NeedDataSource { add { Events.AddHandler(NeedDataSourceKey, value); } remove { Events.RemoveHandler(NeedDataSourceKey, value); } }
		public event GridItemEventHandler ItemCreated { add { Events.AddHandler(ItemCreatedKey, value); } remove { Events.RemoveHandler(ItemCreatedKey, value); } }
		public event GridItemEventHandler ItemDataBound { add { Events.AddHandler(ItemDataBoundKey, value); } remove { Events.RemoveHandler(ItemDataBoundKey, value); } }
		public event GridItemEventHandler ItemEvent { add { Events.AddHandler(ItemEventKey, value); } remove { Events.RemoveHandler(ItemEventKey, value); } }
		public event GridColumnCreatedEventHandler ColumnCreated { add { Events.AddHandler(ColumnCreatedKey, value); } remove { Events.RemoveHandler(ColumnCreatedKey, value); } }
		public event GridCommandEventHandler ItemCommand { add { Events.AddHandler(ItemCommandKey, value); } remove { Events.RemoveHandler(ItemCommandKey, value); } }
		public event GridPageChangedEventHandler PageIndexChanged { add { Events.AddHandler(PageIndexChangedKey, value); } remove { Events.RemoveHandler(PageIndexChangedKey, value); } }
		public event GridSortCommandEventHandler SortCommand { add { Events.AddHandler(SortCommandKey, value); } remove { Events.RemoveHandler(SortCommandKey, value); } }
		public event GridCommandEventHandler EditCommand { add { Events.AddHandler(EditCommandKey, value); } remove { Events.RemoveHandler(EditCommandKey, value); } }
		public event GridCommandEventHandler UpdateCommand { add { Events.AddHandler(UpdateCommandKey, value); } remove { Events.RemoveHandler(UpdateCommandKey, value); } }
		public event GridCommandEventHandler CancelCommand { add { Events.AddHandler(CancelCommandKey, value); } remove { Events.RemoveHandler(CancelCommandKey, value); } }
		public event GridCommandEventHandler DeleteCommand { add { Events.AddHandler(DeleteCommandKey, value); } remove { Events.RemoveHandler(DeleteCommandKey, value); } }
		public event GridCommandEventHandler InsertCommand { add { Events.AddHandler(InsertCommandKey, value); } remove { Events.RemoveHandler(InsertCommandKey, value); } }
		public event GridDetailTableDataBindEventHandler DetailTableDataBind { add { Events.AddHandler(DetailTableDataBindKey, value); } remove { Events.RemoveHandler(DetailTableDataBindKey, value); } }
		public event GridCreateColumnEditorEventHandler CreateColumnEditor { add { Events.AddHandler(CreateColumnEditorKey, value); } remove { Events.RemoveHandler(CreateColumnEditorKey, value); } }
		public event GridGroupsChangingEventHandler GroupsChanging { add { Events.AddHandler(GroupsChangingKey, value); } remove { Events.RemoveHandler(GroupsChangingKey, value); } }
		public event EventHandler SelectedIndexChanged { add { Events.AddHandler(SelectedIndexChangedKey, value); } remove { Events.RemoveHandler(SelectedIndexChangedKey, value); } }

		private void Raise(object key, EventArgs e)
		{
			Delegate handler = Events[key];
			// An exception thrown by a handler reaches the caller wrapped in a
			// TargetInvocationException, because DynamicInvoke wraps it. The library's grid raises
			// its events as typed delegate calls, which pass the handler's own exception through
			// unchanged.
			if (handler != null) handler.DynamicInvoke(this, e);
		}

		internal void RaiseNeedDataSource(bool isFromDetailTable) { Raise(NeedDataSourceKey, new GridNeedDataSourceEventArgs(isFromDetailTable)); }
		internal void RaiseItemCreated(GridItemEventArgs e) { Raise(ItemCreatedKey, e); }
		internal void RaiseItemDataBound(GridItemEventArgs e) { Raise(ItemDataBoundKey, e); }
		internal void RaiseItemEvent(GridItemEventArgs e) { Raise(ItemEventKey, e); }
		internal void RaiseColumnCreated(GridColumnCreatedEventArgs e) { Raise(ColumnCreatedKey, e); }
		internal void RaiseDetailTableDataBind(GridDetailTableDataBindEventArgs e) { Raise(DetailTableDataBindKey, e); }
		internal void RaiseCreateColumnEditor(GridCreateColumnEditorEventArgs e) { Raise(CreateColumnEditorKey, e); }
		internal void RaiseGroupsChanging(GridGroupsChangingEventArgs e) { Raise(GroupsChangingKey, e); }

		/// <summary>Asks the page for data (NeedDataSource) and binds the grid again.</summary>
		public void Rebind() { _master.Rebind(); }

		/// <summary>Binds what DataSource holds; with nothing set, asks NeedDataSource first.</summary>
		public override void DataBind()
		{
			OnDataBinding(EventArgs.Empty);
			if (_master.DataSource == null) RaiseNeedDataSource(false);
			_master.DataBind();
		}

		/// <summary>Binds now if nothing was bound or recreated yet, so that a page can reach the items before the grid renders.</summary>
		internal void EnsureBound()
		{
			if (!Bound && !Recreated && Page != null) Rebind();
		}

		protected override void OnLoad(EventArgs e)
		{
			base.OnLoad(e);
			if (Page != null && Page.IsPostBack && !Bound && _master.DataSourcePersistenceMode == GridDataSourcePersistenceMode.NoPersistence) Rebind();
		}

		protected override void OnPreRender(EventArgs e)
		{
			if (_master.LayoutChanged) RequiresBinding = true;
			if ((!Bound && !Recreated) || RequiresBinding)
			{
				RequiresBinding = false;
				Rebind();
			}
			if (_exportFileName != null && _exportIgnorePaging && _master.AllowPaging)
			{
				_master.AllowPaging = false;
				Rebind();
			}
			base.OnPreRender(e);
		}

		protected override bool OnBubbleEvent(object source, EventArgs args)
		{
			var command = args as GridCommandEventArgs;
			if (command == null) return false;
			HandleCommand(command);
			return true;
		}

		/// <summary>ItemCommand first, then the built-in step of the command with its own event.</summary>
		private void HandleCommand(GridCommandEventArgs e)
		{
			Raise(ItemCommandKey, e);
			if (e.Canceled) return;
			GridTableView view = e.Item.OwnerTableView;
			switch (e.CommandName)
			{
				case "Page": ChangePage(e, view); break;
				case "Sort": Sort(e, view); break;
				case "Filter": Filter(e, view); break;
				case "Edit":
					Raise(EditCommandKey, e);
					if (!e.Canceled) { e.Item.Edit = true; view.Rebind(); }
					break;
				case "Update":
					Raise(UpdateCommandKey, e);
					if (!e.Canceled) { e.Item.Edit = false; view.Rebind(); }
					break;
				case "Cancel":
					Raise(CancelCommandKey, e);
					if (!e.Canceled)
					{
						if (e.Item is GridEditFormInsertItem) view.IsItemInserted = false;
						else e.Item.Edit = false;
						view.Rebind();
					}
					break;
				case "Delete":
					Raise(DeleteCommandKey, e);
					if (!e.Canceled) view.Rebind();
					break;
				case "InitInsert":
					view.IsItemInserted = true;
					view.Rebind();
					break;
				case "PerformInsert":
					Raise(InsertCommandKey, e);
					if (!e.Canceled) { view.IsItemInserted = false; view.Rebind(); }
					break;
				case "ExpandCollapse":
					if (e.Item is GridDataItem) view.ToggleExpanded((GridDataItem)e.Item);
					else { e.Item.Expanded = !e.Item.Expanded; view.Rebind(); }
					break;
				case "GroupByColumn": GroupByColumn(e, view); break;
				case "Select":
					e.Item.Selected = true;
					Raise(SelectedIndexChangedKey, EventArgs.Empty);
					break;
			}
		}

		private void ChangePage(GridCommandEventArgs e, GridTableView view)
		{
			GridPagingManager paging = view.PagingManager;
			int pageCount = paging != null ? paging.PageCount : 1;
			int index = view.CurrentPageIndex;
			string argument = Convert.ToString(e.CommandArgument);
			int number;
			switch (argument)
			{
				case "Next": index++; break;
				case "Prev": index--; break;
				case "First": index = 0; break;
				case "Last": index = pageCount - 1; break;
				case "Go":
					var box = e.Item.FindControl("PageBox") as TextBox;
					if (box == null || !int.TryParse(box.Text, out number)) return;
					index = number - 1;
					break;
				default:
					if (!int.TryParse(argument, out number)) return;
					index = number - 1;
					break;
			}
			index = Math.Max(0, Math.Min(index, pageCount - 1));
			var args = new GridPageChangedEventArgs(e.Item, e.CommandSource, e, index);
			Raise(PageIndexChangedKey, args);
			if (args.Canceled) return;
			view.CurrentPageIndex = index;
			view.Rebind();
		}

		private void Sort(GridCommandEventArgs e, GridTableView view)
		{
			string field = Convert.ToString(e.CommandArgument);
			GridSortExpressionCollection sorts = view.SortExpressions;
			GridSortExpression existing = sorts[field];
			GridSortOrder oldOrder = existing != null ? existing.SortOrder : GridSortOrder.None;
			var args = new GridSortCommandEventArgs(e.Item, e.CommandSource, e, sorts.NextOrder(oldOrder));
			Raise(SortCommandKey, args);
			if (args.Canceled) return;
			// the field's expression takes the new order; one the handler added keeps the order it set (and the others stay)
			GridSortExpression current = sorts[field];
			if (current == null)
			{
				if (!view.AllowMultiColumnSorting) sorts.Clear();
				sorts.AddSortExpression(new GridSortExpression { FieldName = field, SortOrder = args.NewSortOrder });
			}
			else if (current == existing) existing.SortOrder = args.NewSortOrder;
			view.Rebind();
		}

		/// <summary>Postbacks aimed at the grid itself: the group panel's "Ungroup:n"; the pages read the other arguments after the grid.</summary>
		protected virtual void RaisePostBackEvent(string eventArgument)
		{
			int index;
			if (eventArgument.StartsWith("Ungroup:") && int.TryParse(eventArgument.Substring(8), out index)) Ungroup(index);
		}

		void IPostBackEventHandler.RaisePostBackEvent(string eventArgument) { RaisePostBackEvent(eventArgument); }

		internal void Export(string fileName, string extension, string contentType, bool ignorePaging, bool openInNewWindow)
		{
			_exportFileName = string.IsNullOrEmpty(Path.GetExtension(fileName)) ? fileName + extension : fileName;
			_exportContentType = contentType;
			_exportIgnorePaging = ignorePaging;
			_exportOpenInNewWindow = openInNewWindow;
		}

		protected override HtmlTextWriterTag TagKey { get { return HtmlTextWriterTag.Div; } }

		protected override void AddAttributesToRender(HtmlTextWriter writer)
		{
			string css = CssClass;
			CssClass = ("Grid_" + Skin + " " + css).Trim();
			base.AddAttributesToRender(writer);
			CssClass = css;
		}

		protected override void Render(HtmlTextWriter writer)
		{
			if (_exportFileName != null)
			{
				var text = new StringWriter();
				_master.RenderTable(new HtmlTextWriter(text));
				HttpResponse response = Page.Response;
				response.Clear();
				response.ContentType = _exportContentType;
				response.AddHeader("Content-Disposition", (_exportOpenInNewWindow ? "attachment" : "inline") + "; filename=" + _exportFileName);
				response.Write("<html><body>" + text + "</body></html>");
				response.End();
				return;
			}
			base.Render(writer);
		}

		protected override void RenderContents(HtmlTextWriter writer)
		{
			if (ShowGroupPanel) RenderGroupPanel(writer);
			base.RenderContents(writer);
			var settings = new StringBuilder();
			_clientSettings.WriteJson(settings);
			WriteClientProperties(settings);
			writer.Write("<script type=\"text/javascript\">window[\"" + ClientID + "_ClientSettings\"] = " + settings + ";</script>");
		}

		protected override void TrackViewState()
		{
			base.TrackViewState();
			((IStateManager)_styles).TrackViewState();
			((IStateManager)_clientSettings).TrackViewState();
			((IStateManager)_groupPanel).TrackViewState();
		}

		protected override object SaveViewState()
		{
			return new object[] { base.SaveViewState(), ((IStateManager)_styles).SaveViewState(), ((IStateManager)_clientSettings).SaveViewState(), ((IStateManager)_groupPanel).SaveViewState() };
		}

		protected override void LoadViewState(object savedState)
		{
			var state = savedState as object[];
			if (state == null) { base.LoadViewState(savedState); return; }
			base.LoadViewState(state[0]);
			((IStateManager)_styles).LoadViewState(state[1]);
			((IStateManager)_clientSettings).LoadViewState(state[2]);
			((IStateManager)_groupPanel).LoadViewState(state[3]);
		}
	}
}
