' Feeds a grid with customer rows read from an Access database through OLE DB, and NeedDataSource
' is its only handler. Each time the grid asks for data, a new connection is opened, a fresh
' DataSet is filled from one plain select, the connection is closed in a Finally block, and the
' first table becomes the grid's source.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports JetOleDb

Namespace GroupBy.GroupLoadModeClient
Public Class [DefaultVB]
    Inherits Telerik.QuickStart.XhtmlPage
    Protected btnPostBack As System.Web.UI.WebControls.Button

#Region " Web Form Designer Generated "

    Protected WithEvents RadGrid1 As RadGrid


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()

    End Sub

#End Region

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        ' Server.MapPath resolves the database path from the application root, so the path does
        ' not depend on the page's folder.
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb")

        Dim SelectCommand As String = "SELECT CustomerID, Country, City, CompanyName, ContactName, ContactTitle, PostalCode FROM Customers"

        Dim Connection As New JetOleDb.OleDbConnection(connectionString)
        Dim Adapter As New JetOleDb.OleDbDataAdapter

        Adapter.SelectCommand = New OleDbCommand(SelectCommand, Connection)
        Dim DataSet1 As New DataSet
        ' Open precedes the Try, so a failed Open never reaches Close; once open, Finally closes
        ' the connection even if Fill throws.
        Connection.Open()
        Try
            Adapter.Fill(DataSet1)
        Finally
            Connection.Close()
        End Try

        RadGrid1.DataSource = DataSet1.Tables(0)


    End Sub


End Class
End Namespace
