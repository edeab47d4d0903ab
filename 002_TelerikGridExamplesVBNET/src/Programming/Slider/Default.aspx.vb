' Switches the grid between pager modes from a drop-down and loads orders from an Access file to
' suit each mode. In Slider mode custom paging is turned on and only the rows for the current page
' are queried by ID. Other modes load a fixed top set of rows and let the grid page them itself.
' The mode handler changes pager settings and rebinds, which asks for data again, so the query
' follows the drop-down.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid


Namespace Programming.Slider
	Partial Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		''' <summary>
		''' In Slider mode only one page is fetched, by ID range, because custom paging is on. For
		''' example, page index 2 with PageSize 15 asks for IDs 31 to 45.
		''' </summary>
		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			If (ddlPagerMode.SelectedItem.Value = "Slider") Then
				RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT [OrderID], [ProductID], [Quantity], [Discount] FROM [LargeOrderDetails] WHERE ID BETWEEN " & RadGrid1.CurrentPageIndex * RadGrid1.PageSize + 1 & " AND  " & (RadGrid1.CurrentPageIndex + 1) * RadGrid1.PageSize, "~/Grid/Data/Access/db1.mdb")
			Else
				' Without custom paging the grid pages these 200 rows in memory.
				RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT TOP 200 [OrderID], [ProductID], [Quantity], [Discount] FROM [LargeOrderDetails]", "~/Grid/Data/Access/db1.mdb")
			End If
		End Sub

		Protected Sub ddlPagerMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlPagerMode.SelectedIndexChanged
			Dim PagerMode As String = ddlPagerMode.SelectedItem.Value

			If PagerMode = "Slider" Then
				RadGrid1.MasterTableView.PagerStyle.Mode = GridPagerMode.Slider
				RadGrid1.MasterTableView.AllowCustomPaging = True
				' This page size feeds the ID range computed in NeedDataSource.
				RadGrid1.MasterTableView.PageSize = 15
			ElseIf PagerMode = "Advanced" Then
				RadGrid1.MasterTableView.PagerStyle.Mode = GridPagerMode.Advanced
				' The non-Slider modes keep whatever page size the grid already has.
				RadGrid1.MasterTableView.AllowCustomPaging = False
			ElseIf PagerMode = "NextPrevNumericAndAdvanced" Then
				RadGrid1.MasterTableView.PagerStyle.Mode = GridPagerMode.NextPrevNumericAndAdvanced
				RadGrid1.MasterTableView.AllowCustomPaging = False
			End If

			RadGrid1.MasterTableView.Rebind()

		End Sub

#Region "Web Form Designer Generated Code"

		'This call is required by the Web Form Designer.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

		End Sub
#End Region

	End Class
End Namespace
