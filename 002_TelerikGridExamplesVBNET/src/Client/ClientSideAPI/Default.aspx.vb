' Lets three checkboxes switch the grid's client-side column reordering and resizing options on a
' postback. Page_Init first copies the grid's settings into the boxes, so each box starts from the
' grid's configured value. CheckedChanged then writes the changed box's state back to the one
' setting it controls.
Namespace Client.ClientSideAPI
    Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged
            ' One handler serves all three boxes, so the sender's ID picks which setting to
            ' update.
            Select Case DirectCast(sender, CheckBox).ID
                Case "CheckBox1"
                    RadGrid1.ClientSettings.ReorderColumnsOnClient = CheckBox1.Checked
                Case "CheckBox2"
                    RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize = CheckBox2.Checked
                Case "CheckBox3"
                    RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize = CheckBox3.Checked

            End Select
        End Sub

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
        End Sub

        Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Init
            CheckBox1.Checked = RadGrid1.ClientSettings.ReorderColumnsOnClient
            CheckBox2.Checked = RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize
            CheckBox3.Checked = RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize
        End Sub
    End Class
End Namespace
