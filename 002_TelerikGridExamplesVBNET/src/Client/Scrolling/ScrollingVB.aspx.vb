' Code-behind that lets the user change RadGrid1's scrolling, header, footer and pager position on
' the server. On the first request, Page_Init fills DropDownList1 with three pager positions and
' sets it and four checkboxes from the grid's current state. On later requests, CheckedChanged and
' DropDownListChanged push any changed control back into the grid. The dropdown indices 0, 1 and 2
' must stay in the same order as Top, Bottom and TopAndBottom in both mappings.
Imports System
Imports System.Collections
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid
Imports Telerik.WebControls

Namespace Client.Scrolling
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents CheckBox1 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents CheckBox3 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents DropDownList1 As Global.System.Web.UI.WebControls.DropDownList
    Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents CheckBox4 As Global.System.Web.UI.WebControls.CheckBox
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

    Private Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged
        Select CType(sender, CheckBox).ID
            Case "CheckBox1"
                RadGrid1.ClientSettings.Scrolling.AllowScroll = CheckBox1.Checked
            Case "CheckBox2"
                RadGrid1.ClientSettings.Scrolling.UseStaticHeaders = CheckBox2.Checked
            Case "CheckBox3"
                ' CheckBox3 and CheckBox4 act on the grid's own ShowHeader and ShowFooter, not on
                ' ClientSettings.
                RadGrid1.ShowHeader = CheckBox3.Checked
            Case "CheckBox4"
                RadGrid1.ShowFooter = CheckBox4.Checked
        End Select
    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' Only on the first request; on postbacks the controls are left for view state and posted
        ' values to restore.
        If Not IsPostBack Then

            ' populating dropdown with pager position values
            Dim PagerPositions As New ArrayList()
            PagerPositions.Add("Top")
            PagerPositions.Add("Bottom")
            ' The order of adding fixes the indices: Top is 0, Bottom 1 and TopAndBottom 2. These
            ' must match both Select Case blocks below and in DropDownListChanged.
            PagerPositions.Add("TopAndBottom")

            DropDownList1.DataSource = PagerPositions
            DropDownList1.DataBind()

            ' selecting current pager position
            Select Case RadGrid1.MasterTableView.PagerStyle.Position
                ' A position outside these three cases leaves the list on its default first item
                ' after binding, which shows Top.
                Case GridPagerPosition.Top
                    DropDownList1.SelectedIndex = 0
                Case GridPagerPosition.Bottom
                    DropDownList1.SelectedIndex = 1
                Case GridPagerPosition.TopAndBottom
                    DropDownList1.SelectedIndex = 2
            End Select

            ' setting checkboxes in proper state
            CheckBox1.Checked = RadGrid1.ClientSettings.Scrolling.AllowScroll
            CheckBox2.Checked = RadGrid1.ClientSettings.Scrolling.UseStaticHeaders
            CheckBox3.Checked = RadGrid1.ShowHeader
            CheckBox4.Checked = RadGrid1.ShowFooter

        End If
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    ''' <summary>
    ''' Example: choosing "Bottom" posts index 1, which maps to GridPagerPosition.Bottom. An index
    ''' that matches no case leaves the pager position unchanged.
    ''' </summary>
    Private Sub DropDownListChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownList1.SelectedIndexChanged
        ' setting pager position according to dropdown selection
        Select CType(sender, DropDownList).SelectedIndex
            Case 0
                RadGrid1.MasterTableView.PagerStyle.Position = GridPagerPosition.Top
            Case 1
                RadGrid1.MasterTableView.PagerStyle.Position = GridPagerPosition.Bottom
            Case 2
                RadGrid1.MasterTableView.PagerStyle.Position = GridPagerPosition.TopAndBottom
        End Select
    End Sub
End Class
End Namespace
