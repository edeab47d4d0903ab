// Stand-in for System.Data.OleDb.OleDbCommand (Jet SQL): runs the statement on SQLite, with Jet's
// "SELECT TOP n" turned into "LIMIT n" and the parameters bound by position.
using System.Data;
using System.Data.Common;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace JetOleDb
{
	public sealed class OleDbCommand : DbCommand
	{
		private static readonly Regex Top = new Regex(@"^(\s*SELECT\s+)TOP\s+(\d+)", RegexOptions.IgnoreCase);

		private OleDbConnection _connection;
		private readonly OleDbParameterCollection _parameters = new OleDbParameterCollection();

		public OleDbCommand(string cmdText, OleDbConnection connection)
		{
			CommandText = cmdText;
			_connection = connection;
			CommandType = CommandType.Text;
		}

		public override string CommandText { get; set; }
		/// <summary>
		/// Starts at 0 and is never passed on, so no statement ever times out here, unlike
		/// OleDbCommand, where it defaults to 30 seconds and is applied.
		/// </summary>
		public override int CommandTimeout { get; set; }
		public override CommandType CommandType { get; set; }
		public override bool DesignTimeVisible { get; set; }
		public override UpdateRowSource UpdatedRowSource { get; set; }
		protected override DbTransaction DbTransaction { get; set; }

		protected override DbConnection DbConnection
		{
			get { return _connection; }
			set { _connection = (OleDbConnection)value; }
		}

		public new OleDbParameterCollection Parameters { get { return _parameters; } }

		protected override DbParameterCollection DbParameterCollection { get { return _parameters; } }

		protected override DbParameter CreateDbParameter()
		{
			return new OleDbParameter();
		}

		protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
		{
			return ToSqlite().ExecuteReader(behavior);
		}

		public override int ExecuteNonQuery()
		{
			using (SqliteCommand command = ToSqlite())
				return command.ExecuteNonQuery();
		}

		public override object ExecuteScalar()
		{
			using (SqliteCommand command = ToSqlite())
				return command.ExecuteScalar();
		}

		/// <summary>
		/// Does nothing in this stub, unlike OleDbCommand, which builds a prepared version of the
		/// statement on the data source.
		/// </summary>
		public override void Prepare()
		{
		}

		public override void Cancel()
		{
		}

		private SqliteCommand ToSqlite()
		{
			string sql = CommandText;
			Match match = Top.Match(sql);
			if (match.Success)
				sql = match.Groups[1].Value + sql.Substring(match.Length).TrimEnd().TrimEnd(';') + " LIMIT " + match.Groups[2].Value;
			SqliteCommand command = new SqliteCommand(sql, _connection.Inner);
			// Unnamed SQLite parameters fill the statement's placeholders in order, whatever the names here.
			foreach (OleDbParameter parameter in _parameters)
				command.Parameters.Add(new SqliteParameter { Value = parameter.Value });
			return command;
		}
	}
}
