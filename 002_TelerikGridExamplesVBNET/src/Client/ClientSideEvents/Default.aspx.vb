Namespace Client.ClientSideEvents
    Public MustInherit Partial Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated Code "

        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            AddHandler RadGrid1.NeedDataSource, AddressOf RadGrid1_NeedDataSource
        End Sub

        ''' <summary>
        ''' InitializeComponent runs before MyBase.OnInit, so the NeedDataSource handler is attached
        ''' before the Init event fires.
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

        ''' <summary>
        ''' No Handles clause here; this handler is attached only in InitializeComponent.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
        End Sub

    End Class
End Namespace
