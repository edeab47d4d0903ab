' Code-behind that only supplies data: RadGrid1's NeedDataSource handler, wired by the Handles
' clause, binds the customer query whenever the grid asks for its source.
Imports System.Web.UI

Namespace Client.Keys
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

End Class
End Namespace
