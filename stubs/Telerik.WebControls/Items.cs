// Stand-in for the grid control library's items (namespace Telerik.WebControls): each item is a table
// row of its table view, its cells found by column UniqueName; buttons inside bubble as grid commands.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public partial class GridItem : TableRow, INamingContainer
	{
		private readonly Dictionary<string, TableCell> _cellsByName = new Dictionary<string, TableCell>();

		public GridItem(GridTableView ownerTableView, int itemIndex, GridItemType itemType)
		{
			OwnerTableView = ownerTableView;
			ItemIndex = itemIndex;
			ItemType = itemType;
		}

		public GridTableView OwnerTableView { get; private set; }
		public int ItemIndex { get; private set; }
		public GridItemType ItemType { get; private set; }
		public virtual object DataItem { get; set; }

		public bool Edit
		{
			get { return ItemIndex >= 0 && OwnerTableView.EditIndexSet.Contains(ItemIndex); }
			set { if (ItemIndex >= 0) OwnerTableView.SetIndex(OwnerTableView.EditIndexSet, ItemIndex, value); }
		}

		public virtual bool IsInEditMode { get { return false; } }

		/// <summary>Selecting an item of a grid without multi-row selection clears the others, in every table.</summary>
		public bool Selected
		{
			get { return ItemIndex >= 0 && OwnerTableView.SelectedIndexSet.Contains(ItemIndex); }
			set
			{
				if (ItemIndex < 0) return;
				RadGrid grid = OwnerTableView.OwnerGrid;
				if (value && grid != null && !grid.AllowMultiRowSelection)
					foreach (GridItem item in grid.MasterTableView.AllDataItems()) item.Selected = false;
				OwnerTableView.SetIndex(OwnerTableView.SelectedIndexSet, ItemIndex, value);
			}
		}

		/// <summary>The view keeps the items whose state differs from its HierarchyDefaultExpanded.</summary>
		public virtual bool Expanded
		{
			get { return ItemIndex >= 0 && OwnerTableView.ExpandToggledIndexSet.Contains(ItemIndex) != OwnerTableView.HierarchyDefaultExpanded; }
			set { if (ItemIndex >= 0) OwnerTableView.SetIndex(OwnerTableView.ExpandToggledIndexSet, ItemIndex, value != OwnerTableView.HierarchyDefaultExpanded); }
		}

		/// <summary>The cell of the column with this UniqueName.</summary>
		public TableCell this[string columnUniqueName]
		{
			get
			{
				TableCell cell;
				if (!_cellsByName.TryGetValue(columnUniqueName, out cell)) throw new ArgumentException("No column with UniqueName '" + columnUniqueName + "'");
				return cell;
			}
		}

		internal void AddCell(GridColumn column, TableCell cell)
		{
			Cells.Add(cell);
			if (column != null) _cellsByName[column.UniqueName] = cell;
		}

		protected override bool OnBubbleEvent(object source, EventArgs args)
		{
			var command = args as CommandEventArgs;
			if (command == null || command is GridCommandEventArgs) return false;
			RaiseBubbleEvent(this, new GridCommandEventArgs(this, source, command));
			return true;
		}
	}

	public class GridEditableItem : GridItem
	{
		public GridEditableItem(GridTableView ownerTableView, int itemIndex, GridItemType itemType) : base(ownerTableView, itemIndex, itemType) { }

		/// <summary>In edit mode with its editors in its own cells; with edit forms the form item is the one in edit mode.</summary>
		public override bool IsInEditMode { get { return Edit && OwnerTableView.EditMode == GridEditMode.InPlace; } }

		public object GetDataKeyValue(string keyName)
		{
			return OwnerTableView.DataKeyValues[ItemIndex][keyName];
		}
	}

	public class GridDataItem : GridEditableItem
	{
		public GridDataItem(GridTableView ownerTableView, int itemIndex, GridItemType itemType) : base(ownerTableView, itemIndex, itemType) { }
	}

	public class GridHeaderItem : GridItem
	{
		public GridHeaderItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.Header) { }
	}

	public class GridFooterItem : GridItem
	{
		public GridFooterItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.Footer) { }
	}

	public class GridPagerItem : GridItem
	{
		public GridPagerItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.Pager) { }
		public TableCell PagerContentCell { get; internal set; }
	}

	/// <summary>The form under an edited item, with the editors of its columns.</summary>
	public partial class GridEditFormItem : GridEditableItem
	{
		public GridEditFormItem(GridTableView ownerTableView, int itemIndex) : base(ownerTableView, itemIndex, GridItemType.EditFormItem) { }
		public override bool IsInEditMode { get { return true; } }
	}

	public class GridEditFormInsertItem : GridEditFormItem
	{
		public GridEditFormInsertItem(GridTableView ownerTableView) : base(ownerTableView, -1) { }
	}

	public partial class GridCommandItem : GridItem
	{
		public GridCommandItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.CommandItem) { }
	}

	public partial class GridGroupHeaderItem : GridItem
	{
		public GridGroupHeaderItem(GridTableView ownerTableView) : base(ownerTableView, -1, GridItemType.GroupHeader) { }
	}

	/// <summary>The row under a data item that holds its detail tables.</summary>
	public class GridNestedViewItem : GridItem
	{
		public GridNestedViewItem(GridTableView ownerTableView, int itemIndex) : base(ownerTableView, itemIndex, GridItemType.NestedView) { }
	}

	public class GridDataItemCollection : ReadOnlyCollectionBase
	{
		internal GridDataItemCollection(IList items) { InnerList.AddRange(items); }
		public GridDataItem this[int index] { get { return (GridDataItem)InnerList[index]; } }
	}

	public class GridItemCollection : ReadOnlyCollectionBase
	{
		internal GridItemCollection(IEnumerable items) { foreach (object item in items) InnerList.Add(item); }
		public GridItem this[int index] { get { return (GridItem)InnerList[index]; } }
	}
}
