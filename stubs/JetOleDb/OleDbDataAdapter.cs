// Stand-in for System.Data.OleDb.OleDbDataAdapter: fills tables through its OleDbCommand.
using System.Data.Common;

namespace JetOleDb
{
	public sealed class OleDbDataAdapter : DbDataAdapter
	{
	}
}
