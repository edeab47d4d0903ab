' Supplies the page's grid with all customers on each NeedDataSource event, using the shared
' Access helper for the query.
Imports Telerik.WebControls
Imports Telerik.QuickStart
Imports System.Data.OleDb


Namespace Styles.ColorSchemes.Lime
Public MustInherit Class DefaultVB
	Inherits Telerik.QuickStart.XhtmlPage
	Protected WithEvents RadGrid1 As RadGrid

	Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
		' A new DataTable is built on every request that triggers rebinding, so nothing is cached
		' between postbacks.
		RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
	End Sub
End Class
End Namespace
