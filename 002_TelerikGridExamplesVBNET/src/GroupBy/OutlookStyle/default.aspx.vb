' Supplies a grid with a flat list of customers read from an Access database over OLE DB. The only
' logic is the NeedDataSource handler, which builds the connection string from the mapped database
' path, fills a new DataSet on each call and gives its first table to the grid. No sorting or
' filtering happens in the query, so any grouping shown is left to the grid working on the full
' customer list.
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

Namespace GroupBy.OutlookStyle
    Public Class [DefaultVB]
        Inherits Telerik.QuickStart.XhtmlPage
        Protected btnPostBack As System.Web.UI.WebControls.Button

#Region " Web Form Designer Generated "

        Protected WithEvents RadGrid1 As RadGrid

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Put user code to initialize the page here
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

        ''' <summary>
        ''' Called whenever the grid needs rows; the query and connection are rebuilt on every call
        ''' rather than kept between requests.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb")

            Dim SelectCommand As String = "SELECT CustomerID, Country, City, CompanyName, ContactName, ContactTitle, PostalCode FROM Customers"

            Dim Connection As New JetOleDb.OleDbConnection(connectionString)
            Dim Adapter As New JetOleDb.OleDbDataAdapter

            Adapter.SelectCommand = New OleDbCommand(SelectCommand, Connection)
            Dim DataSet1 As New DataSet
            ' Opening before the Try means Close runs only for a connection that actually opened;
            ' Finally closes it even if Fill fails.
            Connection.Open()
            Try
                Adapter.Fill(DataSet1)
            Finally
                Connection.Close()
            End Try

            ' Fill places the select's result in the first table of the DataSet.
            RadGrid1.DataSource = DataSet1.Tables(0)

        End Sub


    End Class
End Namespace
