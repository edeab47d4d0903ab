// Stand-in for System.Data.OleDb.OleDbParameter: a value bound by its position in the command.
using System.Data;
using System.Data.Common;

namespace JetOleDb
{
	public sealed class OleDbParameter : DbParameter
	{
		public OleDbParameter()
		{
			Direction = ParameterDirection.Input;
			SourceVersion = DataRowVersion.Current;
		}

		public OleDbParameter(string name, object value) : this()
		{
			ParameterName = name;
			Value = value;
		}

		public override DbType DbType { get; set; }
		public override ParameterDirection Direction { get; set; }
		public override bool IsNullable { get; set; }
		public override string ParameterName { get; set; }
		public override int Size { get; set; }
		public override string SourceColumn { get; set; }
		public override bool SourceColumnNullMapping { get; set; }
		public override DataRowVersion SourceVersion { get; set; }
		/// <summary>
		/// Here DbType never follows Value and ResetDbType sets Object, whereas OleDbParameter
		/// infers its type from Value.
		/// </summary>
		public override object Value { get; set; }

		public override void ResetDbType()
		{
			DbType = DbType.Object;
		}
	}
}
