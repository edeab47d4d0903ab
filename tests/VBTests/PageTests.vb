' Tests of the 001 and 002 pages, each driving a page of the running sites through Tests.Browser.
Imports NUnit.Framework
Imports Tests

Public Class PageTests

	<Test>
	Public Sub WebForm1ListsTheEmployeesLastNames()
		Dim browser As New Browser()
		browser.Get("/001/WebForm1.aspx")
		' Column 0 of RadGrid1 lists the nine last names in this exact order.
		Assert.AreEqual({"Morgan", "Hayes", "Lawson", "Brennan", "Holt", "Tanaka", "Foster", "Reed", "Palmer"}, browser.Column("RadGrid1", 0))
	End Sub

	<Test>
	Public Sub ResourcesRendersItsUnboundDataGrid()
		Dim browser As New Browser()
		browser.Get("/001/Resources.aspx")
		Assert.AreEqual(200, browser.StatusCode)
		StringAssert.Contains("<title>Resources</title>", browser.Html)
		' The page renders without a single "<table" in its output.
		StringAssert.DoesNotContain("<table", browser.Html)
	End Sub

	<Test>
	Public Sub NeedDataSourceShowsTheCustomers()
		Dim browser As New Browser()
		browser.Get("/002/Programming/NeedDataSource/Default.aspx")
		StringAssert.Contains("<th>CustomerID</th><th>CompanyName</th><th>ContactName</th><th>ContactTitle</th><th>Address</th><th>PostalCode</th>", browser.Html)
		Dim rows = browser.Rows("RadGrid1")
		' 30 customer rows on the page.
		Assert.AreEqual(30, rows.Count)
		' The expected first row is shared with BoundDataPagesTests.
		Assert.AreEqual(BoundDataPagesTests.FirstCustomer, rows(0))
	End Sub

End Class
