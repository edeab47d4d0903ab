' Fills RadGrid1 with customer rows, including a Bool column, read straight from a database file
' whenever the grid asks for data. It hands a cached two-item True/False list to each drop-down
' column editor the grid creates. A button exports the grid's master table to an Excel file.
Namespace GeneralFeatures.ColumnTypes
Partial Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private _boolList As Collections.ArrayList

    ''' <summary>
    ''' Builds the list only on the first call. Later calls on the same page instance return that
    ''' same ArrayList, so every drop-down editor created in one request shares one list.
    ''' </summary>
    Protected Function GetList() As Collections.ArrayList
        If _boolList Is Nothing Then
            _boolList = New Collections.ArrayList()
            _boolList.Add(New System.Web.UI.WebControls.ListItem("True"))
            _boolList.Add(New System.Web.UI.WebControls.ListItem("False"))
        End If
        Return _boolList
    End Function

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

        Dim myConnection As New JetOleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
        Dim myAdapter As New JetOleDb.OleDbDataAdapter()
        myAdapter.SelectCommand = New JetOleDb.OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode, Bool FROM Customers", myConnection)
        Dim tbl As New DataTable
        ' Open happens before the Try, so Close in the Finally runs only after a successful Open.
        ' It also runs even when Fill throws.
        myConnection.Open()
        Try
            myAdapter.Fill(tbl)
        Finally
            myConnection.Close()
        End Try
        ' The table is already filled and the connection closed here, so the grid binds to data
        ' held in memory.
        RadGrid1.DataSource = tbl

    End Sub

    Private Sub RadGrid1_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadGrid1.PreRender

    End Sub

    Private Sub RadGrid1_CreateColumnEditor(ByVal sender As Object, ByVal e As Telerik.WebControls.GridCreateColumnEditorEventArgs) Handles RadGrid1.CreateColumnEditor
        ' Only drop-down editors get the True/False items; any other editor type keeps its own
        ' defaults.
        If TypeOf e.ColumnEditor Is Telerik.WebControls.GridDropDownColumnEditor Then
            Dim dropDownEditor As Telerik.WebControls.GridDropDownColumnEditor = CType(e.ColumnEditor, Telerik.WebControls.GridDropDownColumnEditor)
            dropDownEditor.DataSource = GetList()
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        RadGrid1.MasterTableView.ExportToExcel("Export.xls")
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    Private Sub InitializeComponent()

    End Sub
End Class
End Namespace
