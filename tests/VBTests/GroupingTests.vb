' Tests of the 002 grouping pages, each driving a page of the running sites through Tests.Browser.
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class GroupingTests

	' Checks that each data row sits under the headers of its own groups, one header per group
	' ("- Field: value"), and that the groups of each level come in ascending order; returns the
	' values of the top-level groups.
	Friend Shared Function AssertGroups(rows As List(Of String()), fields As String(), columns As Integer()) As List(Of String)
		' For each level, this holds the value of the last group header seen. It is Nothing until
		' a header at that level appears.
		Dim current(fields.Length - 1) As String
		Dim top As New List(Of String)
		For Each row In rows
			' A row with one cell is a group header; data rows have more cells.
			If row.Length = 1 Then
				' A header begins with "- " when expanded or "+ " when collapsed. With no matching
				' field, FindIndex gives -1 and the next line throws.
				Dim level = Array.FindIndex(fields, Function(f) row(0).StartsWith("- " & f & ": ") OrElse row(0).StartsWith("+ " & f & ": "))
				' Four characters cover "- " and ": ", and any aggregates after ";" are dropped.
				' For example, "- City: Sao Paulo; Customers: 2" gives "Sao Paulo".
				Dim value = row(0).Substring(fields(level).Length + 4).Split(";"c)(0)
				' The comparison is strict and ordinal, so a repeated header value fails, and
				' uppercase sorts before lowercase.
				Assert.That(current(level) Is Nothing OrElse String.CompareOrdinal(current(level), value) < 0, "group order at " & row(0))
				current(level) = value
				' Clearing the deeper levels lets the city order start over under each new
				' country.
				For deeper = level + 1 To fields.Length - 1
					current(deeper) = Nothing
				Next
				If level = 0 Then top.Add(value)
			Else
				For level = 0 To fields.Length - 1
					' Every data row must match the current header at each level. A data row
					' before any header compares against Nothing and fails.
					Assert.AreEqual(current(level), row(columns(level)), String.Join(" | ", row))
				Next
			End If
		Next
		Return top
	End Function

	Private Shared Function PanelItems(browser As Browser) As String()
		' Each group panel item's text is taken up to the space before its link.
		Return Regex.Matches(browser.Html, "<span class=""GroupPanelItems_Default"">([^<]*) <a").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
	End Function

	<Test>
	Public Sub ExpressionsGroupsByTheTypedExpressions()
		Dim browser As New Browser()
		browser.Get("/002/GroupBy/Expressions/default.aspx")
		browser.Submit("btnGroupBy", New Dictionary(Of String, String) From {{"TextBox1", "Country Group By Country"}})
		' Country groups are checked against column 1, and eleven top-level groups are expected.
		Assert.AreEqual(11, AssertGroups(browser.Rows("RadGrid1"), {"Country"}, {1}).Count)
		browser.Submit("btnGroupBy", New Dictionary(Of String, String) From {{"TextBox1", "City, Count(CustomerID) Customers Group By City"}})
		Dim rows = browser.Rows("RadGrid1")
		' The second expression adds City under the existing Country grouping, and City is checked
		' against column 2.
		AssertGroups(rows, {"Country", "City"}, {1, 2})
		Assert.AreEqual({"- City: Sao Paulo; Customers: 2"}, rows.Find(Function(r) r(0).StartsWith("- City: Sao Paulo")))
		' All thirty customers appear as data rows beneath the headers.
		Assert.AreEqual(30, rows.FindAll(Function(r) r.Length > 1).Count)
		Assert.AreEqual("$2,448.78", rows.Find(Function(r) r(0) = "ALPEN")(6))
		browser.Submit("btnClearAll")
		' After clearing, no one-cell header rows remain.
		Assert.IsFalse(browser.Rows("RadGrid1").Exists(Function(r) r.Length = 1))
	End Sub

	<Test>
	Public Sub ExpressionsShowsWhyAnExpressionCannotBeAdded()
		Dim browser As New Browser()
		browser.Get("/002/GroupBy/Expressions/default.aspx")
		' Each typed expression must be refused with a message, and the grid must not be rendered.
		For Each typed In {"Country Group By", "Max(Country Group By Country", "Sum(City) Group By City", "Region Group By Region"}
			browser.Submit("btnGroupBy", New Dictionary(Of String, String) From {{"TextBox1", typed}})
			StringAssert.Contains("<strong>Cannot add group by expression: ", browser.Html, typed)
			StringAssert.DoesNotContain("id=""RadGrid1""", browser.Html, typed)
		Next
		' nothing was added: the grid comes back ungrouped
		browser.Submit("btnPostBack")
		' A plain postback shows all thirty rows ungrouped, so no refused expression was kept.
		Assert.AreEqual(30, browser.Rows("RadGrid1").Count)
	End Sub

	<Test>
	Public Sub ExpressionsCollapsesGroupsByDefaultAndExpandsOne()
		Dim browser As New Browser()
		browser.Get("/002/GroupBy/Expressions/default.aspx")
		browser.Submit("btnGroupBy")
		' Posting CheckBox1 as Nothing unchecks it, which leaves only the eleven collapsed country
		' headers.
		browser.PostBack("CheckBox1", "", New Dictionary(Of String, String) From {{"CheckBox1", Nothing}})
		Dim rows = browser.Rows("RadGrid1")
		Assert.AreEqual(11, rows.Count)
		Assert.IsTrue(rows.TrueForAll(Function(r) r(0).StartsWith("+ Country: ")))
		' Only the "+" link in the row whose cell reads "+ Country: Germany" counts.
		browser.Click("+", row:="+ Country: Germany")
		rows = browser.Rows("RadGrid1")
		AssertGroups(rows, {"Country"}, {1})
		' The IDs are sorted, so the assertion does not depend on their order inside the group.
		Assert.AreEqual({"BERGE", "ELBEH", "KONIG", "SPREE"}, rows.FindAll(Function(r) r.Length > 1).ConvertAll(Function(r) r(0)).OrderBy(Function(id) id))
		Assert.IsTrue(rows.Exists(Function(r) r(0) = "- Country: Germany"))
	End Sub

	<Test>
	Public Sub GroupLoadModeClientGroupsByCountryThenCity()
		Dim browser As New Browser()
		browser.Get("/002/GroupBy/GroupLoadModeClient/default.aspx")
		Assert.AreEqual(11, AssertGroups(browser.Rows("RadGrid1"), {"Country", "City"}, {1, 2}).Count)
		Assert.AreEqual({"Country", "City"}, PanelItems(browser))
		StringAssert.Contains("""GroupLoadMode"":""Client""", browser.Html)
		' a collapsed group's two cities and three customers are sent hidden
		browser.Click("-", row:="- Country: Brazil")
		' After the collapse, eleven country headers, twenty-two city headers and thirty customers
		' are still sent.
		Assert.AreEqual(11 + 22 + 30, browser.Rows("RadGrid1").Count)
		' The hidden style is counted across the whole page.
		Assert.AreEqual(5, Regex.Matches(browser.Html, "style=""display:none;""").Count)
	End Sub

	<Test>
	Public Sub OutlookStyleGroupsByCountryAndByAColumnFromItsHeader()
		Dim browser As New Browser()
		browser.Get("/002/GroupBy/OutlookStyle/default.aspx")
		AssertGroups(browser.Rows("RadGrid1"), {"Country"}, {1})
		Assert.AreEqual({"Country"}, PanelItems(browser))
		' the Group link of the third column, City
		browser.Click("Group", 2)
		AssertGroups(browser.Rows("RadGrid1"), {"Country", "City"}, {1, 2})
		Assert.AreEqual({"Country", "City"}, PanelItems(browser))
		' The first Ungroup link removes Country, which leaves City as the only grouping.
		browser.Click("Ungroup")
		AssertGroups(browser.Rows("RadGrid1"), {"City"}, {2})
		Assert.AreEqual({"City"}, PanelItems(browser))
	End Sub

End Class
