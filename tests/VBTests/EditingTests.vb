' Tests of the 001 and 002 pages that edit, insert, delete or select rows.
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class EditingTests

	' the name of the n-th input of the page (posted or not, e.g. an unchecked box) ending with suffix
	Private Shared Function Input(b As Browser, suffix As String, Optional n As Integer = 0) As String
		' This searches the raw markup rather than Fields, so it finds unchecked boxes and buttons
		' too. Matches come in page order. The match is case-sensitive, and an n past the last
		' match throws.
		Return Regex.Matches(b.Html, "name=""([^""]*" & Regex.Escape(suffix) & ")""")(n).Groups(1).Value
	End Function

	' the name of the submit button with that text
	Private Shared Function Button(b As Browser, text As String) As String
		' The markup must list type, name and value in that order. The text is not escaped. If no
		' button matches, the result is "", and Submit then throws.
		Return Regex.Match(b.Html, "<input type=""submit"" name=""([^""]+)"" value=""" & text & """").Groups(1).Value
	End Function

	' the texts of the options of the list ending with suffix, the selected one in brackets
	Private Shared Function Options(b As Browser, suffix As String) As String()
		' Singleline lets the match span lines, and the lazy match ends at the first </select>
		' after the list's name.
		Dim list = Regex.Match(b.Html, "<select name=""[^""]*" & Regex.Escape(suffix) & """.*?</select>", RegexOptions.Singleline).Value
		' Only options written exactly as selected="selected" followed by value are found. The
		' selected one is wrapped in brackets, e.g. {"True", "[False]"}.
		Return Regex.Matches(list, "<option( selected=""selected"")? value=""[^""]*"">([^<]*)<").Cast(Of Match)().Select(Function(m) If(m.Groups(1).Success, "[" & m.Groups(2).Value & "]", m.Groups(2).Value)).ToArray()
	End Function

	' the edit form rows that hold only their form's cell, spanning the grid's columns
	Private Shared Function FormRows(b As Browser, columns As Integer) As Integer
		' A row counts only when the edit form class is followed directly by a single td spanning
		' exactly that many columns.
		Return Regex.Matches(b.Html, "class=""GridEditForm_Default"">\s*<td colspan=""" & columns & """>").Count
	End Function

	Private Shared Function Value(b As Browser, suffix As String) As String
		' Only posted fields are searched, so an unchecked box or a disabled input is not found.
		' First throws when nothing ends with the suffix.
		Return b.Fields.First(Function(f) f.Key.EndsWith(suffix)).Value
	End Function

	Private Shared Function Row(b As Browser, firstCell As String) As String()
		' The match is on the cell at index 1, and only rows with more than one cell are
		' considered.
		Return b.Rows("RadGrid1").First(Function(r) r.Length > 1 AndAlso r(1) = firstCell)
	End Function

	Private Shared Function Changes(ParamArray pairs() As String) As Dictionary(Of String, String)
		Dim result As New Dictionary(Of String, String)
		' Arguments alternate name and value. An odd count throws on pairs(i + 1), and a repeated
		' name keeps its last value.
		For i = 0 To pairs.Length - 1 Step 2
			result(pairs(i)) = pairs(i + 1)
		Next
		Return result
	End Function

	' inserts Ann Lee through the open employee insert form; the last row's ID, title, first and last name
	Private Shared Function InsertAnnLee(b As Browser) As String()
		' The suffixes are matched case-sensitively, so "Textbox5" must keep its lowercase b to
		' find its input.
		b.Submit(Button(b, "Insert"), Changes(Input(b, "TextBox2"), "Ann", Input(b, "TextBox3"), "Lee", Input(b, "TextBox11"), "1/2/1990", Input(b, "Textbox5"), "2/3/2020"))
		' The last row is taken to be the new employee, and its cells 1 to 4 are returned.
		Return b.Rows("RadGrid1").Last().Skip(1).Take(4).ToArray()
	End Function

	<Test>
	Public Sub WebForm1InsertFormAttachesTheChangeHandlerToItsLastNameBox()
		Dim b As New Browser()
		b.Get("/001/WebForm1.aspx")
		b.Click("Add new record")
		Dim box = Input(b, "TB_LastName")
		' The name the script stores must be the insert form's last name box found just above.
		StringAssert.Contains("window['LastNameBoxName'] = '" & box & "'; AttachOnChangeHandler();", b.Html)
		StringAssert.Contains("function AttachOnChangeHandler()", b.Html)
		b.Submit(Button(b, "Cancel"))
		' After Cancel the insert form's box no longer appears among the posted fields, and the
		' grid shows nine rows.
		Assert.IsFalse(b.Fields.Any(Function(f) f.Key.EndsWith("TB_LastName")))
		Assert.AreEqual(9, b.Rows("RadGrid1").Count)
	End Sub

	<Test>
	Public Sub EditOnDblClickEditsAndUpdatesRowThreeInPlace()
		Dim b As New Browser()
		b.Get("/002/AJAX/EditOnDblClick/DefaultVB.aspx")
		' The grid is driven by its event arguments directly. The row edited with argument 3 is
		' the one read back as rows(2).
		b.PostBack("RadGrid1", "Edit:3")
		Assert.AreEqual("35", Value(b, "TB_Quantity"))
		' The key boxes are not among the posted fields in edit mode, so only the other columns
		' can change.
		Assert.IsFalse(b.Fields.Any(Function(f) f.Key.EndsWith("TB_OrderID") OrElse f.Key.EndsWith("TB_ProductID")))
		' The same argument number with Update posts the changed quantity.
		b.PostBack("RadGrid1", "Update:3", Changes(Input(b, "TB_Quantity"), "99"))
		Assert.AreEqual({"10249", "9", "27.4", "99", "0.25"}, b.Rows("RadGrid1")(2))
		StringAssert.Contains("Order 10249, ProductID 9 updated", b.Html)
	End Sub

	<Test>
	Public Sub ClientDeleteRemovesTheOrderDetailByItsKeys()
		Dim b As New Browser()
		b.Get("/002/Client/ClientDelete/Default.aspx")
		' n is zero-based, so this clicks the second Delete link. Afterwards 269 rows remain, and
		' 10249/9 follows 10248/2 directly.
		b.Click("Delete", 1)
		Dim rows = b.Rows("RadGrid1")
		Assert.AreEqual(269, rows.Count)
		Assert.AreEqual({"10248", "2", "10249", "9"}, {rows(0)(1), rows(0)(2), rows(1)(1), rows(1)(2)})
	End Sub

	<Test>
	Public Sub MultiColumnEditFormOpensTheSecondEmployeeInTwoColumns()
		Dim b As New Browser()
		b.Get("/002/DataEditing/MultiColumnEditForm/DefaultVB.aspx")
		' One row of the edit form holds the labels with empty cells beside them.
		CollectionAssert.Contains(b.Rows("RadGrid1"), {"EmployeeID:", "", "LastName:", ""})
		Assert.AreEqual(1, FormRows(b, 17))
		Assert.AreEqual({"2", "Hayes", "Richard"}, {Value(b, "TB_EmployeeID"), Value(b, "TB_LastName"), Value(b, "TB_FirstName")})
	End Sub

	<Test>
	Public Sub TemplateFormUpdatesAnEmployeeAndKeepsTheFormOpenOnABadDate()
		Dim b As New Browser()
		b.Get("/002/DataEditing/TemplateFormUpdate/Default.aspx")
		' The second Edit link opens employee 2, whose title list starts on "Dr.".
		b.Click("Edit", 1)
		Assert.AreEqual("Dr.", Value(b, "ddlTOC"))
		Assert.AreEqual(1, FormRows(b, 10))
		b.Submit(Button(b, "Update"), Changes(Input(b, "TextBox2"), "Rick", Input(b, "ddlTOC"), "Mr."))
		StringAssert.Contains(">Employee 2 updated<", b.Html)
		Assert.AreEqual({"2", "Mr.", "Rick", "Hayes"}, Row(b, "2").Skip(1).Take(4).ToArray())
		b.Click("Edit", 2)
		' The third Edit link opens employee 3, and a text that is not a date is posted in
		' TextBox11.
		b.Submit(Button(b, "Update"), Changes(Input(b, "TextBox11"), "not a date"))
		StringAssert.Contains(">Unable to update Employees. Reason: ", b.Html)
		StringAssert.Contains("in BirthDate Column", b.Html)
		StringAssert.DoesNotContain("Employee 3 updated", b.Html)
		' The failed update keeps the form open with the entered text still posted.
		Assert.AreEqual("not a date", Value(b, "TextBox11"))
	End Sub

	<Test>
	Public Sub TemplateFormInsertsAnEmployeeAfterTheLastID()
		Dim b As New Browser()
		b.Get("/002/DataEditing/TemplateFormUpdate/Default.aspx")
		b.Click("Add new record")
		' The insert form starts on "Mrs.", and the new row gets ID 10.
		Assert.AreEqual("Mrs.", Value(b, "ddlTOC"))
		Assert.AreEqual({"10", "Mrs.", "Ann", "Lee"}, InsertAnnLee(b))
	End Sub

	<Test>
	Public Sub UserControlEditFormUpdatesAndInsertsEmployees()
		Dim b As New Browser()
		b.Get("/002/DataEditing/UserControlEditForm/DefaultVB.aspx")
		' Field names join control ids with "$", so the suffix includes the user control's id.
		Assert.AreEqual("Hayes", Value(b, "EditFormControl$TextBox3"))
		b.Submit(Button(b, "Update"), Changes(Input(b, "TextBox3"), "Hayes-Smith"))
		Assert.AreEqual("Hayes-Smith", Row(b, "2")(4))
		b.Click("Add new record")
		Assert.AreEqual(1, FormRows(b, 10), "the insert form")
		' This page's insert form defaults the title to "Dr.", unlike the template form's "Mrs.".
		Assert.AreEqual({"10", "Dr.", "Ann", "Lee"}, InsertAnnLee(b))
	End Sub

	<Test>
	Public Sub UserControlAlternativeShowsTheEditedEmployee()
		Dim b As New Browser()
		b.Get("/002/DataEditing/UserControlAlternative/DefaultVB.aspx")
		b.Click("Edit", 2)
		Assert.AreEqual({"Julia", "Lawson", "Kirkland"}, {Value(b, "EditFormControl$TextBox2"), Value(b, "EditFormControl$TextBox3"), Value(b, "EditFormControl$TextBox5")})
		Assert.AreEqual(1, FormRows(b, 17))
	End Sub

	<Test>
	Public Sub ColumnTypesEditsBoolInACheckBoxAndADropDownAndExports()
		Dim b As New Browser()
		b.Get("/002/GeneralFeatures/ColumnTypes/Default.aspx")
		' In view mode, ALPEN's row has five more cells, then a disabled checked box, then the
		' text True.
		StringAssert.IsMatch("<td>ALPEN</td>(<td>[^<]*</td>){5}<td><span class=""aspNetDisabled""><input [^>]*checked[^>]*/></span></td><td>True</td>", b.Html)
		b.Click("Edit", 1)
		' In edit mode the same value appears as a list with False selected and as an unchecked
		' box.
		Assert.AreEqual({"True", "[False]"}, Options(b, "DDL_DropDownColumn"))
		StringAssert.IsMatch("<input id=""\w+CB_CheckBoxColumn"" type=""checkbox"" name=""[^""]+"" />", b.Html)
		' The export is taken while the edit form is open, and ALPEN's cell must still appear in
		' the exported table.
		b.Submit("btnExport")
		StringAssert.StartsWith("<html><body><table", b.Html)
		StringAssert.Contains("<td>ALPEN</td>", b.Html)
	End Sub

	<Test>
	Public Sub AccessingCellsAndRowsRefillsQuantitiesAndColoursTheShipName()
		Dim b As New Browser()
		b.Get("/002/Programming/AccessingCellsAndRows/Default.aspx")
		b.Click("Edit", 1)
		Dim orders = Input(b, "DDL_ddlOrderID")
		' The list posts back under its own name with order 10250 chosen, which refills the
		' quantity list.
		b.PostBack(orders, "", Changes(orders, "10250"))
		Assert.AreEqual({"5", "12", "19", "38"}, Options(b, "DDL_ddlQuantity"))
		StringAssert.Contains("<b>The available options for 'Quantity' has been changed</b>", b.Html)
		' Index 2 picks the third CheckBox1 in the markup.
		Dim box = Input(b, "CheckBox1", 2)
		b.PostBack(box, "", Changes(box, "on"))
		StringAssert.Contains("<td style=""color:orange;"">Baltic Trading AB</td>", b.Html)
		' Nothing leaves the box out of the post, which unchecks it, and the ship name turns back
		' to black.
		b.PostBack(box, "", Changes(box, Nothing))
		StringAssert.Contains("<td style=""color:black;"">Baltic Trading AB</td>", b.Html)
	End Sub

	<Test>
	Public Sub SelectRowWithCheckBoxSelectsTheCheckedRows()
		Dim b As New Browser()
		b.Get("/002/Programming/SelectRowWithCheckBox/Default.aspx")
		' Indices 1 and 3 pick the second and fourth boxes, which belong to ANDES and BERGE.
		b.PostBack(Input(b, "CheckBox1", 1), "", Changes(Input(b, "CheckBox1", 1), "on"))
		Dim third = Input(b, "CheckBox1", 3)
		b.PostBack(third, "", Changes(third, "on"))
		' The lambda re-reads the markup on each call. It collects the first word after the
		' checked box in each selected row.
		Dim selected = Function() Regex.Matches(b.Html, "<tr[^>]*class=""SelectedRow_Default"">\s*<td><input [^>]*checked[^>]*/></td><td>(\w+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
		Assert.AreEqual({"ANDES", "BERGE"}, selected())
		' Unchecking the fourth box deselects BERGE only, leaving ANDES selected.
		b.PostBack(third, "", Changes(third, Nothing))
		Assert.AreEqual({"ANDES"}, selected())
	End Sub

End Class
