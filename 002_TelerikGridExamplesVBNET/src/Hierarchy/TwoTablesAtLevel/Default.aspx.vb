' Binds Orders at the master level and gives the master view two sibling detail tables, Customers
' and an Employees column subset. The master source is set only for non-detail requests, while
' both detail sources are reassigned on every NeedDataSource call.
Imports Telerik.WebControls
Namespace Hierarchy.TwoTablesAtLevel
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
    Protected WithEvents Button1 As Global.System.Web.UI.WebControls.Button

   Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

        If (Not e.IsFromDetailTable) Then
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Orders")

        End If
        RadGrid1.MasterTableView.DetailTables(0).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Customers")
        ' Index 1 requires a second detail table at the same level as the first. Only the listed
        ' Employees columns are fetched.
        RadGrid1.MasterTableView.DetailTables(1).DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT EmployeeID, LastName, FirstName, Title, TitleOfCourtesy, BirthDate, HireDate FROM Employees")
    End Sub

End Class
End Namespace
