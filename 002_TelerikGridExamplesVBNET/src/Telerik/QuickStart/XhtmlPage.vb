Namespace Global.Telerik.QuickStart
	''' <summary>
	''' The base of every example page.
	''' </summary>
	Public Class XhtmlPage
		Inherits System.Web.UI.Page
	End Class
End Namespace
