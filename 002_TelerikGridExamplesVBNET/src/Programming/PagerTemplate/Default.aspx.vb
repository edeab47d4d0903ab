' Binds the grid to a customer query whenever it asks for data, and handles a custom pager
' command. That command jumps to the page number typed into a text box inside the pager item.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.PagerTemplate
	Partial Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
		End Sub

		Private Sub RadGrid1_ItemCommand(ByVal sender As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid1.ItemCommand
			If e.CommandName = "CustomChangePage" Then
				Dim number As String = CType(e.Item.FindControl("tbPageNumber"), TextBox).Text

                ' Starting from the current page means blank or unparsable input leaves the index
                ' as it was, so no rebind happens.
                Dim pageIndex As Integer = e.Item.OwnerTableView.CurrentPageIndex
				If Not (number.Trim() Is String.Empty) Then
					Try
					' The text box is one-based, so typing 3 gives index 2.
					pageIndex = Integer.Parse(number) - 1
					Catch 
					End Try
				End If

				If e.Item.OwnerTableView.CurrentPageIndex <> pageIndex Then
					e.Item.OwnerTableView.CurrentPageIndex = pageIndex
					e.Item.OwnerTableView.Rebind()
				End If
			End If
		End Sub
	End Class
End Namespace
