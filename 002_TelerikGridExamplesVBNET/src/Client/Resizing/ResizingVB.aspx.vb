' Code-behind that lets five checkboxes switch RadGrid1's client-side resizing options. Page_Init
' copies the grid's current resizing settings into the checkboxes. On postback, one shared
' CheckedChanged handler writes each changed box back to its matching setting, chosen by the
' sender's ID. The grid's rows come from the customer query in NeedDataSource.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid
Imports Telerik.WebControls

Namespace Client.Resizing
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents CheckBox4 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents CheckBox3 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CheckBox1 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CheckBox5 As Global.System.Web.UI.WebControls.CheckBox

    ''' <summary>
    ''' Dispatches on the control's ID string, so renaming a checkbox in markup without updating its
    ''' Case leaves that setting untouched. The event is raised only for boxes whose checked state
    ''' changed.
    ''' </summary>
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged
        Select CType(sender, CheckBox).ID
            Case "CheckBox1"
                RadGrid1.ClientSettings.Resizing.AllowColumnResize = CheckBox1.Checked
            Case "CheckBox2"
                RadGrid1.ClientSettings.Resizing.AllowRowResize = CheckBox2.Checked
            Case "CheckBox3"
                RadGrid1.ClientSettings.Resizing.EnableRealTimeResize = CheckBox3.Checked
            Case "CheckBox4"
                RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize = CheckBox4.Checked
            Case "CheckBox5"
                RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize = CheckBox5.Checked
        End Select
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    ''' <summary>
    ''' Runs on every request, not only the first, before posted values are applied, so each box
    ''' starts from the grid's resizing setting at Init time.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        CheckBox1.Checked = RadGrid1.ClientSettings.Resizing.AllowColumnResize
        CheckBox2.Checked = RadGrid1.ClientSettings.Resizing.AllowRowResize
        CheckBox3.Checked = RadGrid1.ClientSettings.Resizing.EnableRealTimeResize
        CheckBox4.Checked = RadGrid1.ClientSettings.Resizing.ResizeGridOnColumnResize
        CheckBox5.Checked = RadGrid1.ClientSettings.Resizing.ClipCellContentOnResize
    End Sub
End Class
End Namespace
