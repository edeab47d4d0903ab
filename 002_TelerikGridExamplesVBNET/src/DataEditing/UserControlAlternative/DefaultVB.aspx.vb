' Binds the grid to the Employees table, read fresh from the Access file each time the grid asks
' for data.
#Region " Imports statements "

Imports System
Imports System.Data
Imports JetOleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid


#End Region

Namespace DataEditing.UserControlAlternative
    Partial Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated Code "

        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        End Sub

#End Region

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

            ' Server.MapPath turns the virtual path into the physical file path the Jet provider
            ' needs.
            Dim nwind As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
            Dim oleDA As OleDbDataAdapter = New OleDbDataAdapter()
            oleDA.SelectCommand = New OleDbCommand("SELECT * FROM Employees", nwind)

            Dim dt As DataTable = New DataTable()

            ' The connection is opened explicitly, and the Finally closes it even if Fill throws.
            nwind.Open()
            Try
                oleDA.Fill(dt)
            Finally
                nwind.Close()
            End Try

            RadGrid1.DataSource = dt

        End Sub

    End Class
End Namespace
