' Binds a grid to a fixed list of nine strings. The source is set on every load, but DataBind runs
' only on the first request.
Namespace AJAX.RecreateScripts
	Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' Put user code to initialize the page here
			RadGrid1.DataSource = New String() {"Mazda1", "Mazda2", "Mazda3", "Nissan1", "Nissan2", "Nissan3", "Subaru1", "Subaru2", "Subaru3"}

			If Not Page.IsPostBack Then
				DataBind()
			End If
		End Sub

    End Class

End Namespace
