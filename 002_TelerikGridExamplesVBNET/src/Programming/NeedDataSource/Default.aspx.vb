Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.NeedDataSource
    Partial Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        ''' <summary>
        ''' Supplies the grid's rows whenever it raises NeedDataSource, by running a fixed query for
        ''' six customer columns through the shared helper.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            ' Only DataSource is assigned here; the grid binds the result itself after this event.
            RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
        End Sub
    End Class
End Namespace
