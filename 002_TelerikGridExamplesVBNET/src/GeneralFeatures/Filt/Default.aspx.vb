Namespace GeneralFeatures.Filt
Partial Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Private designerPlaceholderDeclaration As System.Object

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sums prices across ItemDataBound calls within one request; the footer reads it, so data
    ''' items must be bound before the footer.
    ''' </summary>
    Private total As Decimal

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM Products")


    End Sub

    Private Sub RadGrid1_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemDataBound

        If TypeOf e.Item Is Telerik.WebControls.GridDataItem Then
            Dim dataBoundItem As Telerik.WebControls.GridDataItem = CType(e.Item, Telerik.WebControls.GridDataItem)
            ' A cell whose text does not parse, such as an empty one, adds nothing to the total.
            Try
                Dim price As Decimal = Decimal.Parse(dataBoundItem("UnitPrice").Text)
                total += price
            Catch
            End Try
        End If

        If TypeOf e.Item Is Telerik.WebControls.GridFooterItem Then
            Dim item As Telerik.WebControls.GridFooterItem = CType(e.Item, Telerik.WebControls.GridFooterItem)
            ' The dollar sign is fixed text. For example, prices 18.00 and 19.50 give "$37.50".
            item("UnitPrice").Text = String.Format("${0}", total)

        End If

    End Sub
End Class
End Namespace
