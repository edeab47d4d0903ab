' Code-behind whose only work is filling RadGrid1: the Handles clause wires NeedDataSource to bind
' the customer query. Keyboard behaviour is not set in this code.
Imports System.Web.UI

Namespace Client.KeyboardNavigation
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents Image1 As Global.System.Web.UI.WebControls.Image

    Private Sub InitializeComponent()

    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

End Class
End Namespace
