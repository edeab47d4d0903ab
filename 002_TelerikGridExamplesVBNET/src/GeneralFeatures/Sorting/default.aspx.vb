Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports Telerik.WebControls

Namespace GeneralFeatures.Sorting
Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated Code "

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()

    End Sub


#End Region


#Region "Sort Events"

    ''' <summary>
    ''' With custom sorting the grid does not sort the rows itself, so its sort string is turned
    ''' into an ORDER BY clause.
    ''' </summary>
    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource

        ' In SQL, TOP applies after ORDER BY. Custom sorting therefore picks the first ten rows of
        ' the sorted order, while the grid's own sorting only reorders the same ten unsorted rows.
        Dim smartSql As String = "SELECT TOP 10 CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers"

        If Not RadGrid1.MasterTableView.AllowCustomSorting Then

            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable(smartSql)

        Else
            'perform sorting
            Dim sortString As String = RadGrid1.MasterTableView.SortExpressions.GetSortString()

            ' Nothing means no sort expression is set.
            If sortString IsNot Nothing Then
                'if the RadGrid is sorted 
                'use it to construct sql statement for ordering
                SortLabel.Text = "Grid sort string: " + sortString
                ' The leading space keeps the clause apart from the table name.
                RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable(smartSql + " Order By " + sortString)
            Else
                'not ordered
                SortLabel.Text = "Grid sort string: [empty]"
                RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable(smartSql)
            End If

        End If


    End Sub

#End Region

    Private Sub DropDownList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownList1.SelectedIndexChanged
        ' Boolean.Parse accepts only "True" or "False" in any case, so the item values must be one
        ' of these.
        RadGrid1.MasterTableView.AllowMultiColumnSorting = Boolean.Parse(DropDownList1.SelectedItem.Value)
    End Sub

    Private Sub Dropdownlist2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Dropdownlist2.SelectedIndexChanged
        RadGrid1.MasterTableView.SortExpressions.AllowNaturalSort = Boolean.Parse(Dropdownlist2.SelectedItem.Value)
    End Sub

    ''' <summary>
    ''' Adds new sort expressions to the grid
    ''' </summary>
    ''' <param name="source">The RadGrid object that fires the event.</param>
    ''' <param name="e">Telerik.WebControls.GridSortCommandEventArgs object that holds information about the sort expression.</param>
    Private Sub RadGrid1_SortCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridSortCommandEventArgs) Handles RadGrid1.SortCommand
        ' When unchecked, the grid handles the sort command on its own.
        If Not CheckBox1.Checked Then
            Exit Sub
        End If

        'Check if the expression already exists
        'NOTE: If the expression already exists, the grid will preserve its sort order
        'If you create an expression manually, you have to set its order and add it to the collection

        If Not e.Item.OwnerTableView.SortExpressions.ContainsExpression(e.SortExpression) Then
            Dim sortExpr As New GridSortExpression()
            sortExpr.FieldName = e.SortExpression
            sortExpr.SortOrder = GridSortOrder.Ascending
            e.Item.OwnerTableView.SortExpressions.AddSortExpression(sortExpr)
        End If

    End Sub


    ''' <summary>
    ''' The header is changed as the column is created, so the new text applies to the CustomerID
    ''' column and no other.
    ''' </summary>
    Private Sub RadGrid1_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridColumnCreatedEventArgs) Handles RadGrid1.ColumnCreated
        If TypeOf e.Column Is Telerik.WebControls.GridBoundColumn Then
            Dim bColumn As Telerik.WebControls.GridBoundColumn = CType(e.Column, Telerik.WebControls.GridBoundColumn)
            If bColumn.DataField = "CustomerID" Then
                bColumn.HeaderText = "Customized"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The label is cleared here; NeedDataSource fills it again only under custom sorting.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        SortLabel.Text = ""
        RadGrid1.MasterTableView.AllowCustomSorting = CheckBox2.Checked
        'needed, so that the NeedDataSource event can fire 
        RadGrid1.DataSource = Nothing
        RadGrid1.Rebind()
    End Sub

End Class
End Namespace
