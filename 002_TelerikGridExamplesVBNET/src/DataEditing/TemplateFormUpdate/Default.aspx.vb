' Drives a grid whose template edit form updates and inserts employees held in a DataTable cached
' in session state. The Employees property loads that table once per session. Page_Load drops the
' cache on the first request, so each fresh visit starts from a newly loaded table. NeedDataSource
' hands the cached table to the grid, and ItemDataBound fills the title dropdown in each open edit
' form. ItemCommand reads the form's controls on Update or PerformInsert, writes them into the
' cached table, and either reports the result or cancels the command so the form stays open.
#Region " Imports statements "

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Collections

Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid


#End Region

Namespace DataEditing.TemplateFormUpdate
	Partial Public Class DefaultVB
		Inherits Telerik.QuickStart.XhtmlPage

        ''' <summary>
        ''' Reads the session-cached table, so edits made by ItemCommand show up whenever the grid
        ''' rebinds.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Employees
        End Sub

        ''' <summary>
        ''' Returns the session copy if there is one; otherwise it loads the Employees query through
        ''' DataSourceHelperVB.GetDataTable and stores the result under the same key, so every later
        ''' read and edit in the session shares one table.
        ''' </summary>
        Public ReadOnly Property Employees() As DataTable
            Get
                Dim dt As Object = Session("Employees")
                If (dt IsNot Nothing) Then
                    Return CType(dt, DataTable)
                End If
                dt = DataSourceHelperVB.GetDataTable("SELECT * FROM Employees")
                Session("Employees") = dt
                Return dt
            End Get
        End Property

        Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Cleared on every request because ItemCommand appends with &=, so messages only
            ' appear for the postback that produced them.
            Label1.Text = String.Empty
            If Not Page.IsPostBack Then
                Me.Session("Employees") = Nothing
            End If
        End Sub

        Private Sub RadGrid1_ItemDataBound(ByVal sender As Object, ByVal e As Telerik.WebControls.GridItemEventArgs) Handles RadGrid1.ItemDataBound
            ' Only open edit forms get the dropdown: ddlTOC is bound to the four fixed titles and
            ' then set to the row's TitleOfCourtesy. A DBNull title falls back to "Mrs.". A title
            ' not in the list makes IndexOf return -1, which leaves nothing selected.
            If TypeOf e.Item Is GridEditFormItem AndAlso e.Item.IsInEditMode Then

                Dim list As String() = {"Dr.", "Mr.", "Mrs.", "Ms."}
                Dim al As New ArrayList(list)

                Dim DropDownListTOC As DropDownList = _
                    DirectCast(e.Item.FindControl("ddlTOC"), DropDownList)
                DropDownListTOC.DataSource = al
                DropDownListTOC.DataBind()

                Dim selectedValue As Object = DataBinder.Eval(e.Item.DataItem, "TitleOfCourtesy")
                If selectedValue Is DBNull.Value Then
                    selectedValue = "Mrs."
                End If
                DropDownListTOC.SelectedIndex = al.IndexOf(CType(selectedValue, String))
                DropDownListTOC.DataSource = Nothing

            End If
        End Sub

        ''' <summary>
        ''' Both branches read the same twelve controls by ID. Update finds its row through the
        ''' item's EmployeeID cell, so an ID of 5 builds the filter "EmployeeID = 5". Anything other
        ''' than exactly one match cancels the command with a message.
        ''' </summary>
        Private Sub RadGrid1_ItemCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid1.ItemCommand

            'Check that the edit form is updating
            If e.CommandName = "Update" Then

                'Get the GridEditFormItem of the RadGrid
                Dim item As GridEditableItem = e.Item
                'Find the row in the datatable and fill its fields with the new values
                'First get the EmployeeID from the hidden field, created with
                'GridTemplateColumn datafield="EmployeeID"
                Dim matchedRows As DataRow() = Employees.Select("EmployeeID = " & item("EmployeeID").Text)
                'There is single employee
                If matchedRows.Length <> 1 Then
                    Label1.Text &= "Unbale to locate the Employee for updating."
                    e.Canceled = True
                    Exit Sub
                End If
                ' Keys are Employees column names, each added once because Hashtable.Add throws on
                ' a duplicate key. Text boxes supply strings, so typed columns such as BirthDate
                ' rely on the DataTable converting the text.
                Dim updatedValues As Hashtable = New Hashtable()
                updatedValues.Add("Country", DirectCast(item.FindControl("TextBox7"), TextBox).Text)
                updatedValues.Add("City", DirectCast(item.FindControl("TextBox8"), TextBox).Text)
                updatedValues.Add("Region", DirectCast(item.FindControl("TextBox9"), TextBox).Text)
                updatedValues.Add("HomePhone", DirectCast(item.FindControl("TextBox10"), TextBox).Text)
                updatedValues.Add("BirthDate", DirectCast(item.FindControl("TextBox11"), TextBox).Text)
                updatedValues.Add("TitleOfCourtesy", DirectCast(item.FindControl("ddlTOC"), DropDownList).SelectedItem.Value)
                updatedValues.Add("Notes", DirectCast(item.FindControl("TextBox1"), TextBox).Text)
                updatedValues.Add("Address", DirectCast(item.FindControl("TextBox6"), TextBox).Text)

                updatedValues.Add("FirstName", DirectCast(item.FindControl("TextBox2"), TextBox).Text)
                updatedValues.Add("LastName", DirectCast(item.FindControl("TextBox3"), TextBox).Text)
                updatedValues.Add("HireDate", DirectCast(item.FindControl("Textbox5"), TextBox).Text)
                updatedValues.Add("Title", DirectCast(item.FindControl("TextBox4"), TextBox).Text)

                'Update the value in the DataBase

                matchedRows(0).BeginEdit()
                ' BeginEdit before this block lets CancelEdit restore the row's earlier values if
                ' any assignment throws partway through, for example on unconvertible date text,
                ' so the row is never left half-updated.
                Try

                    For Each entry As DictionaryEntry In updatedValues
                        matchedRows(0)(CType(entry.Key, String)) = entry.Value
                    Next
                    matchedRows(0).EndEdit()
                Catch ex As Exception
                    matchedRows(0).CancelEdit()
                    'There was an error in updating the DB. Keep the EditForm open
                    Label1.Text &= "Unable to update Employees. Reason: " + ex.Message
                    e.Canceled = True
                    Exit Sub
                End Try

                Label1.Text &= "Employee " & item("EmployeeID").Text & " updated"

                'Check that the GridEditFormInsertItem is inserting
            ElseIf e.CommandName = "PerformInsert" Then
                'Get the GridEditFormInsertItem of the RadGrid
                Dim item As GridEditableItem = e.Item

                'Create a new row in the datatable and fill its fields with the new values
                Dim newRow As DataRow = Employees.NewRow()
                Dim newValues As Hashtable = New Hashtable()
                newValues.Add("Country", DirectCast(item.FindControl("TextBox7"), TextBox).Text)
                newValues.Add("City", DirectCast(item.FindControl("TextBox8"), TextBox).Text)
                newValues.Add("Region", DirectCast(item.FindControl("TextBox9"), TextBox).Text)
                newValues.Add("HomePhone", DirectCast(item.FindControl("TextBox10"), TextBox).Text)
                newValues.Add("BirthDate", DirectCast(item.FindControl("TextBox11"), TextBox).Text)
                newValues.Add("TitleOfCourtesy", DirectCast(item.FindControl("ddlTOC"), DropDownList).SelectedItem.Value)
                newValues.Add("Notes", DirectCast(item.FindControl("TextBox1"), TextBox).Text)
                newValues.Add("Address", DirectCast(item.FindControl("TextBox6"), TextBox).Text)

                newValues.Add("FirstName", DirectCast(item.FindControl("TextBox2"), TextBox).Text)
                newValues.Add("LastName", DirectCast(item.FindControl("TextBox3"), TextBox).Text)
                newValues.Add("HireDate", DirectCast(item.FindControl("Textbox5"), TextBox).Text)
                newValues.Add("Title", DirectCast(item.FindControl("TextBox4"), TextBox).Text)

                ' The new ID is the last row's EmployeeID plus one: if the final row holds 9, the
                ' new employee gets 10.
                newValues.Add("EmployeeID", CType(Employees.Rows(Employees.Rows.Count - 1)("EmployeeID"), Integer) + 1)

                'Update the value in the DataBase
                Try
                    For Each entry As DictionaryEntry In newValues
                        newRow(CType(entry.Key, String)) = entry.Value
                    Next

                    ' The row joins the table only after every value was assigned, so a failed
                    ' assignment leaves the table unchanged. AcceptChanges then marks all rows
                    ' Unchanged in the cached table.
                    Employees.Rows.Add(newRow)
                    Employees.AcceptChanges()

                Catch ex As Exception
                    'There was an error in updating the DB. Keep the EditForm open
                    RadGrid1.Controls.Add(New LiteralControl("Unable to update/insert Employees. Reason: " + ex.Message))

                    ' This branch reports errors as text added to the grid's controls rather than
                    ' in Label1.
                    e.Canceled = True
                End Try

            End If
        End Sub

    End Class
End Namespace
