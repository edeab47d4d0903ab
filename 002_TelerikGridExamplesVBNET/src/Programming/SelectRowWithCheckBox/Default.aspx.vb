' Keeps grid row selection and a template column check box in step. Checking a box selects its
' row, and before each data row renders, its box is reset to match the row's selection.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.SelectRowWithCheckBox
	Partial Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
		End Sub

		Protected Sub ToggleRowSelection(ByVal sender As Object, ByVal e As EventArgs)
			' The check box sits in a cell whose parent is the grid item, hence the two Parent
			' steps.
			CType(CType(sender, CheckBox).Parent.Parent, GridItem).Selected = CType(sender, CheckBox).Checked
		End Sub

		Private Sub RadGrid1_ItemCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemCreated
			If (TypeOf (e.Item) Is GridDataItem) Then
				' The handler is attached in ItemCreated so that data rows rebuilt on postback
				' also get it.
				AddHandler e.Item.PreRender, AddressOf RadGrid1_ItemPreRender
			End If
		End Sub

		Protected Sub RadGrid1_ItemPreRender(ByVal sender As Object, ByVal e As EventArgs)
			CType(CType(sender, GridDataItem)("CheckBoxTemplateColumn").FindControl("CheckBox1"), CheckBox).Checked = CType(sender, GridDataItem).Selected
		End Sub
	End Class
End Namespace
