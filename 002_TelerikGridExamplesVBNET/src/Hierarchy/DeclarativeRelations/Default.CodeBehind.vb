' Feeds a three-level grid: customers in the master table, orders in its first detail table, and
' order lines in the table below that.
Imports System
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid
Imports Telerik.WebControls


Namespace Hierarchy.DeclarativeRelations
	Public MustInherit Class [DefaultVB]
		Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated "
		Protected WithEvents Button1 As System.Web.UI.WebControls.Button
		Protected WithEvents RadGrid1 As RadGrid

#End Region


		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

			' The master source is set only when the request does not come from a detail table;
			' both detail levels receive their full, unfiltered tables on every call.
			If (Not (e.IsFromDetailTable)) Then
				RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
			End If
			Me.RadGrid1.MasterTableView.DetailTables(0).DataSource = DataSourceHelperVB.GetDataTable("SELECT OrderID, CustomerID, OrderDate FROM Orders")

			RadGrid1.MasterTableView.DetailTables(0).DetailTables(0).DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")


		End Sub

	End Class
End Namespace
