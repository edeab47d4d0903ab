// Stand-in for the grid control library's columns (namespace Telerik.WebControls), written from the
// example pages and their markup: each column fills its cell of the header, data and footer items.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Data;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	public abstract partial class GridColumn
	{
		private string _uniqueName;
		private readonly TableItemStyle _headerStyle = new TableItemStyle();
		private readonly TableItemStyle _itemStyle = new TableItemStyle();
		private readonly TableItemStyle _footerStyle = new TableItemStyle();

		protected GridColumn() { Visible = true; }

		public GridTableView OwnerTableView { get; internal set; }
		public string UniqueName { get { return string.IsNullOrEmpty(_uniqueName) ? DefaultUniqueName : _uniqueName; } set { _uniqueName = value; } }
		protected virtual string DefaultUniqueName { get { return GetType().Name; } }
		public virtual string HeaderText { get; set; }
		public virtual string SortExpression { get; set; }
		public bool Visible { get; set; }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle HeaderStyle { get { return _headerStyle; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle ItemStyle { get { return _itemStyle; } }
		[PersistenceMode(PersistenceMode.InnerProperty)] public TableItemStyle FooterStyle { get { return _footerStyle; } }

		public virtual bool IsBoundToFieldName(string name) { return false; }

		/// <summary>Fills the column's cell of a newly created item.</summary>
		public virtual void InitializeCell(TableCell cell, GridItem item)
		{
			if (item is GridHeaderItem)
			{
				string sort = SortExpression;
				if (item.OwnerTableView.AllowSorting && !string.IsNullOrEmpty(sort))
					cell.Controls.Add(new LinkButton { Text = HeaderText, CommandName = "Sort", CommandArgument = sort, CausesValidation = false });
				else cell.Text = string.IsNullOrEmpty(HeaderText) ? "&nbsp;" : HeaderText;
			}
			else if (item is GridFooterItem) cell.Text = "&nbsp;";
			else if (item is GridFilteringItem) InitializeFilterCell(cell, item);
		}

		/// <summary>Puts the item's data into the cell; runs on binding and when items are recreated from view state.</summary>
		public virtual void FillCell(TableCell cell, GridItem item) { }

		/// <summary>Adds the values of the column's editor in an edited item to newValues.</summary>
		public virtual void FillValues(IDictionary newValues, GridEditableItem editableItem) { }
	}

	public partial class GridBoundColumn : GridColumn
	{
		public string DataField { get; set; }
		public string DataFormatString { get; set; }
		public bool ReadOnly { get; set; }
		protected override string DefaultUniqueName { get { return DataField ?? ""; } }
		public override string HeaderText { get { return base.HeaderText ?? DataField; } set { base.HeaderText = value; } }
		public override string SortExpression { get { return base.SortExpression ?? DataField; } set { base.SortExpression = value; } }
		public override bool IsBoundToFieldName(string name) { return string.Equals(DataField, name, StringComparison.OrdinalIgnoreCase); }

		public override void InitializeCell(TableCell cell, GridItem item)
		{
			base.InitializeCell(cell, item);
			if (item is GridEditableItem && item.ShowsEditors && !ReadOnly) cell.Controls.Add(CreateEditor());
		}

		public override void FillCell(TableCell cell, GridItem item)
		{
			if (!(item is GridEditableItem) || item.DataItem == null) return;
			// a row's field is read by its name as it is (a pivoted table's first field is named " ")
			var row = item.DataItem as DataRowView;
			FillValue(cell, row != null ? row[DataField] : DataBinder.Eval(item.DataItem, DataField));
		}

		/// <summary>The editor of the column in an edited item: a text box.</summary>
		internal virtual Control CreateEditor() { return new TextBox { ID = "TB_" + UniqueName }; }

		/// <summary>Shows a value in the column's cell, or puts it into the cell's editor.</summary>
		internal virtual void FillValue(TableCell cell, object value)
		{
			if (cell.Controls.Count > 0 && cell.Controls[0] is TextBox)
				((TextBox)cell.Controls[0]).Text = value == null || value is DBNull ? "" : value.ToString();
			else
				cell.Text = FormatValue(value);
		}

		/// <summary>The value an editor holds.</summary>
		internal virtual object EditorValue(Control editor)
		{
			var box = editor as TextBox;
			return box != null ? box.Text : null;
		}

		protected string FormatValue(object value)
		{
			if (value == null || value is DBNull) return "&nbsp;";
			string text = string.IsNullOrEmpty(DataFormatString) ? value.ToString() : string.Format(DataFormatString, value);
			return text.Length == 0 ? "&nbsp;" : text;
		}

		public override void FillValues(IDictionary newValues, GridEditableItem editableItem)
		{
			if (ReadOnly) return;
			TableCell cell = editableItem[UniqueName];
			object value = cell.Controls.Count > 0 ? EditorValue(cell.Controls[0]) : null;
			if (value != null) newValues[DataField] = value;
		}
	}

	public class GridTemplateColumn : GridColumn
	{
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridItem))] public ITemplate ItemTemplate { get; set; }
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridItem))] public ITemplate EditItemTemplate { get; set; }
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridItem))] public ITemplate HeaderTemplate { get; set; }
		[PersistenceMode(PersistenceMode.InnerProperty), TemplateContainer(typeof(GridItem))] public ITemplate FooterTemplate { get; set; }
		public string DataField { get; set; }
		public override bool IsBoundToFieldName(string name) { return string.Equals(DataField, name, StringComparison.OrdinalIgnoreCase); }

		public override void InitializeCell(TableCell cell, GridItem item)
		{
			ITemplate template = null;
			if (item is GridHeaderItem) template = HeaderTemplate;
			else if (item is GridFooterItem) template = FooterTemplate;
			else if (item is GridEditableItem) template = item.ShowsEditors && EditItemTemplate != null ? EditItemTemplate : ItemTemplate;
			if (template != null) template.InstantiateIn(cell);
			else base.InitializeCell(cell, item);
		}
	}

	/// <summary>The column whose button shows or hides an item's detail tables.</summary>
	public class GridExpandColumn : GridColumn
	{
		protected override string DefaultUniqueName { get { return "ExpandColumn"; } }

		public override void InitializeCell(TableCell cell, GridItem item)
		{
			if (item is GridDataItem && item.OwnerTableView.HasDetails(item))
				cell.Controls.Add(new ExpandButton { CommandName = "ExpandCollapse", CausesValidation = false });
			else base.InitializeCell(cell, item);
		}

		/// <summary>Shows "-" while its item is expanded, "+" otherwise.</summary>
		private class ExpandButton : LinkButton
		{
			protected override void Render(HtmlTextWriter writer)
			{
				Text = ((GridItem)NamingContainer).Expanded ? "-" : "+";
				base.Render(writer);
			}
		}
	}

	public class GridColumnCollection : Collection<GridColumn>
	{
		private readonly GridTableView _owner;
		internal GridColumnCollection(GridTableView owner) { _owner = owner; }

		protected override void InsertItem(int index, GridColumn item)
		{
			item.OwnerTableView = _owner;
			base.InsertItem(index, item);
		}

		public GridColumn FindByUniqueName(string uniqueName)
		{
			foreach (GridColumn column in this) if (column.UniqueName == uniqueName) return column;
			return null;
		}
	}

	/// <summary>The editor a column uses in an edited item.</summary>
	public abstract class GridColumnEditorBase
	{
		public GridColumn Column { get; internal set; }
	}

	public class GridDropDownColumnEditor : GridColumnEditorBase
	{
		public object DataSource { get; set; }
	}
}
