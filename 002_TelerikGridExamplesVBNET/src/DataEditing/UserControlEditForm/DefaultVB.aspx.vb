' Drives a grid whose edit form is a user control, updating and inserting employees held in a
' DataTable cached in session state. Page_Load clears the cache on the first request, the
' Employees property reloads it on demand, and NeedDataSource binds it. On the first request
' PreRender opens the second row for editing. UpdateCommand and InsertCommand find the user
' control inside the edit item, read its fields and write them into the cached table. They cancel
' the command on failure so the form stays open.
#Region " Imports statements "

Imports System.Collections
Imports System.Data
Imports Telerik.WebControls
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid

#End Region

Namespace DataEditing.UserControlEditForm
    Partial Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated Code "

        'This call is required by the Web Form Designer.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()

        End Sub

#End Region

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Employees
        End Sub

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Dropping the cache only on a first request means a new visit reloads the table,
            ' while postbacks keep earlier edits.
            If Not IsPostBack Then
                Me.Session("Employees") = Nothing
            End If
        End Sub


        ''' <summary>
        ''' Returns the session copy if present; otherwise it loads the table with
        ''' DataSourceHelperVB.GetDataTable and caches it, so all handlers in the session share one
        ''' table.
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

        ''' <summary>
        ''' Items(1) is the second data row, so this needs at least two rows, and Rebind is needed
        ''' for that row to render in edit mode. On postbacks the user's own edit state is left
        ''' alone.
        ''' </summary>
        Private Sub RadGrid1_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadGrid1.PreRender
            If Not Page.IsPostBack Then
                RadGrid1.MasterTableView.Items(1).Edit = True 'Selectively set a particular item to Edit mode
                RadGrid1.MasterTableView.Rebind()
            End If
        End Sub

        ''' <summary>
        ''' The row key comes from the table view's DataKeyValues at this item's index rather than
        ''' from a cell, so key 3 gives the filter "EmployeeID = 3". Zero or several matches cancel
        ''' the update silently.
        ''' </summary>
        Private Sub RadGrid1_UpdateCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid1.UpdateCommand
            'Get the GridEditFormItem of the RadGrid
            Dim item As GridEditableItem = e.Item
            'Get the user control which is bound to this container
            Dim objContainer As System.Web.UI.UserControl = item.FindControl("EditFormControl")
            'Find the row in the datatable and fill its fields with the new values
            Dim matchedRows As DataRow() = Employees.Select("EmployeeID = " & item.OwnerTableView.DataKeyValues(item.ItemIndex)("EmployeeID"))
            'There is single employee
            If matchedRows.Length <> 1 Then
                e.Canceled = True
                Exit Sub
            End If
            ' Every control is looked up inside EditFormControl rather than the edit item, because
            ' the fields live in the user control. The keys are the table's column names.
            Dim updatedValues As Hashtable = New Hashtable()
            updatedValues.Add("Country", (DirectCast(objContainer.FindControl("TextBox7"), TextBox)).Text)
            updatedValues.Add("City", (DirectCast(objContainer.FindControl("TextBox8"), TextBox)).Text)
            updatedValues.Add("Region", (DirectCast(objContainer.FindControl("TextBox9"), TextBox)).Text)
            updatedValues.Add("HomePhone", (DirectCast(objContainer.FindControl("TextBox10"), TextBox)).Text)
            updatedValues.Add("BirthDate", (DirectCast(objContainer.FindControl("TextBox11"), TextBox)).Text)
            updatedValues.Add("TitleOfCourtesy", (DirectCast(objContainer.FindControl("ddlTOC"), DropDownList)).SelectedItem.Value)
            updatedValues.Add("Notes", (DirectCast(objContainer.FindControl("TextBox1"), TextBox)).Text)
            updatedValues.Add("Address", (DirectCast(objContainer.FindControl("TextBox6"), TextBox)).Text)

            updatedValues.Add("FirstName", (DirectCast(objContainer.FindControl("TextBox2"), TextBox)).Text)
            updatedValues.Add("LastName", (DirectCast(objContainer.FindControl("TextBox3"), TextBox)).Text)
            updatedValues.Add("HireDate", (DirectCast(objContainer.FindControl("Textbox5"), TextBox)).Text)
            updatedValues.Add("Title", (DirectCast(objContainer.FindControl("TextBox4"), TextBox)).Text)

            'Update the value in the DataBase

            matchedRows(0).BeginEdit()
            ' BeginEdit before this block lets CancelEdit roll the row back if any assignment or
            ' EndEdit throws, so a bad value such as unparseable date text leaves the row
            ' unchanged.
            Try

                For Each entry As DictionaryEntry In updatedValues
                    matchedRows(0)(CType(entry.Key, String)) = entry.Value
                Next
                matchedRows(0).EndEdit()

            Catch ex As Exception
                matchedRows(0).CancelEdit()
                'There was an error in updating the DB. Keep the EditForm open
                RadGrid1.Controls.Add(New LiteralControl("Unable to update Employees. Reason: " + ex.Message))
                e.Canceled = True
            End Try
        End Sub

        Protected Sub RadGrid1_InsertCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridCommandEventArgs) Handles RadGrid1.InsertCommand

            'Get the GridEditFormItem of the RadGrid
            Dim item As GridEditableItem = e.Item
            'Get the user control which is bound to this container
            Dim objContainer As System.Web.UI.UserControl = item.FindControl("EditFormControl")
            'Create a new row in the datatable and fill its fields with the new values
            Dim newRow As DataRow = Employees.NewRow()
            ' Holds thirteen values: the twelve edit-form fields plus an EmployeeID one above the
            ' last row's, for example 10 when the final row holds 9.
            Dim newValues As Hashtable = New Hashtable()
            newValues.Add("Country", (DirectCast(objContainer.FindControl("TextBox7"), TextBox)).Text)
            newValues.Add("City", (DirectCast(objContainer.FindControl("TextBox8"), TextBox)).Text)
            newValues.Add("Region", (DirectCast(objContainer.FindControl("TextBox9"), TextBox)).Text)
            newValues.Add("HomePhone", (DirectCast(objContainer.FindControl("TextBox10"), TextBox)).Text)
            newValues.Add("BirthDate", (DirectCast(objContainer.FindControl("TextBox11"), TextBox)).Text)
            newValues.Add("TitleOfCourtesy", (DirectCast(objContainer.FindControl("ddlTOC"), DropDownList)).SelectedItem.Value)
            newValues.Add("Notes", (DirectCast(objContainer.FindControl("TextBox1"), TextBox)).Text)
            newValues.Add("Address", (DirectCast(objContainer.FindControl("TextBox6"), TextBox)).Text)

            newValues.Add("FirstName", (DirectCast(objContainer.FindControl("TextBox2"), TextBox)).Text)
            newValues.Add("LastName", (DirectCast(objContainer.FindControl("TextBox3"), TextBox)).Text)
            newValues.Add("HireDate", (DirectCast(objContainer.FindControl("Textbox5"), TextBox)).Text)
            newValues.Add("Title", (DirectCast(objContainer.FindControl("TextBox4"), TextBox)).Text)

            'set autoincremented field
            newValues.Add("EmployeeID", CType(Employees.Rows(Employees.Rows.Count - 1)("EmployeeID"), Integer) + 1)

            'Update the value in the DataBase
            Try
                For Each entry As DictionaryEntry In newValues
                    newRow(CType(entry.Key, String)) = entry.Value
                Next
                ' Adding the row only after all assignments succeed keeps a failed insert from
                ' leaving a partial row. AcceptChanges then marks every row in the cached table
                ' Unchanged.
                Employees.Rows.Add(newRow)
                Employees.AcceptChanges()
            Catch ex As Exception
                'There was an error in updating the DB. Keep the EditForm open
                RadGrid1.Controls.Add(New LiteralControl("Unable to update/insert Employees. Reason: " + ex.Message))
                ' Cancelling keeps the insert form open with the user's input, and the error
                ' appears as text added to the grid.
                e.Canceled = True
            End Try
        End Sub
    End Class
End Namespace
