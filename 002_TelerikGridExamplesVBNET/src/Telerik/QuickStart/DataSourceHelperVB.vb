' Runs a SQL select against an Access database through the Jet OLE DB provider and returns the
' rows as a new DataTable. One overload uses the shared Northwind connection string, and the other
' maps a database path supplied by the caller. Each overload opens its connection before Fill and
' closes it in Finally, so a failing query still releases the connection.
Imports Telerik.GridExamplesVBNET
Imports System
Imports System.Web

Imports System.Data
Imports JetOleDb

Namespace Global.Telerik.QuickStart.Grid
	''' <summary>
	''' Summary description for DataSourceHelperVB
	''' </summary>
	Public Class DataSourceHelperVB
		''' <summary>
		''' Evaluated once, when the class is first used, through HttpContext.Current, so that first
		''' use must happen during a web request.
		''' </summary>
		Public Shared connectionString As String = String.Concat("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=", HttpContext.Current.Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))

		Public Shared Function GetDataTable(ByVal query As String) As DataTable
			Dim conn As New OleDbConnection(connectionString)
			Dim dataAdapter As New OleDbDataAdapter()
			dataAdapter.SelectCommand = New OleDbCommand(query, conn)

			Dim table As New DataTable()

			conn.Open()
			Try
				dataAdapter.Fill(table)
			Finally
				conn.Close()
			End Try
			Return table
		End Function

		''' <summary>
		''' dbFile is an app-relative virtual path such as ~/Grid/Data/Access/Nwind.mdb, mapped on
		''' each call.
		''' </summary>
		Public Shared Function GetDataTable(ByVal query As String, ByVal dbFile As String) As DataTable
			Dim conn As New OleDbConnection(String.Concat("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=", HttpContext.Current.Server.MapPath(dbFile)))
			Dim dataAdapter As New OleDbDataAdapter()
			dataAdapter.SelectCommand = New OleDbCommand(query, conn)

			Dim table As New DataTable()

			conn.Open()
			Try
				dataAdapter.Fill(table)
			Finally
				conn.Close()
			End Try
			Return table
		End Function
	End Class
End Namespace
