Imports System
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Client.GridInFrames
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' InitializeComponent is empty, so this override only adds the base page initialization.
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
