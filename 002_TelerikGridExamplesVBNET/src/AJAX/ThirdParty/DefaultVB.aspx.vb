' Binds a grid to five empty strings, which gives five rows. The source is set on every load but
' bound only on the first request.
Namespace AJAX.ThirdParty
	Public MustInherit Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

		Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid

		Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
			' Put user code to initialize the page here
			RadGrid1.DataSource = New String() {"", "", "", "", ""}

			If Not Page.IsPostBack Then
				DataBind()
			End If
		End Sub

    End Class

End Namespace
