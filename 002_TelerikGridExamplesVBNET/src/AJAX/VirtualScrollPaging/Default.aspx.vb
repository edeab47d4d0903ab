Namespace AJAX.VirtualScrollPaging
    Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        ''' <summary>
        ''' Only the current page is fetched, by ID range. Example: page index 2 with PageSize 50
        ''' gives "BETWEEN 101 AND 150"; BETWEEN includes both ends. The query relies on the ID
        ''' column of LargeOrderDetails, numbered from 1.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT [OrderID], [ProductID], [Quantity], [Discount] " & _
                                                                                        "FROM [LargeOrderDetails] " & _
                                                                                        "WHERE ID BETWEEN " & (RadGrid1.CurrentPageIndex * RadGrid1.PageSize + 1).ToString() & _
                                                                                        " AND  " & _
                                                                                        ((RadGrid1.CurrentPageIndex + 1) * RadGrid1.PageSize).ToString(), _
                                                                                        "~/Grid/Data/Access/db1.mdb")
        End Sub

#Region " Web Form Designer Generated Code "

        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

        End Sub
        ''' <summary>
        ''' InitializeComponent is empty, so the only handlers attached come from Handles clauses.
        ''' </summary>
        Protected Overrides Sub OnInit(ByVal e As EventArgs)
            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub


#End Region

    End Class
End Namespace
