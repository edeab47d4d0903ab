// Stand-in for System.Data.OleDb.OleDbConnection with the Jet provider: "Data Source=.../X.mdb" opens
// the SQLite database built from the script X.sql beside that path (Mono.Data.Sqlite).
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using Mono.Data.Sqlite;

namespace JetOleDb
{
	public sealed class OleDbConnection : DbConnection
	{
		// Script path -> database file built from it by this process; later connections see earlier writes.
		private static readonly Dictionary<string, string> Databases = new Dictionary<string, string>();

		private SqliteConnection _inner;

		public OleDbConnection(string connectionString)
		{
			ConnectionString = connectionString;
		}

		public override string ConnectionString { get; set; }

		public override string DataSource
		{
			get
			{
				DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
				builder.ConnectionString = ConnectionString;
				object dataSource;
				return builder.TryGetValue("Data Source", out dataSource) ? (string)dataSource : "";
			}
		}

		public override string Database { get { return ""; } }

		/// <summary>
		/// Reading this while the connection is closed throws NullReferenceException here, where
		/// OleDbConnection throws InvalidOperationException.
		/// </summary>
		public override string ServerVersion { get { return _inner.ServerVersion; } }

		public override ConnectionState State
		{
			get { return _inner == null ? ConnectionState.Closed : _inner.State; }
		}

		internal SqliteConnection Inner { get { return _inner; } }

		public override void Open()
		{
			if (State == ConnectionState.Open)
				throw new System.InvalidOperationException("The connection is already open.");
			_inner = new SqliteConnection("Data Source=" + DatabaseFile(Path.ChangeExtension(Path.GetFullPath(DataSource), ".sql")));
			_inner.Open();
		}

		public override void Close()
		{
			if (_inner != null)
				_inner.Dispose();
			_inner = null;
		}

		public override void ChangeDatabase(string databaseName)
		{
			throw new System.NotSupportedException();
		}

		protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
		{
			return _inner.BeginTransaction(isolationLevel);
		}

		protected override DbCommand CreateDbCommand()
		{
			return new OleDbCommand(null, this);
		}

		// The first open of a script in this process builds its database afresh in the temp folder.
		private static string DatabaseFile(string script)
		{
			lock (Databases)
			{
				string file;
				if (Databases.TryGetValue(script, out file))
					return file;
				string sql = File.ReadAllText(script);
				byte[] hash;
				using (MD5 md5 = MD5.Create())
					hash = md5.ComputeHash(Encoding.UTF8.GetBytes(script));
				file = Path.Combine(Path.GetTempPath(), "JetOleDb-" + System.BitConverter.ToString(hash, 0, 8).Replace("-", "")
					+ "-" + Path.GetFileNameWithoutExtension(script) + ".db");
				// Any database file left by an earlier process is dropped, so writes last only for
				// this process, unlike a Jet .mdb file, which keeps them.
				File.Delete(file);
				using (SqliteConnection connection = new SqliteConnection("Data Source=" + file))
				{
					connection.Open();
					using (SqliteTransaction transaction = connection.BeginTransaction())
					using (SqliteCommand command = new SqliteCommand(sql, connection, transaction))
					{
						command.ExecuteNonQuery();
						transaction.Commit();
					}
				}
				Databases.Add(script, file);
				return file;
			}
		}
	}
}
