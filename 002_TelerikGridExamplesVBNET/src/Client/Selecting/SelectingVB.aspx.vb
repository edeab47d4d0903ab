' Code-behind showing row selection in two grids bound to the same top-10 customer query.
' Page_Init loads the checkboxes from RadGrid1's selection settings on every request. The shared
' CheckedChanged handler then applies each changed box by its ID. CheckBox1 and CheckBox3 affect
' only RadGrid1, while CheckBox2 sets multi-row selection on both grids.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid
Imports Telerik.WebControls

Namespace Client.Selecting
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button
    Protected WithEvents CheckBox3 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblClientSelectColumn As Global.System.Web.UI.WebControls.Label
    Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CheckBox1 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents RadGrid2 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid

    ''' <summary>
    ''' Matches on ID strings; an ID with no Case does nothing.
    ''' </summary>
    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged
        Select CType(sender, CheckBox).ID
            Case "CheckBox1"
                RadGrid1.ClientSettings.Selecting.AllowRowSelect = CheckBox1.Checked
            Case "CheckBox2"
                RadGrid1.AllowMultiRowSelection = CheckBox2.Checked
                RadGrid2.AllowMultiRowSelection = CheckBox2.Checked
                ' Only RadGrid2 is rebound after this change, which makes it fetch its data again
                ' through NeedDataSource. RadGrid1 is not rebound here.
                RadGrid2.Rebind()
            Case "CheckBox3"
                RadGrid1.ClientSettings.Selecting.EnableDragToSelectRows = CheckBox3.Checked
        End Select
    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' setting checkboxes in proper state
        CheckBox1.Checked = RadGrid1.ClientSettings.Selecting.AllowRowSelect
        ' CheckBox2 reflects only RadGrid1's AllowMultiRowSelection; RadGrid2's value is never
        ' read.
        CheckBox2.Checked = RadGrid1.AllowMultiRowSelection
        CheckBox3.Checked = RadGrid1.ClientSettings.Selecting.EnableDragToSelectRows
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        ' TOP 10 keeps each grid to at most ten rows.
        RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT TOP 10 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub RadGrid2_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid2.NeedDataSource
        RadGrid2.DataSource = DataSourceHelperVB.GetDataTable("SELECT TOP 10 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub InitializeComponent()

    End Sub

End Class
End Namespace
