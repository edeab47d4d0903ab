' Shows two grids filled from the same customer query and lets the user set how transparent their
' loading templates are. Both grids share one NeedDataSource handler. Button2 applies the number
' in TextBox1 to both grids at once.
Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid


Namespace AJAX.LoadingTemplate
	Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents Button1 As System.Web.UI.WebControls.Button
		Protected WithEvents Label1 As System.Web.UI.WebControls.Label
		Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
		Protected WithEvents Button2 As System.Web.UI.WebControls.Button
		Protected WithEvents RangeValidator1 As System.Web.UI.WebControls.RangeValidator
		Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid
		Protected WithEvents RadGrid2 As Telerik.WebControls.RadGrid
		''' <summary>
		''' Casting source, instead of naming a grid, lets this one handler feed whichever of the
		''' two grids asks.
		''' </summary>
		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource, RadGrid2.NeedDataSource
			DirectCast(source, RadGrid).DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")

		End Sub


        Private Sub InitializeComponent()

        End Sub

		Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
			Dim value As Integer
			' A number outside RangeValidator1's range, text that is no number, or an empty box
			' (which the validator lets through) changes nothing. Trim first drops surrounding
			' spaces.
			If Not Page.IsValid OrElse Not Integer.TryParse(TextBox1.Text.Trim, value) Then Return
			RadGrid1.LoadingTemplateTransparency = value
			RadGrid2.LoadingTemplateTransparency = value
		End Sub

	End Class

End Namespace
