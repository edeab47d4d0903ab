' Shows how the grid's data persistence mode affects its ViewState size. A drop-down picks whether
' the bound invoice rows are kept in ViewState, and the size is printed on a label as the page
' renders.
Imports System.Data.SqlClient

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.ViewState
	Partial Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT TOP 600 * FROM Invoices")
		End Sub

		Private Sub DropDownList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DropDownList1.SelectedIndexChanged
			If (DropDownList1.SelectedItem.Value = "Yes") Then
				RadGrid1.MasterTableView.DataSourcePersistenceMode = GridDataSourcePersistenceMode.ViewState
			Else
				RadGrid1.MasterTableView.DataSourcePersistenceMode = GridDataSourcePersistenceMode.NoPersistence
			End If
			' Rebinding right away makes the new mode apply to the data shown on this response.
			RadGrid1.MasterTableView.Rebind()
		End Sub

		Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)
			' This is set during Render so the size reflects the state after all events have run.
			Me.Label1.Text = "r.a.d.<b>grid</b>'s ViewState size is " & Me.RadGrid1.ViewStateSize
			MyBase.Render(writer)
		End Sub

		Private Sub RadGrid1_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridColumnCreatedEventArgs) Handles RadGrid1.ColumnCreated
			' Every auto-created column gets a fixed 200-pixel header width.
			e.Column.HeaderStyle.Width = System.Web.UI.WebControls.Unit.Pixel(200)
		End Sub
	End Class
End Namespace
