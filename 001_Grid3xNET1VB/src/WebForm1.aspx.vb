Imports Telerik.WebControls
Imports Telerik.WebControls.GridMultiCom
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.OleDb


Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The table is queried again each time the grid asks for data.
    ''' </summary>
    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        Me.RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT LastName From Employees")
    End Sub

    Private Sub RadGrid1_ItemCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemCreated
        ' ItemCreated also runs when items are rebuilt on postback, so this block runs each time
        ' the insert item is created.
        If (TypeOf e.Item Is GridEditableItem AndAlso e.Item.IsInEditMode) Then

            ' Only the insert form gets the handler, not rows being edited.
            If (e.Item.OwnerTableView.IsItemInserted) Then
				Dim editableItem As GridEditableItem = CType(e.Item,GridEditableItem)
                ' CType throws if the first control in the LastName cell is not a TextBox.
                Dim lastNameBox As TextBox = CType(editableItem("LastName").Controls(0), TextBox)
                ' UniqueID is the name the browser posts. The global is set first, and
                ' AttachOnChangeHandler must already be defined when this inline script runs.
                RadGrid1.Controls.Add(New LiteralControl("<script type='text/javascript'>window['LastNameBoxName'] = '" & lastNameBox.UniqueID & "'; AttachOnChangeHandler();</script>"))
            End If
        End If
    End Sub
End Class
