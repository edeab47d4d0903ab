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

Namespace DataEditing.MultiColumnEditForm
    Partial Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated Code "

        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()

        End Sub

        'NOTE: The following procedure is required by the Web Form Designer
        'It can be modified using the Web Form Designer.  
        'Do not modify it using the code editor.
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


#End Region

        ''' <summary>
        ''' The whole Employees table is read from the Access file each time the grid asks for data.
        ''' No copy is kept between requests.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

            Dim nwind As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
            Dim oleDA As OleDbDataAdapter = New OleDbDataAdapter()
            oleDA.SelectCommand = New OleDbCommand("SELECT * FROM Employees", nwind)

            Dim dt As DataTable = New DataTable()

            ' The connection is closed in Finally, so a failed Fill still releases the database
            ' file.
            nwind.Open()
            Try
                oleDA.Fill(dt)
            Finally
                nwind.Close()
            End Try

            RadGrid1.DataSource = dt

        End Sub

        Private Sub RadGrid1_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadGrid1.PreRender
            If Not Page.IsPostBack Then
                ' Items(1) is the second row, so the first page must bind at least two rows. This
                ' runs only on the first load, so later postbacks keep the edit state the user
                ' picked.
                RadGrid1.MasterTableView.Items(1).Edit = True 'Selectively set a particular item to Edit mode
                ' Rebinding makes the row render in edit mode in this same request.
                RadGrid1.MasterTableView.Rebind()
            End If
        End Sub

End Class
End Namespace
