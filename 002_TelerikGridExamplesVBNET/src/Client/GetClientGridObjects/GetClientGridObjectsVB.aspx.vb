' Code-behind for a page with four RadGrid controls, each filled from the same customer query. The
' NeedDataSource handlers are attached by hand in InitializeComponent, which OnInit calls before
' the base OnInit. Each handler sets only its own grid's DataSource, so the four grids hold
' separate tables built from the same SQL.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Client.GetClientGridObjects
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected Button1 As Global.System.Web.UI.WebControls.Button
    Protected RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected RadGrid2 As Global.Telerik.WebControls.RadGrid
    Protected RadGrid3 As Global.Telerik.WebControls.RadGrid
    Protected RadGrid4 As Global.Telerik.WebControls.RadGrid

    Private Sub InitializeComponent()
        AddHandler RadGrid1.NeedDataSource, AddressOf RadGrid1_NeedDataSource
        AddHandler RadGrid2.NeedDataSource, AddressOf RadGrid2_NeedDataSource
        AddHandler RadGrid3.NeedDataSource, AddressOf RadGrid3_NeedDataSource
        AddHandler RadGrid4.NeedDataSource, AddressOf RadGrid4_NeedDataSource
    End Sub

    Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the Web Form Designer.
        '
        InitializeComponent()
        ' The handlers are attached first and the base initialization runs after. Keep this order
        ' so the grids' data events are wired before the rest of the page life cycle.
        MyBase.OnInit(e)
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)
        ' Each grid gets its own table from an identical query, so editing the column list here
        ' changes only RadGrid1.
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub RadGrid2_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)
        RadGrid2.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub RadGrid3_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)
        RadGrid3.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub RadGrid4_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)
        RadGrid4.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub
End Class
End Namespace
