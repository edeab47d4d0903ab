Imports System.Web.UI

Namespace Client.GridInModalDialogs
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' No handlers are wired here; only the base page initialization runs.
    ''' </summary>
    Protected Overloads Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the Web Form Designer.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

End Class
End Namespace
