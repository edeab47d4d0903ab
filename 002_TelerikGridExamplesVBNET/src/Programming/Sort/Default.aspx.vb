' Lets the user build a list of sort expressions from drop-downs, clear that list, or toggle
' multi-column sorting, and rebinds the grid after each change. Data comes from the Customers
' table of an Access file, read through an OLE DB adapter on every NeedDataSource call. Event
' handlers are wired by hand in InitializeComponent, which OnInit runs before the base class
' initializes.
Imports JetOleDb
Imports Telerik.WebControls

Namespace Programming.Sort
    Partial Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub btnAddExpression_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Dim newExpr As GridSortExpression = New GridSortExpression()
            newExpr.FieldName = DropDownList3.SelectedItem.Value
            ' The sort order is set from the drop-down's value text rather than from an enum.
            newExpr.SetSortOrder(DropDownList2.SelectedItem.Value)
            Me.RadGrid1.MasterTableView.SortExpressions.AddSortExpression(newExpr)
            Me.RadGrid1.MasterTableView.Rebind()
        End Sub

        Private Sub Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.RadGrid1.MasterTableView.SortExpressions.Clear()

            Me.RadGrid1.MasterTableView.Rebind()
        End Sub

        Private Sub DropDownList1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The item value must parse as a Boolean, such as True or False, or this throws.
            Me.RadGrid1.MasterTableView.AllowMultiColumnSorting = Boolean.Parse(DropDownList1.SelectedItem.Value)

            Me.RadGrid1.Rebind()
        End Sub

#Region "Web Form Designer generated code"
        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            AddHandler btnAddExpression.Click, AddressOf btnAddExpression_Click
            AddHandler DropDownList1.SelectedIndexChanged, AddressOf DropDownList1_SelectedIndexChanged
            AddHandler Clear.Click, AddressOf Clear_Click
            AddHandler RadGrid1.NeedDataSource, AddressOf RadGrid1_NeedDataSource
            AddHandler MyBase.Load, AddressOf Page_Load
        End Sub

        Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
            '
            'CODEGEN: This method call is required by the Web Form Designer
            'Do not modify it using the code editor.
            '
            InitializeComponent()
            MyBase.OnInit(e)
        End Sub

#End Region

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
            'Put user code to initialize the page here
        End Sub

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)

            Dim myDataAdapter As OleDbDataAdapter
            ' Server.MapPath turns the app-relative path into the file path the Jet provider
            ' needs.
            Dim NwindConn As OleDbConnection = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))

            myDataAdapter = New OleDbDataAdapter

            myDataAdapter.SelectCommand = New OleDbCommand("SELECT CustomerID, Country, City, CompanyName, " & _
              "ContactName, ContactTitle, PostalCode FROM Customers", NwindConn)

            Dim myDataSet As DataSet = New DataSet

            NwindConn.Open()

            myDataAdapter.Fill(myDataSet)

            NwindConn.Close()

            ' The single SELECT fills one table, which is taken as index 0.
            Me.RadGrid1.DataSource = myDataSet.Tables(0)
        End Sub
    End Class
End Namespace
