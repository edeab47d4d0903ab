' Feeds RadGrid1 a three-level hierarchy of Customers, Orders and Order Details, and selects an
' item on the first request. NeedDataSource loads Customers only when the request is not for a
' detail table. It reassigns both nested detail sources on every call.
Namespace Hierarchy.FilteringDetailTables
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        If (Not e.IsFromDetailTable) Then
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Customers")
        End If
        ' Only the master assignment is guarded, so both detail levels get fresh tables even on
        ' detail-table requests.
        RadGrid1.MasterTableView.DetailTables(0).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Orders")
        RadGrid1.MasterTableView.DetailTables(0).DetailTables(0).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            ' This runs only on the initial request, so postbacks skip it. The five integers go in
            ' as one entry.
            RadGrid1.SelectedIndexes.Add(New Integer() {1, 0, 1, 0, 1})
        End If
    End Sub

End Class
End Namespace
