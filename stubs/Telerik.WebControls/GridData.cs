// Part of the stand-in for the grid control library (namespace Telerik.WebControls): turns whatever a
// page binds (DataTable, DataView, DataSet, DataRow array, any IEnumerable) into one DataTable, and
// keeps the rows shown in view state.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data;

namespace Telerik.WebControls
{
	internal static class GridData
	{
		public static DataTable ToTable(object source, string dataMember)
		{
			var set = source as DataSet;
			if (set != null)
			{
				if (!string.IsNullOrEmpty(dataMember) && set.Tables.Contains(dataMember)) return set.Tables[dataMember];
				return set.Tables.Count > 0 ? set.Tables[0] : new DataTable();
			}
			var table = source as DataTable;
			if (table != null) return table;
			var view = source as DataView;
			if (view != null) return view.ToTable();
			var rows = source as DataRow[];
			if (rows != null)
			{
				if (rows.Length == 0) return new DataTable();
				DataTable copy = rows[0].Table.Clone();
				foreach (DataRow row in rows) copy.ImportRow(row);
				return copy;
			}
			var listSource = source as IListSource;
			if (listSource != null) return ToTable(listSource.GetList(), dataMember);
			var result = new DataTable();
			var items = source as IEnumerable;
			if (items == null) return result;
			PropertyDescriptorCollection properties = null;
			foreach (object item in items)
			{
				if (properties == null && result.Columns.Count == 0)
				{
					if (IsSimple(item)) result.Columns.Add("Item", item.GetType());
					else
					{
						properties = TypeDescriptor.GetProperties(item);
						foreach (PropertyDescriptor p in properties) result.Columns.Add(p.Name, Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType);
					}
				}
				if (properties == null) result.Rows.Add(item);
				else
				{
					DataRow row = result.NewRow();
					foreach (PropertyDescriptor p in properties) row[p.Name] = p.GetValue(item) ?? DBNull.Value;
					result.Rows.Add(row);
				}
			}
			return result;
		}

		private static bool IsSimple(object item)
		{
			return item == null || item is string || item.GetType().IsPrimitive || item is decimal || item is DateTime;
		}

		/// <summary>The columns and rows of a page of data, in a form view state keeps.</summary>
		public static object Save(DataTable table, IList rows, int totalCount)
		{
			var names = new string[table.Columns.Count];
			var types = new string[table.Columns.Count];
			for (int i = 0; i < names.Length; i++)
			{
				names[i] = table.Columns[i].ColumnName;
				types[i] = table.Columns[i].DataType.FullName;
			}
			var values = new ArrayList();
			foreach (DataRowView row in rows)
			{
				object[] items = row.Row.ItemArray;
				for (int i = 0; i < items.Length; i++) if (items[i] is DBNull) items[i] = null;
				values.Add(items);
			}
			return new object[] { names, types, values, totalCount };
		}

		public static DataTable Load(object state, out int totalCount)
		{
			var saved = (object[])state;
			var names = (string[])saved[0];
			var types = (string[])saved[1];
			var table = new DataTable();
			for (int i = 0; i < names.Length; i++) table.Columns.Add(names[i], Type.GetType(types[i]) ?? typeof(object));
			foreach (object[] values in (ArrayList)saved[2])
			{
				DataRow row = table.NewRow();
				for (int i = 0; i < values.Length; i++) row[i] = values[i] ?? DBNull.Value;
				table.Rows.Add(row);
			}
			totalCount = (int)saved[3];
			return table;
		}
	}
}
