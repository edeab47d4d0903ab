' Both grids share one data handler, which casts the sender so each grid gets its own copy of the
' order details table.
Imports System.Data.SqlClient

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.SEOPaging
	Partial Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource, RadGrid2.NeedDataSource
			CType(source, RadGrid).DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")
		End Sub
	End Class
End Namespace
