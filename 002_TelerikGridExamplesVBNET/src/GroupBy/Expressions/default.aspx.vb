' Loads per-customer order totals from an Access database over OLE DB and shows them in a grid
' whose grouping is driven by expressions typed into TextBox1. NeedDataSource runs the aggregate
' query whenever the grid asks for data. The group-by button parses the text into an expression,
' appends it and rebinds, while the clear button removes every expression and rebinds. A failed
' parse is stored in errorMsg, and Render, which runs after all event handlers, then hides the
' grid and shows the message in Label1. The check box sets whether groups start expanded.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls
Imports JetOleDb


Namespace GroupBy.Expressions
Public Class [DefaultVB]
    Inherits Telerik.QuickStart.XhtmlPage
    ''' <summary>
    ''' Stays empty unless a group-by parse fails in this request; Render reads it last, so an error
    ''' set by any handler replaces the grid for that response only.
    ''' </summary>
    Private errorMsg As String = String.Empty

#Region " Web Form Designer Generated Code "

    Protected WithEvents btnClearAll As System.Web.UI.WebControls.Button
    Protected TextBox1 As System.Web.UI.WebControls.TextBox

    Protected WithEvents RadGrid1 As RadGrid
    Protected WithEvents CheckBox1 As System.Web.UI.WebControls.CheckBox
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents btnPostBack As System.Web.UI.WebControls.Button
    Protected WithEvents btnGroupBy As System.Web.UI.WebControls.Button

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        '
        'CODEGEN: This call is required by the ASP.NET Web Form Designer.
        '
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    '''<summary>
    '''Required method for Designer support - do not modify
    '''the contents of this method with the code editor.
    '''</summary>
    Private Sub InitializeComponent()

    End Sub

#End Region


    ''' <summary>
    ''' Runs whenever the grid needs data, for example after Rebind; the query yields one row per
    ''' customer with an order count and a summed amount.
    ''' </summary>
    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Server.MapPath("~/Grid/Data/Access/Nwind.mdb")

        ' The WHERE clause joins each customer to its orders and their lines, so customers without
        ' orders drop out; a line with Quantity 2, UnitPrice 10 and Discount 0.1 adds 2 * 10 - 0.1
        ' = 19.9 to TotalAmount.
        Dim SelectCommand As String = "SELECT Customers.CustomerID, Country, City, CompanyName, ContactName, Count(Orders.OrderID) as TotalOrders, Sum(OD.Quantity * OD.UnitPrice - Discount) as TotalAmount" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "FROM Customers, Orders, [Order Details] OD" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "Where (Orders.CustomerID = Customers.CustomerID) and" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & vbTab & "  (OD.OrderID = Orders.OrderID)" & vbCrLf & _
            vbTab & vbTab & vbTab & vbTab & "Group By Customers.CustomerID, Country, City, CompanyName, ContactName" & vbCrLf & _
            vbTab & vbTab & vbTab & "  "

        Dim Connection As New JetOleDb.OleDbConnection(connectionString)
        Dim Adapter As New JetOleDb.OleDbDataAdapter

        Adapter.SelectCommand = New OleDbCommand(SelectCommand, Connection)
        Dim DataSet1 As New DataSet
        ' Open sits outside the Try, so a failed Open skips Close; once open, the Finally closes
        ' the connection even when Fill throws, and the exception still propagates.
        Connection.Open()
        Try
            Adapter.Fill(DataSet1)
        Finally
            Connection.Close()
        End Try
        ' Fill puts the single result set into the first table of the new DataSet.
        RadGrid1.DataSource = DataSet1.Tables(0)

    End Sub


    ''' <summary>
    ''' Does nothing itself; clicking it only posts the page back.
    ''' </summary>
    Private Sub btnPostBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostBack.Click

    End Sub


    Private Sub btnGroupBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGroupBy.Click

        Try

            ' Parse throws on text it cannot read, which lands in the Catch; a parsed expression
            ' is added after any already present, so repeated clicks add further group levels.
            RadGrid1.MasterTableView.GroupByExpressions.Add(GridGroupByExpression.Parse(TextBox1.Text))
            RadGrid1.Rebind()

        Catch ex As Exception

            ' The message is only recorded here and is shown later by Render.
            errorMsg = String.Format("<strong>Cannot add group by expression: {0}</strong><br/>", ex.Message)

        End Try

    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click

        ' Removes every group-by expression; Rebind then requests data again through
        ' NeedDataSource.
        RadGrid1.MasterTableView.GroupByExpressions.Clear()
        RadGrid1.Rebind()

    End Sub


    ''' <summary>
    ''' Checking errorMsg at render time means a failure recorded in any earlier handler hides the
    ''' grid and shows the label instead.
    ''' </summary>
    Protected Overrides Sub Render(ByVal writer As System.Web.UI.HtmlTextWriter)

        If errorMsg <> String.Empty Then

            RadGrid1.Visible = False
            Label1.Text = errorMsg
            Label1.Visible = True

        End If

        MyBase.Render(writer)

    End Sub


    Private Sub RadGrid1_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridColumnCreatedEventArgs) Handles RadGrid1.ColumnCreated
        If TypeOf e.Column Is Telerik.WebControls.GridBoundColumn Then
            Dim bColumn As Telerik.WebControls.GridBoundColumn = CType(e.Column, Telerik.WebControls.GridBoundColumn)
            ' Only the TotalAmount column gets currency formatting, which follows the current
            ' culture.
            If bColumn.DataField = "TotalAmount" Then
                bColumn.DataFormatString = "{0:C}"
            End If
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' With grouping active, SetLevelRequiresBinding marks the master table for rebinding so
        ' group rows are built again under the new expand setting; with no groups there is nothing
        ' to expand.
        RadGrid1.MasterTableView.GroupsDefaultExpanded = CheckBox1.Checked
        If RadGrid1.MasterTableView.GroupByExpressions.Count > 0 Then
            RadGrid1.MasterTableView.SetLevelRequiresBinding()
        End If


    End Sub
End Class
End Namespace
