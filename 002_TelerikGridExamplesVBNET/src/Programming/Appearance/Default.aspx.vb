' Lets the user recolour one style of either the master Customers view or its OrderDetails detail
' table, and binds both from one DataSet. InitializeComponent attaches every handler by hand.
' OnInit calls it before the base Init runs. NeedDataSource builds Customers and OrderDetails
' tables with a computed Price column. DetailTableDataBind narrows the detail rows to the parent's
' CustomerID, and PreRender hides that column. btnApply_Click applies the two picked colours and
' rebinds.
Imports System.Data
Imports JetOleDb
Imports System.Web.UI.WebControls
Imports Telerik.WebControls


Namespace Programming.Appearance
Public Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected btnApply As Global.System.Web.UI.WebControls.Button
    Protected Button1 As Global.System.Web.UI.WebControls.Button
    Protected ColorPicker1 As Global.Telerik.QuickStart.ColorPicker
    Protected ColorPicker2 As Global.Telerik.QuickStart.ColorPicker
    Protected DropDownList1 As Global.System.Web.UI.WebControls.DropDownList
    Protected DropDownList4 As Global.System.Web.UI.WebControls.DropDownList
    Protected RadGrid1 As Global.Telerik.WebControls.RadGrid

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tableView As GridTableView = Nothing

        ' Any value other than these two leaves tableView as Nothing.
        Select Case DropDownList1.SelectedItem.Value
            Case "Customers"
                tableView = RadGrid1.MasterTableView
            Case "OrderDetails"
                tableView = RadGrid1.MasterTableView.DetailTables(0)
        End Select

        Dim itemStyle As TableItemStyle = Nothing

        Select Case DropDownList4.SelectedItem.Value
            Case "ItemStyle"
                ' These are the view's live style objects, so setting colours on them changes the
                ' view directly.
                itemStyle = tableView.ItemStyle
            Case "HeaderStyle"
                itemStyle = tableView.HeaderStyle
            Case "AlternatingItemStyle"
                itemStyle = tableView.AlternatingItemStyle
            Case "GroupHeaderItemStyle"
                itemStyle = tableView.GroupHeaderItemStyle
        End Select

        ' Values outside the four cases leave itemStyle as Nothing, so nothing changes and no
        ' rebind happens.
        If Not itemStyle Is Nothing Then
            itemStyle.ForeColor = ColorPicker1.SelectedColor
            itemStyle.BackColor = ColorPicker2.SelectedColor
            ' Rebind refetches through NeedDataSource, so the grid redraws with the new colours.
            RadGrid1.Rebind()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub InitializeComponent()
        AddHandler btnApply.Click, AddressOf btnApply_Click
        AddHandler RadGrid1.DetailTableDataBind, AddressOf RadGrid1_DetailTableDataBind
        AddHandler RadGrid1.NeedDataSource, AddressOf RadGrid1_NeedDataSource
        AddHandler RadGrid1.PreRender, AddressOf RadGrid1_PreRender
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler MyBase.Load, AddressOf Page_Load
    End Sub

    Protected Overrides Sub OnInit(ByVal e As System.EventArgs)
        InitializeComponent()
        ' Handlers are attached before the base Init runs, so they are in place for Load and for
        ' the grid's later events.
        MyBase.OnInit(e)
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadGrid1_DetailTableDataBind(ByVal source As Object, ByVal e As GridDetailTableDataBindEventArgs)
        Dim item As GridDataItem = e.DetailTableView.ParentItem
        ' Filtering applies only to the OrderDetails view and only when the parent row is not
        ' being edited. The inherited source must be the DataSet, or the cast fails.
        If Not item.Edit AndAlso e.DetailTableView.DataMember = "OrderDetails" Then
            Dim dataSource As DataSet = CType(e.DetailTableView.DataSource, DataSet)
            ' For a parent CustomerID of ABC, the filter is CustomerID = 'ABC'. Select returns the
            ' matching DataRow array, which replaces the source.
            e.DetailTableView.DataSource = dataSource.Tables("OrderDetails").Select("CustomerID = '" & item("CustomerID").Text & "'")
        End If
    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As GridNeedDataSourceEventArgs)
        Dim connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
        Dim adapter As New OleDbDataAdapter()
        adapter.SelectCommand = New OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", connection)
        Dim customers As New DataTable("Customers")
        Dim orderDetails As New DataTable("OrderDetails")

        connection.Open()
        Try
            adapter.Fill(customers)
            ' The join tags every order-detail row with its order's CustomerID, so rows can later
            ' be filtered per customer.
            adapter.SelectCommand = New OleDbCommand("SELECT CustomerID, OD.* from Orders, [Order Details] OD Where Orders.OrderID = OD.OrderID", connection)
            adapter.Fill(orderDetails)
        Finally
            connection.Close()
        End Try

        Dim resultSet As New DataSet()
        resultSet.Tables.Add(customers)
        ' This is an expression column computed per row. For example, UnitPrice 10, Quantity 3 and
        ' Discount 0.5 give (10*3)-0.5 = 29.5.
        orderDetails.Columns.Add("Price", GetType(Double), "(UnitPrice * Quantity) - Discount")
        resultSet.Tables.Add(orderDetails)

        RadGrid1.DataSource = resultSet
    End Sub

    Private Sub RadGrid1_PreRender(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs on every request after binding, so the column stays hidden. It needs a master
        ' column named CustomerID.
        RadGrid1.MasterTableView.GetColumn("CustomerID").Visible = False
    End Sub
End Class
End Namespace
