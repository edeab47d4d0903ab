' Runs a SELECT query against a Jet OLE DB (Access) database file and returns its rows as a
' DataTable. The file is either the fixed Nwind.mdb under the site or a virtual path the caller
' supplies.
Imports System.Web
Imports JetOleDb

Public Class DataSourceHelperVB
    ''' <summary>
    ''' Built once, when the class is first used, from the current request's mapped path, so that
    ''' first use must happen during a request.
    ''' </summary>
    Public Shared connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + HttpContext.Current.Server.MapPath("~/Grid/Data/Access/Nwind.mdb")
    Public Shared Function GetDataTable(ByVal query As String) As System.Data.DataTable

        Dim oleDbConnection As OleDbConnection = New OleDbConnection(connectionString)
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter()
        adapter.SelectCommand = New OleDbCommand(query, oleDbConnection)

        Dim table As System.Data.DataTable = New System.Data.DataTable()

        ' Closing in Finally releases the connection even when Fill throws, and the exception
        ' still reaches the caller.
        oleDbConnection.Open()

        Try
            adapter.Fill(table)
        Finally
            oleDbConnection.Close()
        End Try

        Return table
    End Function 'GetDataTable

    Public Shared Function GetDataTable(ByVal query As String, ByVal dbFile As String) As System.Data.DataTable

        ' dbFile is mapped on each call, so "~/Grid/Data/Access/Nwind.mdb" reads the same file as
        ' the shared string.
        Dim oleDbConnection As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + HttpContext.Current.Server.MapPath(dbFile))
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter()
        adapter.SelectCommand = New OleDbCommand(query, oleDbConnection)

        Dim table As System.Data.DataTable = New System.Data.DataTable()

        oleDbConnection.Open()

        Try
            adapter.Fill(table)
        Finally
            oleDbConnection.Close()
        End Try

        Return table
    End Function 'GetDataTable
End Class
