// Stand-in for System.Data.OleDb.OleDbParameterCollection: the command's parameters, in order.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;

namespace JetOleDb
{
	public sealed class OleDbParameterCollection : DbParameterCollection
	{
		private readonly List<OleDbParameter> _items = new List<OleDbParameter>();

		public OleDbParameter AddWithValue(string parameterName, object value)
		{
			OleDbParameter parameter = new OleDbParameter(parameterName, value);
			_items.Add(parameter);
			return parameter;
		}

		public override int Add(object value)
		{
			// A null value is added as it stands here, where OleDbParameterCollection rejects it
			// with ArgumentNullException.
			_items.Add((OleDbParameter)value);
			return _items.Count - 1;
		}

		public override void AddRange(Array values)
		{
			foreach (object value in values)
				Add(value);
		}

		public override int Count { get { return _items.Count; } }
		public override object SyncRoot { get { return ((ICollection)_items).SyncRoot; } }

		public override void Clear() { _items.Clear(); }
		public override bool Contains(object value) { return IndexOf(value) >= 0; }
		public override bool Contains(string value) { return IndexOf(value) >= 0; }
		public override void CopyTo(Array array, int index) { ((ICollection)_items).CopyTo(array, index); }
		public override IEnumerator GetEnumerator() { return _items.GetEnumerator(); }
		public override int IndexOf(object value) { return _items.IndexOf(value as OleDbParameter); }
		public override int IndexOf(string parameterName) { return _items.FindIndex(p => p.ParameterName == parameterName); }
		public override void Insert(int index, object value) { _items.Insert(index, (OleDbParameter)value); }
		public override void Remove(object value) { _items.Remove((OleDbParameter)value); }
		public override void RemoveAt(int index) { _items.RemoveAt(index); }
		public override void RemoveAt(string parameterName) { _items.RemoveAt(IndexOf(parameterName)); }
		protected override DbParameter GetParameter(int index) { return _items[index]; }
		/// <summary>
		/// A name not in the list gives index -1 and so ArgumentOutOfRangeException from the list,
		/// where OleDbParameterCollection throws IndexOutOfRangeException.
		/// </summary>
		protected override DbParameter GetParameter(string parameterName) { return _items[IndexOf(parameterName)]; }
		protected override void SetParameter(int index, DbParameter value) { _items[index] = (OleDbParameter)value; }
		protected override void SetParameter(string parameterName, DbParameter value) { _items[IndexOf(parameterName)] = (OleDbParameter)value; }
	}
}
