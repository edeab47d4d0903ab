' Tests of the 002 hierarchy pages: expanding an item shows the detail rows that belong to it.
Imports System.Text.RegularExpressions
Imports NUnit.Framework
Imports Tests

Public Class HierarchyTests

	' The rows of the n-th detail table (of the given detail index) in the page, in document order.
	Private Shared Function Detail(browser As Browser, Optional n As Integer = 0, Optional index As Integer = 0) As List(Of String())
		' Collects the id of every element whose id ends in "_Detail<index>_Table", in document
		' order, so n counts tables of that one detail index across the whole page. Nested tables
		' at the same index are counted too. For example, Detail(browser, 1) is the second Detail0
		' table on the page. ids(n) throws if fewer than n + 1 tables matched.
		Dim ids = Regex.Matches(browser.Html, "id=""([^""]+_Detail" & index & "_Table)""")
		Return browser.Rows(ids(n).Groups(1).Value)
	End Function

	''' <summary>
	''' Loads the page, then clicks "+" in the row holding each cell in turn. A later cell can
	''' therefore name a row that only appeared after an earlier expansion.
	''' </summary>
	Private Shared Function Expand(page As String, ParamArray cells() As String) As Browser
		Dim browser As New Browser()
		browser.Get(page)
		For Each cell In cells
			browser.Click("+", row:=cell)
		Next
		Return browser
	End Function

	Private Shared Function Selected(browser As Browser) As String()
		' Takes the first row whose class is exactly SelectedRow_Default. Singleline lets ".*?"
		' cross line breaks, and the lazy match stops at that row's first "</tr>". If no row is
		' selected, the group is empty and the result is an empty array. Only cells written as a
		' bare "<td>" are read.
		Dim row = Regex.Match(browser.Html, "<tr[^>]*class=""SelectedRow_Default"">(.*?)</tr>", RegexOptions.Singleline)
		Return Regex.Matches(row.Groups(1).Value, "<td>(.*?)</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
	End Function

	<Test>
	Public Sub DeclarativeRelationsShowsTheOrdersOfTheExpandedCustomerAndTheirLines()
		Dim browser = Expand("/002/Hierarchy/DeclarativeRelations/Default.aspx", "ANDES")
		Dim orders = Detail(browser)
		Assert.AreEqual(4, orders.Count)
		' Column 2 of each order row holds the customer id, so every order shown belongs to ANDES.
		Assert.IsTrue(orders.TrueForAll(Function(r) r(2) = "ANDES"))
		' Column 1 of the second order holds its order id, which identifies the row to expand.
		browser.Click("+", row:=orders(1)(1))
		' The lines table opened under that order is the second Detail0 table in document order,
		' after the orders table itself.
		Dim lines = Detail(browser, 1)
		Assert.That(lines.Count, Iz.GreaterThan(1))
		' Column 0 of each line row repeats the order id it was expanded from.
		Assert.IsTrue(lines.TrueForAll(Function(r) r(0) = orders(1)(1)))
	End Sub

	<Test>
	Public Sub HierarchyLoadModeClientRendersEveryDetailTableHidden()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/HierarchyLoadModeClient/Default.aspx")
		' All 120 detail tables are already in the first response, before any click.
		Assert.AreEqual(120, Regex.Matches(browser.Html, "_Detail0_Table""").Count)
		' The same count of rows is rendered with display:none, so every detail table starts out
		' hidden.
		Assert.AreEqual(120, Regex.Matches(browser.Html, "<tr id=""[^""]+"" style=""display:none;"">").Count)
	End Sub

	<Test>
	Public Sub HierarchyLoadModeMixedLoadsOrdersOnDemandAndTheirLinesAtOnce()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/HierarchyLoadModeMixed/Default.aspx")
		StringAssert.DoesNotContain("_Detail0_Table", browser.Html)
		browser.Click("+", row:="ANDES")
		' Expanding ANDES adds its orders table plus one lines table for each of its 4 orders, 5
		' tables in all, in a single response.
		Assert.AreEqual(1 + 4, Regex.Matches(browser.Html, "_Detail0_Table""").Count)
	End Sub

	<Test>
	Public Sub ThreeLevelSelectsTheSecondLineOfTheSecondOrderOfTheSecondCustomer()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/ThreeLevel/Default.aspx")
		' Keeps only rows with more than five cells as the order rows of the first Detail0 table.
		Dim orders = Detail(browser).FindAll(Function(r) r.Length > 5)
		Assert.AreEqual("ANDES", orders(1)(2))
		' The page opens with the second row of the second Detail0 table already selected.
		Assert.AreEqual(Detail(browser, 1)(1), Selected(browser))
		Assert.AreEqual(orders(1)(1), Selected(browser)(0))
		' expanding another customer leaves the open order and its selected line as they are
		Dim selectedLine = Selected(browser)
		browser.Click("+", row:="ELBEH")
		Assert.AreEqual(selectedLine, Selected(browser))
		' Three Detail0 tables in all once ELBEH is expanded as well.
		Assert.AreEqual(3, Regex.Matches(browser.Html, "_Detail0_Table""").Count)
	End Sub

	<Test>
	Public Sub FilteringDetailTablesSelectsThePathThenFiltersTheOrders()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/FilteringDetailTables/Default.aspx")
		Assert.AreEqual({"10279", "9", "27.4", "19", "0.125"}, Selected(browser))
		' The OrderID filter box of a Detail0 table has a name containing
		' "$Detail0$<word>$FilterTextBox_OrderID".
		Dim box = Regex.Match(browser.Html, "name=""([^""]+\$Detail0\$\w+\$FilterTextBox_OrderID)""").Groups(1).Value
		' The filter button's name is the box's name with FilterTextBox_ changed to Filter_. The
		' box is sent with 10309 in the same post.
		browser.Submit(box.Replace("FilterTextBox_", "Filter_"), New Dictionary(Of String, String) From {{box, "10309"}})
		' Order rows with a non-empty id cell are compared. Only 10309 survives the filter.
		Assert.AreEqual({"10309"}, Detail(browser).FindAll(Function(r) r.Length > 5 AndAlso r(1) <> "").Select(Function(r) r(1)).ToArray())
		browser.Click("+", row:="ELBEH")
		' The filter on the orders level is still applied after another customer is expanded.
		Assert.AreEqual({"10309"}, Detail(browser).FindAll(Function(r) r.Length > 5 AndAlso r(1) <> "").Select(Function(r) r(1)).ToArray())
	End Sub

	<Test>
	Public Sub TwoTablesAtLevelShowsTheOrdersCustomerAndEmployee()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/TwoTablesAtLevel/Default.aspx")
		' The first master row carries the order id in cell 1, the customer in cell 2 and the
		' employee in cell 3.
		Dim order = browser.Rows("RadGrid1")(0)
		browser.Click("+", row:=order(1))
		' Two detail tables sit at one level. Index 0 picks the customer table and index 1 the
		' employee table.
		Assert.AreEqual(order(2), Detail(browser, 0, 0)(0)(0))
		Assert.AreEqual(order(3), Detail(browser, 0, 1)(0)(0))
	End Sub

	<Test>
	Public Sub DefiningStructureBindsEachLevelPerParent()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/DefiningStructure/Default.aspx")
		' 15 top-level rows whose id matches the ctl00_ctl00_ctl<n> pattern and whose class is
		' GridRow.
		Assert.AreEqual(15, Regex.Matches(browser.Html, "<tr id=""ctl00_ctl00_ctl\d+"" class=""GridRow"">").Count)
		StringAssert.Contains("Country: Brazil", browser.Html)
		browser.Click("+", row:="ANDES")
		' ANDES's order rows are the rows of exactly three cells. Column 1 holds their order ids.
		Assert.AreEqual({"10249", "10279", "10309", "10328"}, Detail(browser).FindAll(Function(r) r.Length = 3).Select(Function(r) r(1)).ToArray())
		StringAssert.Contains("Required shipping date: 8/1/2023 12:00:00 AM; SumOfFreight: Total shipping cost is 186.25", browser.Html, "10309 and 10328 share the date")
	End Sub

	<Test>
	Public Sub SelfReferencingNestsEachRowUnderItsParent()
		Dim browser As New Browser()
		browser.Get("/002/Hierarchy/SelfReferencing/Default.aspx")
		' Every cell holding plain text, in document order, follows the nesting depth-first.
		Dim names = Regex.Matches(browser.Html, "<td>([^<]+)</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
		Assert.AreEqual({"Beverages", "Coffee", "Espresso", "Cold Brew", "Tea", "Green Tea", "Black Tea", "Pantry"}, names.Take(8).ToArray())
		' The header of each nested table is rendered but hidden.
		StringAssert.Contains("<tr id=""RadGrid1_ctl00_ctl01"" class=""GridHeader_Default"" style=""display:none;"">", browser.Html)
		' Coffee collapses, and stays so while its sibling Tea closes and opens again
		browser.Click("-", row:="Coffee")
		browser.Click("-", row:="Tea")
		browser.Click("+", row:="Tea")
		names = Regex.Matches(browser.Html, "<td>([^<]+)</td>").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
		' Coffee's children Espresso and Cold Brew are gone, while Tea's children are back after
		' it was reopened.
		Assert.AreEqual({"Beverages", "Coffee", "Tea", "Green Tea", "Black Tea", "Pantry"}, names.Take(6).ToArray())
	End Sub

	<Test>
	Public Sub AppearanceShowsTheCustomersLinesAndAppliesTheChosenColours()
		Dim browser = Expand("/002/Programming/Appearance/Default.aspx", "Alpenblick Handel")
		' The customers table's header row is not rendered.
		StringAssert.DoesNotContain("<th>CustomerID</th><th>CompanyName</th>", browser.Html)
		Dim lines = Detail(browser)
		Assert.That(lines.Count, Iz.GreaterThan(1))
		Assert.IsTrue(lines.TrueForAll(Function(r) r(0) = "ALPEN"))
		' Applies item colours to the Customers level. ColorPicker1 is the text colour and
		' ColorPicker2 the background, as the next assertion expects.
		browser.Submit("btnApply", New Dictionary(Of String, String) From {{"DropDownList1", "Customers"}, {"DropDownList4", "ItemStyle"}, {"ColorPicker1", "Red"}, {"ColorPicker2", "Yellow"}})
		StringAssert.Contains("class=""GridRow_Default"" style=""background-color:Yellow;color:Red;""", browser.Html)
		' a detail level's colours outlive the next postback too
		browser.Submit("btnApply", New Dictionary(Of String, String) From {{"DropDownList1", "OrderDetails"}, {"DropDownList4", "ItemStyle"}, {"ColorPicker1", "Blue"}, {"ColorPicker2", "White"}})
		' Button1 only causes another postback, and the OrderDetails colours must survive it.
		browser.Submit("Button1")
		StringAssert.Contains("class=""GridRow_Default"" style=""background-color:White;color:Blue;""", browser.Html)
	End Sub

End Class
