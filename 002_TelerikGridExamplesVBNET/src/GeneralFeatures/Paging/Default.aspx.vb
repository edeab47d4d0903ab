' Binds four RadGrids. Grids 1 to 3 load six customer columns on demand. RadGrid4 replaces its
' pager with letter links A–Z that filter contact names by their first letter. The current table
' for RadGrid4 is kept in ViewState under "GridSource": NeedDataSource reuses it on later
' requests, and ItemCommand overwrites it before calling Rebind, so the filter set by the last
' letter clicked persists across postbacks until another letter or ShowAll changes it.
Imports System.Web.UI
Imports System.Web.UI.WebControls
Namespace GeneralFeatures.Paging
Partial Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()

    End Sub
    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub RadGrid2_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid2.NeedDataSource
        RadGrid2.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub Radgrid3_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid3.NeedDataSource
        RadGrid3.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub Radgrid4_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid4.NeedDataSource
        ' On the first request the key is empty, so the full name list is loaded and stored. Later
        ' requests read the stored table, which keeps the last letter filter in place.
        If Me.ViewState("GridSource") Is Nothing Then
            RadGrid4.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT ContactName FROM Customers")
            ViewState("GridSource") = RadGrid4.DataSource
        Else
            RadGrid4.DataSource = ViewState("GridSource")
        End If
    End Sub

    Private Sub RadGrid4_ItemCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid4.ItemCommand

        ' "alpha" comes from the pager links, and its argument is one letter. For example, "B"
        ' builds LIKE 'B%', which matches names starting with B. Doubling any single quote keeps
        ' the argument inside the SQL string literal.
        If e.CommandName = "alpha" Then
            ViewState("GridSource") = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT ContactName FROM Customers WHERE ContactName LIKE '" & Replace(CStr(e.CommandArgument), "'", "''") & "%'")
            RadGrid4.MasterTableView.Rebind()
        End If
        ' Restores the unfiltered list. Commands with any other name leave the stored source as it
        ' is.
        If e.CommandName = "ShowAll" Then
            ViewState("GridSource") = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT ContactName FROM Customers")
            RadGrid4.MasterTableView.Rebind()
        End If
    End Sub

    Private Sub RadGrid4_ItemCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid4.ItemCreated
        If TypeOf e.Item Is Telerik.WebControls.GridPagerItem Then
            Dim pager As Telerik.WebControls.GridPagerItem = CType(e.Item, Telerik.WebControls.GridPagerItem)
            ' Removes the pager's default content so that only the letter links appear in the
            ' cell.
            pager.PagerContentCell.Controls.Clear()
            Dim i As Integer
            ' Codes 65 to 90 become "A" through "Z" via ChrW. That gives 26 link buttons, each
            ' followed by a literal space.
            For i = 65 To 90
                Dim pagerButton As New System.Web.UI.WebControls.LinkButton
                Dim literal As New System.Web.UI.LiteralControl
                literal.Text = " "
                pagerButton.Text = "" & ChrW(i)
                pagerButton.CommandName = "alpha"
                ' Each link posts back with command "alpha" and its letter. The command reaches
                ' RadGrid4_ItemCommand, which filters on that letter.
                pagerButton.CommandArgument = "" & ChrW(i)
                pager.PagerContentCell.Controls.Add(pagerButton)
                pager.PagerContentCell.Controls.Add(literal)
            Next
        End If
    End Sub
End Class
End Namespace
