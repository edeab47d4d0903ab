' Shows one self-referencing table, read from a separate Access file, in RadGrid1. Each
' NeedDataSource call binds the whole table. The first request filters the master view to rows
' whose ParentID is 0. Column and item creation hide the ID and ParentID columns and the header
' row.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Telerik.WebControls

Imports Telerik.QuickStart.Grid

Namespace Hierarchy.SelfReferencing
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        ' The second argument picks the Access file, so this table does not come from the helper's
        ' other source.
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM SelfReferencing", "~/Grid/Data/Access/db1.mdb")
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            RadGrid1.MasterTableView.FilterExpression = "ParentID = 0"
        End If
    End Sub

    Private Sub RadGrid1_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridColumnCreatedEventArgs) Handles RadGrid1.ColumnCreated
        ' Only columns bound to these two fields are hidden; the fields stay in the data, so the
        ' filter can still use ParentID.
        If e.Column.IsBoundToFieldName("ID") OrElse e.Column.IsBoundToFieldName("ParentID") Then
            e.Column.Visible = False
        End If
    End Sub

    Private Sub RadGrid1_ItemCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemCreated
        If TypeOf e.Item Is GridHeaderItem Then
            ' Header items keep their place in the control tree but get an inline display:none, so
            ' headers are hidden rather than removed.
            e.Item.Style("display") = "none"
        End If
    End Sub

End Class
End Namespace
