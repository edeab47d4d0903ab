' Shows the same three customer columns in a standard DataGrid and two RadGrids. The DataGrid is
' bound by hand, on the first load and after every page change. The RadGrids request their data
' through NeedDataSource instead.
Namespace GeneralFeatures.Migration
Partial Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The DataGrid is bound only on the first request. On postbacks it is not rebound here,
        ' and PageIndexChanged does the rebinding when the user pages.
        If Not IsPostBack Then
            DataGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers")
            DataGrid1.DataBind()
        End If
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers")     
    End Sub

    Private Sub RadGrid2_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid2.NeedDataSource
        RadGrid2.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers")
    End Sub

    Private Sub DataGrid1_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGrid1.PageIndexChanged
        ' The new page index must be set before DataBind, or the grid renders the old page. The
        ' table is fetched again because this page keeps no copy between requests.
        DataGrid1.CurrentPageIndex = e.NewPageIndex
        DataGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, ContactName, CompanyName FROM Customers")
        DataGrid1.DataBind()
    End Sub
End Class
End Namespace
