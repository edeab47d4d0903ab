' An empty page class. The only hook is Page_Init calling an empty InitializeComponent, and
' Page_Load does nothing, so the page holds no state or logic.
Imports Telerik.GridExamplesVBNET
Namespace Global.Telerik.GridExamples.Grid.Examples.Overview
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        ' CODEGEN: This method call is required by the Web Form Designer
        Me.InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
End Namespace
