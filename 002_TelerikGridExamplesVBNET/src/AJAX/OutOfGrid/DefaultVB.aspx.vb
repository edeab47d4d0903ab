' Binds a customer grid and lets a command from outside the grid reset its view. A postback from
' the grid with exactly "ResetAndRebind" as its argument returns to the first page and drops
' sorting and grouping before rebinding.
Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace AJAX.OutOfGrid
	Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid

		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
			RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")

		End Sub

		Protected Overrides Sub RaisePostBackEvent(ByVal source As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
			MyBase.RaisePostBackEvent(source, eventArgument)
			If TypeOf source Is RadGrid Then
				Select Case eventArgument
					Case "ResetAndRebind"
						Me.RadGrid1.MasterTableView.CurrentPageIndex = 0
						Me.RadGrid1.MasterTableView.SortExpressions.Clear()
						Me.RadGrid1.MasterTableView.GroupByExpressions.Clear()
						' This comes after the clears, so the reloaded data shows the reset view.
						' The rebind raises NeedDataSource, which queries again.
						Me.RadGrid1.Rebind()
				End Select
			End If

		End Sub

        Private Sub InitializeComponent()

        End Sub

        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

    End Class

End Namespace
