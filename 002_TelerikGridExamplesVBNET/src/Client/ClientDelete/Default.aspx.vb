' Keeps the Order Details table in session state, so rows deleted through the grid stay deleted
' across postbacks without touching the database. NeedDataSource and the delete handler both go
' through OrderDetailsTable, so the next rebind shows the reduced table.
Imports Telerik.WebControls

Namespace Client.ClientDelete
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = OrderDetailsTable
    End Sub


    Public ReadOnly Property OrderDetailsTable() As DataTable
        Get
            Dim dt As DataTable = DirectCast(Me.Session("OrderDetailsTable"), DataTable)
            ' The table is loaded once per session, and later requests reuse the same DataTable,
            ' which is what lets removals persist.
            If dt Is Nothing Then
                dt = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")
                Me.Session("OrderDetailsTable") = dt
            End If
            Return dt
        End Get
    End Property

    Private Sub DeleteItem(ByVal editedItem As GridEditableItem)
        Dim srcTable As DataTable
        srcTable = Me.OrderDetailsTable
        '   load origin row from  base table (orginal row)
        Dim rows() As DataRow = srcTable.Select("OrderID = " & editedItem.GetDataKeyValue("OrderID").ToString() & " AND ProductID = " + editedItem.GetDataKeyValue("ProductID").ToString())
        ' The row is found by its two data keys, OrderID and ProductID; zero or several matches
        ' leave the table unchanged.
        If rows.Length <> 1 Then
            Return
        End If
        srcTable.Rows.Remove(rows(0))
    End Sub

    Private Sub RadGrid1_DeleteCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid1.DeleteCommand
        DeleteItem(DirectCast(e.Item, GridEditableItem))
    End Sub

    Private Sub InitializeComponent()

    End Sub

End Class
End Namespace
