' Tests of the 002 sorting and filtering pages, each driving a page of the running sites through Tests.Browser.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class SortingFilteringTests

	Private Const Sorting As String = "/002/GeneralFeatures/Sorting/default.aspx"
	Private Const Sort As String = "/002/Programming/Sort/Default.aspx"
	Private Const Filt As String = "/002/GeneralFeatures/Filt/Default.aspx"

	Private Shared Function Ordered(values As String(), descending As Boolean) As String()
		' Sorts case-insensitively with the invariant culture. Descending reverses the result, so
		' values that compare equal also come out reversed.
		Dim sorted = values.OrderBy(Function(v) v, StringComparer.InvariantCultureIgnoreCase).ToArray()
		' For example, {"b", "A", "a"} gives A, a, b ascending and b, a, A descending.
		Return If(descending, sorted.Reverse().ToArray(), sorted)
	End Function

	' types the value in the column's filter box and clicks its Filter button
	Private Shared Sub FilterBy(browser As Browser, uniqueName As String, value As String)
		' Finds the filter box whose name ends in "$FilterTextBox_<uniqueName>".
		Dim box = Regex.Match(browser.Html, "name=""([^""]*\$FilterTextBox_" & uniqueName & ")""").Groups(1).Value
		' The matching Filter_ button is submitted together with the box's new value.
		browser.Submit(box.Replace("$FilterTextBox_", "$Filter_"), New Dictionary(Of String, String) From {{box, value}})
	End Sub

	Private Shared Function Label(browser As Browser) As String
		' Returns an empty string when the page has no SortLabel span.
		Return Regex.Match(browser.Html, "<span id=""SortLabel"">(.*?)</span>").Groups(1).Value
	End Function

	<Test>
	Public Sub NaturalSortEndsInSourceOrderAndWithoutItGoesBackToAscending()
		Dim browser As New Browser()
		browser.Get(Sorting)
		' The company names in source order, before any sort.
		Dim names = browser.Column("RadGrid1", 1)
		browser.Click("CompanyName")
		' The first click sorts ascending and the second descending.
		browser.Click("CompanyName")
		Assert.AreEqual(Ordered(names, True), browser.Column("RadGrid1", 1))
		browser.Click("CompanyName")
		' A third click drops the sort, restoring source order.
		Assert.AreEqual(names, browser.Column("RadGrid1", 1))
		' Setting Dropdownlist2 to False removes the unsorted step, so the clicks cycle ascending,
		' descending, ascending.
		browser.PostBack("Dropdownlist2", "", New Dictionary(Of String, String) From {{"Dropdownlist2", "False"}})
		For i = 1 To 3
			browser.Click("CompanyName")
		Next
		Assert.AreEqual(Ordered(names, False), browser.Column("RadGrid1", 1))
	End Sub

	<Test>
	Public Sub CheckBox1AddsTheClickedColumnAfterTheOthersAscending()
		Dim browser As New Browser()
		browser.Get(Sorting)
		Dim rows = browser.Rows("RadGrid1")
		StringAssert.Contains(">Customized</a>", browser.Html)
		browser.Click("ContactTitle")
		Assert.AreEqual(Ordered(rows.Select(Function(r) r(3)).ToArray(), False), browser.Column("RadGrid1", 3))
		' With CheckBox1 on, ContactName becomes a second sort key after ContactTitle, both
		' ascending.
		browser.Click("ContactName", changes:=New Dictionary(Of String, String) From {{"CheckBox1", "on"}})
		Dim expected = rows.OrderBy(Function(r) r(3), StringComparer.InvariantCultureIgnoreCase).ThenBy(Function(r) r(2), StringComparer.InvariantCultureIgnoreCase).Select(Function(r) r(2)).ToArray()
		Assert.AreEqual(expected, browser.Column("RadGrid1", 2))
	End Sub

	<Test>
	Public Sub CustomSortingOrdersTheQueryAndShowsTheSortString()
		Dim browser As New Browser()
		browser.Get(Sort)
		' The customer ids from the Sort page serve as the full list.
		Dim ids = browser.Column("RadGrid1", 0)
		browser.Get(Sorting)
		' Checking CheckBox2 turns on custom sorting. The label shows "[empty]" until a column is
		' sorted.
		browser.PostBack("CheckBox2", "", New Dictionary(Of String, String) From {{"CheckBox2", "on"}})
		Assert.AreEqual("Grid sort string: [empty]", Label(browser))
		browser.Click("Customized")
		' The second click on Customized sorts CustomerID descending.
		browser.Click("Customized")
		Assert.AreEqual("Grid sort string: CustomerID DESC", Label(browser))
		' the ten rows are the last ten of all the customers, not the first ten reversed
		Assert.AreEqual(Ordered(ids, True).Take(10).ToArray(), browser.Column("RadGrid1", 0))
	End Sub

	<Test>
	Public Sub SortAddsExpressionsInTurnAndClearRestoresSourceOrder()
		Dim browser As New Browser()
		browser.Get(Sort)
		Dim rows = browser.Rows("RadGrid1")
		browser.Submit("btnAddExpression", New Dictionary(Of String, String) From {{"DropDownList3", "Country"}, {"DropDownList2", "Descending"}})
		' Country descending is the first key and City ascending the second.
		browser.Submit("btnAddExpression", New Dictionary(Of String, String) From {{"DropDownList3", "City"}, {"DropDownList2", "Ascending"}})
		Dim expected = rows.OrderByDescending(Function(r) r(1), StringComparer.InvariantCultureIgnoreCase).ThenBy(Function(r) r(2), StringComparer.InvariantCultureIgnoreCase).Select(Function(r) r(1) & "/" & r(2)).ToArray()
		Assert.AreEqual(expected, browser.Rows("RadGrid1").Select(Function(r) r(1) & "/" & r(2)).ToArray())
		browser.Submit("Clear")
		' Clear brings back the rows exactly as first loaded.
		Assert.AreEqual(rows, browser.Rows("RadGrid1"))
	End Sub

	<Test>
	Public Sub HeaderSortReplacesTheOthersUnlessMultiColumnSortingIsOn()
		Dim browser As New Browser()
		browser.Get(Sort)
		Dim rows = browser.Rows("RadGrid1")
		browser.Click("City")
		' Without multi-column sorting, the Country click replaces the City sort. Rows with equal
		' countries stay in source order, as OrderBy is stable.
		browser.Click("Country")
		Assert.AreEqual(rows.OrderBy(Function(r) r(1), StringComparer.InvariantCultureIgnoreCase).Select(Function(r) r(0)).ToArray(), browser.Column("RadGrid1", 0))
		' DropDownList1 set to True lets City be added after the existing Country sort.
		browser.PostBack("DropDownList1", "", New Dictionary(Of String, String) From {{"DropDownList1", "True"}})
		browser.Click("City")
		Dim expected = rows.OrderBy(Function(r) r(1), StringComparer.InvariantCultureIgnoreCase).ThenBy(Function(r) r(2), StringComparer.InvariantCultureIgnoreCase).Select(Function(r) r(0)).ToArray()
		Assert.AreEqual(expected, browser.Column("RadGrid1", 0))
	End Sub

	<Test>
	Public Sub FiltKeepsTheMatchingProductsAndTotalsTheirPrices()
		Dim browser As New Browser()
		browser.Get(Filt)
		' "JAM" matches a part of a product name regardless of case.
		FilterBy(browser, "ProductName", "JAM")
		Assert.AreEqual({"Wild Blueberry Jam"}, browser.Column("RadGrid1", 1))
		' The last row's column 3 is the footer total of the filtered prices.
		Assert.AreEqual("$11.8", browser.Rows("RadGrid1").Last()(3))
	End Sub

	<Test>
	Public Sub FilterOnOtherColumnsNeedsAnEqualValueAndAnEmptyBoxRemovesIt()
		Dim browser As New Browser()
		browser.Get(Filt)
		FilterBy(browser, "Discontinued", "True")
		Assert.AreEqual({"Fig Balsamic Vinegar", "Pesto Genovese"}, browser.Column("RadGrid1", 1))
		FilterBy(browser, "UnitPrice", "15.20")
		' The UnitPrice filter is combined with the Discontinued filter already applied.
		Assert.AreEqual({"Pesto Genovese"}, browser.Column("RadGrid1", 1))
		FilterBy(browser, "UnitPrice", "abc")
		Assert.AreEqual(0, browser.Column("RadGrid1", 1).Length)
		' A price box that isn't a number matches no rows, and the total falls to $0.
		Assert.AreEqual("$0", browser.Rows("RadGrid1").Last()(3))
		FilterBy(browser, "UnitPrice", "")
		FilterBy(browser, "Discontinued", "")
		' Emptying both boxes removes both filters, bringing back all 20 products.
		Assert.AreEqual(20, browser.Column("RadGrid1", 1).Length)
	End Sub

End Class
