' Binds RadGrid1 to the first ten orders plus order-detail quantities from an Access file, and
' links two drop-down lists in edit mode. When an item is created in edit mode, its ddlOrderID
' list gets AutoPostBack and a change handler. A change rebinds the same row's ddlQuantity list
' through GetRelatedRecords and then appends a notice to the grid. CheckedChanged recolours the
' ShipName cell of the row holding the checkbox.
Imports System.Data
Imports JetOleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.WebControls

Namespace Programming.AccessingCellsAndRows
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label
    Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid

    ''' <summary>
    ''' The initializer reads HttpContext.Current, so it runs when the page object is built during a
    ''' request. NeedDataSource builds the same string itself through Me.Server.
    ''' </summary>
    Private connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & HttpContext.Current.Server.MapPath("~/Grid/Data/Access/Nwind.mdb")

    Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' Returns a new table filled by the given query. Open runs before Try, so a failed Open throws
    ''' without reaching Finally. Once opened, the connection is closed even if Fill throws.
    ''' </summary>
    Public Function GetRelatedRecords(ByVal query As String) As DataTable
        Dim connection As New OleDbConnection(connectionString)
        Dim adapter As New OleDbDataAdapter()
        adapter.SelectCommand = New OleDbCommand(query, connection)
        Dim dt As New DataTable()
        connection.Open()
        Try
            adapter.Fill(dt)
        Finally
            connection.Close()
        End Try
        Return dt
    End Function

    Protected Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        Dim connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Me.Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
        Dim adapter As New OleDbDataAdapter
        adapter.SelectCommand = New OleDbCommand("SELECT TOP 10 OrderID, ShipName, ShipAddress FROM Orders", connection)
        Dim ds As New DataSet
        connection.Open()
        Try
            ' Both fills share one open connection. The SelectCommand is swapped in between, and
            ' the second query has no TOP limit. The DataSet ends with tables named Orders and
            ' OrderDetails.
            adapter.Fill(ds, "Orders")
            adapter.SelectCommand = New OleDbCommand("SELECT OrderID, Quantity FROM [Order Details]", connection)
            adapter.Fill(ds, "OrderDetails")
        Finally
            connection.Close()
        End Try
        RadGrid1.DataSource = ds
    End Sub

    Protected Sub RadGrid1_ItemCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemCreated
        ' The handler is attached here, per item and per request. Only items created in edit mode
        ' get it, and only when they have a ddlOrderID cell.
        If TypeOf e.Item Is GridEditableItem AndAlso e.Item.IsInEditMode Then
            Dim item As GridEditableItem = CType(e.Item, GridEditableItem)
            Dim combo As DropDownList = CType(item("ddlOrderID").Controls(0), DropDownList)
            combo.AutoPostBack = True
            AddHandler combo.SelectedIndexChanged, AddressOf list_SelectedIndexChanged
        End If
    End Sub

    Private Sub list_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim list As DropDownList = CType(sender, DropDownList)
        ' The list's naming container is taken as its grid row, so both lists are read from that
        ' same row. The cast throws if the list sits elsewhere.
        Dim parentItem As GridEditableItem = CType(list.NamingContainer, GridEditableItem)
        Dim childList As DropDownList = CType(parentItem("ddlQuantity").Controls(0), DropDownList)
        ' For example, a selected value of 10248 gives the query WHERE OrderID = 10248. CInt
        ' throws on a value that is not numeric.
        childList.DataSource = GetRelatedRecords("SELECT OrderID, Quantity FROM [Order Details] WHERE OrderID = " & CInt(CType(parentItem("ddlOrderID").Controls(0), DropDownList).SelectedItem.Value))
        childList.DataBind()
        ' The literal is appended to the grid's own control collection after the rebind.
        RadGrid1.Controls.Add(New LiteralControl("<b>The available options for 'Quantity' has been changed</b>"))
    End Sub


    Protected Sub CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim check As CheckBox = CType(sender, CheckBox)
        ' The checkbox's direct parent must be a Panel whose naming container is a GridDataItem,
        ' or these casts throw.
        Dim parentPanel As Panel = CType(check.Parent, Panel)
        Dim parentGridDataItem As GridDataItem = CType(parentPanel.NamingContainer, GridDataItem)
        If check.Checked Then
            ' The colour is an inline style on the cell, set on each change.
            parentGridDataItem("ShipName").Style("color") = "orange"
        Else
            parentGridDataItem("ShipName").Style("color") = "black"
        End If
    End Sub
End Class
End Namespace
