' Fills a customer grid from a database query each time it asks for data. The handler sets the
' source on the grid that raised the event, taken from source.
Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace AJAX.RequestEvents
	Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			DirectCast(source, RadGrid).DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
		End Sub
	End Class

End Namespace
