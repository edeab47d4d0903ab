' Tests of the 002 pages that change grid settings, format, pivot, measure view state and export, through Tests.Browser.
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class ClientSettingsTests

	' Clicks a check box that posts back by itself, or picks a list's item.
	Private Shared Sub Change(b As Browser, name As String, Optional value As String = "")
		' An empty value toggles a check box. If the box is absent from Fields (unchecked), the
		' value becomes "on". If the box is present (checked), the value stays "" and the next
		' line turns it into Nothing, which Post leaves out, so the box unchecks. A list passes
		' the chosen item's value directly.
		If value = "" AndAlso Not b.Fields.Exists(Function(f) f.Key = name) Then value = "on"
		' The event target is the control's own name, as the control's own postback call would
		' send it, and the override replaces that field's posted value.
		b.PostBack(name, "", New Dictionary(Of String, String) From {{name, If(value = "", Nothing, value)}})
		Assert.AreEqual(200, b.StatusCode)
	End Sub

	Private Shared Function Settings(b As Browser, Optional grid As String = "RadGrid1") As String
		' The pattern captures the text assigned to window["grid_ClientSettings"] up to the first
		' ";</script>". When the script is absent it returns an empty string, so later Contains
		' assertions fail instead of throwing.
		Return Regex.Match(b.Html, "window\[""" & grid & "_ClientSettings""\] = (.*?);</script>").Groups(1).Value
	End Function

	''' <summary>
	''' Each case lists pairs of box and expected setting, separated by "|". Each pair gives the
	''' setting's value after that box has been toggled once, e.g. "CheckBox1
	''' AllowColumnsReorder:false".
	''' </summary>
	<TestCase("Client/ClientSideAPI/Default.aspx", "CheckBox1 ReorderColumnsOnClient:true|CheckBox2 ResizeGridOnColumnResize:true|CheckBox3 ClipCellContentOnResize:false")>
	<TestCase("Client/ColumnsReorder/Default.aspx", "CheckBox1 AllowColumnsReorder:false|CheckBox2 ReorderColumnsOnClient:true")>
	<TestCase("Client/Resizing/ResizingVB.aspx", "CheckBox1 AllowColumnResize:false|CheckBox2 AllowRowResize:true|CheckBox3 EnableRealTimeResize:true|CheckBox4 ResizeGridOnColumnResize:true|CheckBox5 ClipCellContentOnResize:false")>
	<TestCase("Client/Selecting/SelectingVB.aspx", "CheckBox1 AllowRowSelect:false|CheckBox3 EnableDragToSelectRows:false|CheckBox2 AllowMultiRowSelection:true")>
	Public Sub EachCheckBoxTurnsItsClientSetting(path As String, boxes As String)
		Dim b = Tests.Browser.Open("/002/" & path)
		For Each box In boxes.Split("|"c)
			' Every box is toggled in its own postback, in the listed order, before any setting is
			' checked. The final settings therefore reflect all the changes together.
			Change(b, box.Split(" "c)(0))
		Next
		For Each box In boxes.Split("|"c)
			' This turns "AllowColumnResize:false" into "AllowColumnResize":false, with the name
			' quoted as it appears in the settings text.
			StringAssert.Contains("""" & box.Split(" "c)(1).Replace(":", """:"), Settings(b))
		Next
		If path.Contains("Selecting") Then
			' The Selecting page has a second grid whose settings must begin with
			' AllowMultiRowSelection set to true. Both grids must still show ten rows after the
			' toggles.
			StringAssert.Contains("{""AllowMultiRowSelection"":true", Settings(b, "RadGrid2"))
			Assert.AreEqual({10, 10}, {b.Rows("RadGrid1").Count, b.Rows("RadGrid2").Count})
		End If
	End Sub

	<Test>
	Public Sub ScrollingTurnsHeaderFooterAndMovesThePager()
		Dim b = Tests.Browser.Open("/002/Client/Scrolling/ScrollingVB.aspx")
		Change(b, "CheckBox1")
		StringAssert.Contains("""AllowScroll"":false", Settings(b))
		Change(b, "CheckBox3")
		Change(b, "CheckBox4")
		Change(b, "DropDownList1", "TopAndBottom")
		Dim rows = b.Rows("RadGrid1")
		' pager, ten customers, the footer's empty cells, pager
		Assert.AreEqual({"<>", "ALPEN", "", "<>"}, {rows(0)(0), rows(1)(0), rows(11)(0), rows(12)(0)})
		' Any "<th" anywhere in the page counts, so a header cell outside the grid would fail this
		' too.
		Assert.IsFalse(b.Html.Contains("<th"), "no header")
		Change(b, "DropDownList1", "Top")
		' With the pager only at the top, the last row is the footer, whose first cell is empty.
		Assert.AreEqual("", b.Rows("RadGrid1").Last()(0))
	End Sub

	<Test>
	Public Sub LoadingTemplateTransparencyTakesOnlyNumbersInRange()
		Dim b = Tests.Browser.Open("/002/AJAX/LoadingTemplate/DefaultVB.aspx")
		' The entries are an in-range number, an out-of-range number, an empty entry and a
		' non-number. After each one the transparency must still read 30.
		For Each entry In {"30", "150", "", "x"}
			b.Submit("Button2", New Dictionary(Of String, String) From {{"TextBox1", entry}})
			' Two ClientSettings assignments in the page must start with the value 30. The entry
			' is passed as the failure message.
			Assert.AreEqual(2, Regex.Matches(b.Html, "_ClientSettings""\] = {""LoadingTemplateTransparency"":30,").Count, entry)
		Next
	End Sub

	<Test>
	Public Sub ResetAndRebindReturnsToTheFirstPageUnsortedAndUngrouped()
		Dim b = Tests.Browser.Open("/002/AJAX/OutOfGrid/DefaultVB.aspx")
		Dim first = b.Rows("RadGrid1")
		' These three steps run in order: the pager's ">" link, then the CompanyName header link,
		' then the Group link. After them the first row is the group header for ELBEH.
		b.Click(">")
		b.Click("CompanyName")
		b.Click("Group")
		Assert.AreEqual("- CustomerID: ELBEH", b.Rows("RadGrid1")(0)(0))
		' The event goes straight to RadGrid1 with the argument ResetAndRebind. The rows must then
		' equal the first page captured before the paging, sorting and grouping.
		b.PostBack("RadGrid1", "ResetAndRebind")
		Assert.AreEqual(first, b.Rows("RadGrid1"))
	End Sub

	<Test>
	Public Sub ColumnFormattingListsFormatTheirColumns()
		Dim b = Tests.Browser.Open("/002/Client/ColumnFormatting/Default.aspx")
		' The message names the culture that the expected dates, currency and decimals are written
		' in.
		Assert.AreEqual({"1", "1/15/2023", "$1,250.50", "0.13", "(206) 555-0144"}, b.Rows("RadGrid1")(0), "en-US")
		' Each entry is split at "=" into the list's name, used as it stands, and the format item
		' to pick. Every pick is a separate postback.
		For Each pick In {"ComboDates={0:yyyy-MM-dd HH:mm}", "ComboCurrrency={0:F0}", "ComboNumber={0:E2}", "ComboTelephone={0:###-###-####}"}
			Change(b, pick.Split("="c)(0), pick.Split("="c)(1))
		Next
		' The expected texts trace each format. $1,250.50 with F0 gives 1251. The number shown as
		' 0.13 at two decimals is 0.125, so E2 gives 1.25E-001. The phone number 2065550144 with
		' ###-###-#### gives 206-555-0144.
		Assert.AreEqual({"1", "2023-01-15 09:30", "1251", "1.25E-001", "206-555-0144"}, b.Rows("RadGrid1")(0))
	End Sub

	<Test>
	Public Sub PivotTurnsTheFirstFiveCustomersIntoColumns()
		Dim b = Tests.Browser.Open("/002/Programming/Pivot/Default.aspx")
		' After pivoting, each row's first cell names a customer field instead of holding a
		' customer.
		Assert.AreEqual({"CompanyName", "ContactName", "ContactTitle", "Address", "PostalCode"}, b.Rows("RadGrid1").ConvertAll(Function(r) r(0)).ToArray())
		' The pattern only finds th tags without attributes. The first header reads a single
		' space, followed by the first five IDs.
		Assert.AreEqual(" |ALPEN|ANDES|BALTI|BERGE|BLUEH", String.Join("|", Regex.Matches(b.Html, "<th>([^<]*)</th>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)))
		Assert.AreEqual(5, Regex.Matches(b.Html, "<td style=""[^""]*font-weight:bold").Count)
	End Sub

	<Test>
	Public Sub ViewStateSizeFollowsThePersistenceMode()
		Dim b = Tests.Browser.Open("/002/Programming/ViewState/Default.aspx")
		Dim rows = b.Rows("RadGrid1")
		' The lambda re-reads b.Html on each call. CInt throws if the "ViewState size is" text is
		' missing from the page.
		Dim size = Function() CInt(Regex.Match(b.Html, "ViewState size is (\d+)").Groups(1).Value)
		Dim kept = size()
		' The view state must be larger than the total character count of every cell shown.
		Assert.Greater(kept, rows.Sum(Function(r) r.Sum(Function(c) c.Length)), "it keeps at least the rows' text")
		Change(b, "DropDownList1", "No")
		' The size must shrink more than fiftyfold. For example, if kept is 5000, the new size
		' must be under 100.
		Assert.Less(size() * 50, kept)
		b.Submit("Button1")
		' With view state off, the same rows must come back after a submit, rebuilt by the page.
		Assert.AreEqual(rows, b.Rows("RadGrid1"), "rows again from NeedDataSource")
	End Sub

	<Test>
	Public Sub ExportWritesTheCurrentPageOrAllAsTheWholeResponse()
		Dim b = Tests.Browser.Open("/002/GeneralFeatures/Exporting/Default.aspx")
		' The test moves to page 2 first, so a current-page export can be told apart from page 1.
		b.Click(">")
		Dim page2 = b.Rows("RadGrid1")
		b.Submit("Button1")
		' Headers returns Nothing for a missing header, which fails the equality check.
		Assert.AreEqual("inline; filename=RadGridExportToExcel.xls", b.Headers("Content-Disposition"))
		StringAssert.StartsWith("<html><body><table", b.Html)
		' The export response replaces the page. Its table, with this id, must hold the same rows
		' as page 2.
		Assert.AreEqual(page2, b.Rows("RadGrid1_ctl00_Table"))
		' A fresh browser starts back on page 1 with new cookies and form state.
		b = Tests.Browser.Open("/002/GeneralFeatures/Exporting/Default.aspx")
		' Both boxes are posted as checked. Thirty rows means every page is exported, not just the
		' current one.
		b.Submit("Button2", New Dictionary(Of String, String) From {{"CheckBox1", "on"}, {"CheckBox2", "on"}})
		Assert.AreEqual(30, b.Rows("RadGrid1_ctl00_Table").Count)
		Assert.AreEqual("attachment; filename=RadGridExportToWord.doc", b.Headers("Content-Disposition"), "open in a new window")
	End Sub

End Class
