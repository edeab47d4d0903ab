' Fills the page's grid with customer rows whenever it raises NeedDataSource, passing the query to
' the shared Access helper.
Imports Telerik.WebControls
Imports Telerik.QuickStart
Imports System.Data.OleDb


Namespace Styles.ColorSchemes.Classic
Public MustInherit Class DefaultVB
	Inherits Telerik.QuickStart.XhtmlPage
	Protected WithEvents RadGrid1 As RadGrid

	Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
		' TOP 20 caps the result, so paging and sorting only ever work over the first twenty
		' customers.
		RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT TOP 20 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
	End Sub
End Class
End Namespace
