' Binds RadGrid1 to Customers, with Orders and Order Details as its first detail table and that
' table's first detail table. NeedDataSource sets the master source only for non-detail requests
' but always resets both detail sources.
Namespace Hierarchy.HierarchyLoadModeMixed
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        If (Not e.IsFromDetailTable) Then
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Customers")
        End If
        ' This is unguarded, so detail-table requests also refill both detail levels.
        RadGrid1.MasterTableView.DetailTables(0).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Orders")
        RadGrid1.MasterTableView.DetailTables(0).DetailTables(0).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")
    End Sub
End Class
End Namespace
