// Stand-in for the grid control library's event arguments and delegates (namespace Telerik.WebControls),
// written from the example pages that handle them.
using System;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public class GridNeedDataSourceEventArgs : EventArgs
	{
		public GridNeedDataSourceEventArgs(bool isFromDetailTable) { IsFromDetailTable = isFromDetailTable; }
		public bool IsFromDetailTable { get; private set; }
	}
	public delegate void GridNeedDataSourceEventHandler(object source, GridNeedDataSourceEventArgs e);

	public class GridEventInfo { }

	public class GridInitializePagerItem : GridEventInfo
	{
		public GridInitializePagerItem(GridPagingManager pagingManager) { PagingManager = pagingManager; }
		public GridPagingManager PagingManager { get; private set; }
	}

	public class GridItemEventArgs : EventArgs
	{
		public GridItemEventArgs(GridItem item) : this(item, null) { }
		public GridItemEventArgs(GridItem item, GridEventInfo eventInfo) { Item = item; EventInfo = eventInfo; }
		public GridItem Item { get; private set; }
		public GridEventInfo EventInfo { get; private set; }
		public bool Canceled { get; set; }
	}
	public delegate void GridItemEventHandler(object sender, GridItemEventArgs e);

	public class GridColumnCreatedEventArgs : EventArgs
	{
		public GridColumnCreatedEventArgs(GridColumn column, GridTableView ownerTableView) { Column = column; OwnerTableView = ownerTableView; }
		public GridColumn Column { get; private set; }
		public GridTableView OwnerTableView { get; private set; }
	}
	public delegate void GridColumnCreatedEventHandler(object sender, GridColumnCreatedEventArgs e);

	public class GridCommandEventArgs : CommandEventArgs
	{
		public GridCommandEventArgs(GridItem item, object commandSource, CommandEventArgs originalArgs) : base(originalArgs)
		{
			Item = item;
			CommandSource = commandSource;
		}
		public GridItem Item { get; private set; }
		public object CommandSource { get; private set; }
		public bool Canceled { get; set; }
	}
	public delegate void GridCommandEventHandler(object source, GridCommandEventArgs e);

	public class GridSortCommandEventArgs : GridCommandEventArgs
	{
		public GridSortCommandEventArgs(GridItem item, object commandSource, CommandEventArgs originalArgs, GridSortOrder newOrder)
			: base(item, commandSource, originalArgs)
		{
			NewSortOrder = newOrder;
		}
		public string SortExpression { get { return (string)CommandArgument; } }
		public GridSortOrder NewSortOrder { get; private set; }
	}
	public delegate void GridSortCommandEventHandler(object source, GridSortCommandEventArgs e);

	public class GridPageChangedEventArgs : GridCommandEventArgs
	{
		public GridPageChangedEventArgs(GridItem item, object commandSource, CommandEventArgs originalArgs, int newPageIndex)
			: base(item, commandSource, originalArgs)
		{
			NewPageIndex = newPageIndex;
		}
		public int NewPageIndex { get; private set; }
	}
	public delegate void GridPageChangedEventHandler(object source, GridPageChangedEventArgs e);

	public class GridDetailTableDataBindEventArgs : EventArgs
	{
		public GridDetailTableDataBindEventArgs(GridTableView detailTableView) { DetailTableView = detailTableView; }
		public GridTableView DetailTableView { get; private set; }
		public bool Canceled { get; set; }
	}
	public delegate void GridDetailTableDataBindEventHandler(object source, GridDetailTableDataBindEventArgs e);

	public class GridCreateColumnEditorEventArgs : EventArgs
	{
		public GridCreateColumnEditorEventArgs(GridColumn column, GridColumnEditorBase columnEditor) { Column = column; ColumnEditor = columnEditor; }
		public GridColumn Column { get; private set; }
		public GridColumnEditorBase ColumnEditor { get; set; }
	}
	public delegate void GridCreateColumnEditorEventHandler(object sender, GridCreateColumnEditorEventArgs e);

	public enum GridGroupsChangingAction { GroupByNewExpression, Ungroup }

	public class GridGroupsChangingEventArgs : EventArgs
	{
		public GridGroupsChangingEventArgs(GridTableView tableView, GridGroupsChangingAction action, GridGroupByExpression expression)
		{
			TableView = tableView;
			Action = action;
			Expression = expression;
		}
		public GridTableView TableView { get; private set; }
		public GridGroupsChangingAction Action { get; private set; }
		public GridGroupByExpression Expression { get; private set; }
		public bool Canceled { get; set; }
	}
	public delegate void GridGroupsChangingEventHandler(object source, GridGroupsChangingEventArgs e);
}
