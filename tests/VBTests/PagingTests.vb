' Tests of the 002 paging pages, each moving a grid to another page through Tests.Browser and checking the rows it shows.
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class PagingTests

	' Types into the pager's box (the field whose name ends in box) and presses the pager's button (the one with that text).
	Private Shared Sub EnterPage(browser As Browser, grid As String, box As String, button As String, page As String)
		' Takes the key of the first field named "<grid>$…$<box>". If no field matches, the key is
		' Nothing.
		Dim field = browser.Fields.Find(Function(f) f.Key.StartsWith(grid & "$") AndAlso f.Key.EndsWith("$" & box)).Key
		' Finds the submit element inside the grid whose value is the button text. The regex
		' expects the name attribute right before the value attribute.
		Dim name = Regex.Match(browser.Html, "name=""(" & grid & "\$[^""]*)"" value=""" & button & """").Groups(1).Value
		' Posts the button together with the typed page, then requires a 200 status.
		browser.Submit(name, New Dictionary(Of String, String) From {{field, page}})
		Assert.AreEqual(200, browser.StatusCode)
	End Sub

	<Test>
	Public Sub PagingMovesEachGridAndFiltersTheContactsByLetter()
		Dim browser = Tests.Browser.Open("/002/GeneralFeatures/Paging/Default.aspx")
		browser.Click("3", control:="RadGrid1")
		' Page 3 of RadGrid1 starts with MERCA.
		Assert.AreEqual("MERCA", browser.Rows("RadGrid1")(0)(0))
		browser.Click("2", control:="RadGrid2")
		' RadGrid2's pager row comes first, so its first data row sits at index 1.
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid2")(1)(0), "the pager is on top")
		EnterPage(browser, "RadGrid3", "PageBox", "Go", "3")
		Assert.AreEqual("MERCA", browser.Rows("RadGrid3")(1)(0))
		' Typing "x" leaves RadGrid3 on page 3.
		EnterPage(browser, "RadGrid3", "PageBox", "Go", "x")
		Assert.AreEqual("MERCA", browser.Rows("RadGrid3")(1)(0), "a box that isn't a number keeps the page")
		browser.Click("M", control:="RadGrid4")
		' The M filter leaves two contacts, and the letter pager row follows them in column 0.
		Assert.AreEqual({"Miguel Torres", "Marco Rossi", "A B C D E F G H I J K L M N O P Q R S T U V W X Y Z"}, browser.Column("RadGrid4", 0))
		browser.Click("<", control:="RadGrid1")
		' "<" moves RadGrid1 from page 3 back to page 2, while RadGrid4 keeps its letter filter.
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")(0)(0))
		Assert.AreEqual({"Miguel Torres", "Marco Rossi"}, browser.Column("RadGrid4", 0).Take(2).ToArray())
		browser.Click("All", control:="RadGrid4")
		' Choosing "All" shows 11 rows.
		Assert.AreEqual(11, browser.Rows("RadGrid4").Count)
	End Sub

	<Test>
	Public Sub PagerTemplateMovesToTheTypedPage()
		Dim browser = Tests.Browser.Open("/002/Programming/PagerTemplate/Default.aspx")
		EnterPage(browser, "RadGrid1", "tbPageNumber", "Go", "3")
		Assert.AreEqual("MERCA", browser.Rows("RadGrid1")(0)(0))
		EnterPage(browser, "RadGrid1", "tbPageNumber", "Go", "three")
		Assert.AreEqual("MERCA", browser.Rows("RadGrid1")(0)(0))
		EnterPage(browser, "RadGrid1", "tbPageNumber", "Go", "2")
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")(0)(0))
		EnterPage(browser, "RadGrid1", "tbPageNumber", "Go", "9")
		' Page 9 lands on the same page as page 3, so page 3 is the last one.
		Assert.AreEqual("MERCA", browser.Rows("RadGrid1")(0)(0), "past the last page shows the last")
	End Sub

	<Test>
	Public Sub SliderPagesByIdRangeThenByTheGrid()
		Dim browser = Tests.Browser.Open("/002/Programming/Slider/Default.aspx")
		Dim list = browser.Fields.Find(Function(f) f.Key.EndsWith("$PageList")).Key
		' Posts the PageList with 3 selected, asking the page for its third block of 15 IDs.
		browser.PostBack(list, "", New Dictionary(Of String, String) From {{list, "3"}})
		' page 3 of 15 rows asks for IDs 31 to 45: ID 31 is order 10255, product 64
		Dim rows = browser.Rows("RadGrid1")
		' 15 data rows followed by the pager row at index 15.
		Assert.AreEqual(16, rows.Count)
		Assert.AreEqual({"10255", "64"}, rows(0).Take(2).ToArray())
		StringAssert.EndsWith("of 200", rows(15)(0))
		browser.PostBack("ddlPagerMode", "", New Dictionary(Of String, String) From {{"ddlPagerMode", "Advanced"}})
		' the grid pages the first 200 rows itself: page 3 starts at the 31st row (ID 31, product 64)
		rows = browser.Rows("RadGrid1")
		Assert.AreEqual({"10255", "64"}, rows(0).Take(2).ToArray())
		' 200 rows at 15 per page gives 13.33, so 14 pages.
		Assert.AreEqual("Page: of 14", rows(15)(0))
	End Sub

	<Test>
	Public Sub SeoPagingPagesEachGridOnItsOwn()
		Dim browser = Tests.Browser.Open("/002/Programming/SEOPaging/Default.aspx")
		browser.Click("3", control:="RadGrid2")
		' Paging RadGrid2 to page 3 leaves RadGrid1 on its first page.
		Assert.AreEqual({"10255", "1"}, browser.Rows("RadGrid2")(0).Take(2).ToArray())
		Assert.AreEqual({"10248", "2"}, browser.Rows("RadGrid1")(0).Take(2).ToArray())
		' "..." goes to the next block of page numbers (pages 11, then 21) and back to the last page of the block before (20)
		browser.Click("...", control:="RadGrid1")
		browser.Click("...", 1, control:="RadGrid1")
		' The pager's last block runs 21 to 27, with no "..." after it.
		Assert.AreEqual("... 21 22 23 24 25 26 27", browser.Rows("RadGrid1").Last()(0))
		browser.Click("...", control:="RadGrid1")
		' The "..." before block 21 opens page 20, whose first row is order 10311, product 8.
		Assert.AreEqual({"10311", "8"}, browser.Rows("RadGrid1")(0).Take(2).ToArray())
		Assert.AreEqual("... 11 12 13 14 15 16 17 18 19 20 ...", browser.Rows("RadGrid1").Last()(0))
	End Sub

	<Test>
	Public Sub VirtualScrollPagingFetchesEachPageByIdRange()
		Dim browser = Tests.Browser.Open("/002/AJAX/VirtualScrollPaging/Default.aspx")
		' 50 rows per page put the pager at index 50. The pager reports 60 pages.
		StringAssert.EndsWith("of 60", browser.Rows("RadGrid1")(50)(0))
		browser.Click(">", control:="RadGrid1")
		' IDs 51 to 100 asked: ID 51 is order 10260, product 50; ID 100 is order 10272, product 8
		Dim rows = browser.Rows("RadGrid1")
		Assert.AreEqual({"10260", "50"}, rows(0).Take(2).ToArray())
		Assert.AreEqual({"10272", "8"}, rows(49).Take(2).ToArray())
	End Sub

	<Test>
	Public Sub MigrationPagesTheDataGridAndBothGrids()
		Dim browser = Tests.Browser.Open("/002/GeneralFeatures/Migration/Default.aspx")
		browser.Click(">", control:="DataGrid1")
		' DataGrid1's first data row is read at index 1, unlike RadGrid1 below.
		Assert.AreEqual("ELBEH", browser.Rows("DataGrid1")(1)(0))
		browser.Click(">", control:="RadGrid1")
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")(0)(0))
		browser.Click("3", control:="RadGrid2")
		Assert.AreEqual("MERCA", browser.Rows("RadGrid2")(0)(0))
		' Paging RadGrid2 leaves RadGrid1 on its second page.
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")(0)(0))
	End Sub

	<Test>
	Public Sub SimpleBindingPagesAndSortsThroughItsHandlers()
		Dim browser = Tests.Browser.Open("/002/Programming/SimpleBinding/Default.aspx")
		browser.Click(">", control:="RadGrid1")
		Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")(0)(0))
		browser.Click("ContactName", control:="RadGrid1")
		' Column 2 after sorting by ContactName, as shown on the page in view.
		Assert.AreEqual({"Ingrid Vogel", "Isabel Ramirez", "Jonas Krueger"}, browser.Column("RadGrid1", 2).Take(3).ToArray())
		browser.Click(">", control:="RadGrid1")
		Assert.AreEqual({"Pablo Navarro", "Quentin Roy"}, browser.Column("RadGrid1", 2).Take(2).ToArray())
	End Sub

End Class
