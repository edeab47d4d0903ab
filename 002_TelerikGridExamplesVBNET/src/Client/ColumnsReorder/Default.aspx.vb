' Two checkboxes control whether the grid lets users reorder columns and whether that reordering
' happens on the client. Page_Init seeds each box from the grid's current setting, and
' CheckedChanged writes the changed box back to its setting.
Namespace Client.ColumnsReorder
    Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged, CheckBox1.CheckedChanged
            ' One handler serves both boxes, so the sender's ID tells them apart.
            Select Case DirectCast(sender, CheckBox).ID
                Case "CheckBox1"
                    RadGrid1.ClientSettings.AllowColumnsReorder = CheckBox1.Checked
                Case "CheckBox2"
                    RadGrid1.ClientSettings.ReorderColumnsOnClient = CheckBox2.Checked
            End Select
        End Sub

        Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
            CheckBox1.Checked = RadGrid1.ClientSettings.AllowColumnsReorder
            CheckBox2.Checked = RadGrid1.ClientSettings.ReorderColumnsOnClient
        End Sub

        ''' <summary>
        ''' Supplies the Customers columns whenever the grid needs data.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
        End Sub
    End Class
End Namespace
