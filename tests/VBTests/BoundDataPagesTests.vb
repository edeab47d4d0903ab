' Tests of the 001 and 002 pages that show bound data, each driving a page of the running sites through Tests.Browser.
Imports NUnit.Framework
Imports Tests

Public Class BoundDataPagesTests

	' The customers' IDs in the order the Customers table holds them.
	Private Shared ReadOnly CustomerIds As String() = {"ALPEN", "ANDES", "BALTI", "BERGE", "BLUEH", "BRIGH", "CAFEL", "CASAV", "CORNE", "DELIZ",
		"ELBEH", "ESTRE", "FRANC", "GREEN", "HAVEN", "IBERI", "JARDI", "KONIG", "LAKES", "MAISO",
		"MERCA", "NORTH", "OLIVA", "PACIF", "QUART", "RIOSU", "SEINE", "SPREE", "TAPAS", "TIDEW"}
	' The first customer's six columns the pages select.
	Friend Shared ReadOnly FirstCustomer As String() = {"ALPEN", "Alpenblick Handel", "Greta Hofer", "Owner", "Hauptplatz 12", "8010"}

	' The grid shows the first count customers with the six columns the pages select.
	Private Shared Sub AssertCustomers(rows As List(Of String()), count As Integer)
		' Browser.Rows keeps only rows that have td cells, so header rows drop out. The comparison
		' goes element by element, so the grid must show exactly count data rows in the table's
		' order. For example, count 20 expects ALPEN through MAISO.
		Assert.AreEqual(CustomerIds.Take(count).ToArray(), rows.ConvertAll(Function(r) r(0)).ToArray())
		' The whole first row is compared, so an extra, missing or reordered column fails here
		' even when the IDs match.
		Assert.AreEqual(FirstCustomer, rows(0))
	End Sub

	<Test>
	Public Sub CustomerGridPagesShowTheCustomers()
		For Each page In {"AJAX/RequestEvents/DefaultVB.aspx", "Client/ClientSideEvents/Default.aspx", "Client/KeyboardNavigation/KeyboardNavigationVB.aspx", "Client/Keys/KeysVB.aspx"}
			' Open throws on any status other than 200, so a page that fails to render stops the
			' loop before Rows is read.
			AssertCustomers(Tests.Browser.Open("/002/" & page).Rows("RadGrid1"), 30)
		Next
	End Sub

	<Test>
	Public Sub RecreateScriptsKeepsTheCarsAfterAPostback()
		Dim browser = Tests.Browser.Open("/002/AJAX/RecreateScripts/DefaultVB.aspx")
		Dim cars = {"Mazda1", "Mazda2", "Mazda3", "Nissan1", "Nissan2", "Nissan3", "Subaru1", "Subaru2", "Subaru3"}
		Assert.AreEqual(cars, browser.Rows("RadGrid1").ConvertAll(Function(r) r(0)).ToArray())
		' An empty target and argument post the form's current fields unchanged, which is a plain
		' round trip. The grid must rebuild the same nine rows from that postback.
		browser.PostBack("", "")
		Assert.AreEqual(cars, browser.Rows("RadGrid1").ConvertAll(Function(r) r(0)).ToArray())
	End Sub

	<Test>
	Public Sub ThirdPartyShowsFiveEmptyRows()
		Dim rows = Tests.Browser.Open("/002/AJAX/ThirdParty/DefaultVB.aspx").Rows("RadGrid1")
		' Each of the five expected rows is a single empty cell text. Repeat reuses one array, but
		' AreEqual compares contents, so that does not matter.
		Assert.AreEqual(Enumerable.Repeat({""}, 5).ToArray(), rows.ToArray())
	End Sub

	<Test>
	Public Sub GetClientGridObjectsShowsFourCustomerGrids()
		Dim browser = Tests.Browser.Open("/002/Client/GetClientGridObjects/GetClientGridObjectsVB.aspx")
		For Each grid In {"RadGrid1", "RadGrid2", "RadGrid3", "RadGrid4"}
			AssertCustomers(browser.Rows(grid), 30)
		Next
	End Sub

	<Test>
	Public Sub PagesWithoutControlsRenderTheirTitles()
		For Each page In {"/002/Client/GridInFrames/GridInFramesVB.aspx|Grid in frames", "/002/Client/GridInModalDialogs/GridInModalDialogsVB.aspx|Grid in modal dialogs",
				"/002/Telerik/GridExamples/Grid/Examples/Overview/Default.aspx|Overview"}
			Dim parts = page.Split("|"c)
			' The title is looked for in the raw markup, so any whitespace or attribute inside the
			' title tag fails the check.
			StringAssert.Contains("<title>" & parts(1) & "</title>", Tests.Browser.Open(parts(0)).Html)
		Next
	End Sub

	<Test>
	Public Sub ColorSchemesShowTheCustomersInTheirSkins()
		For Each skin In {"Brick", "Classic", "Desert", "Excel", "Glassy", "Green", "Grey", "Ice", "Lime", "Monochrome", "Orange", "Pink", "WinXP", "Windows", "Yellow"}
			' The file name is Default plus the skin, except Yellow, which uses DefaultCS. For
			' example, Brick gives Brick/DefaultBrick.aspx and Yellow gives Yellow/DefaultCS.aspx.
			Dim browser = Tests.Browser.Open("/002/Styles/ColorSchemes/" & skin & "/Default" & If(skin = "Yellow", "CS", skin) & ".aspx")
			StringAssert.Contains("<div id=""RadGrid1"" class=""Grid_" & skin & """>", browser.Html, skin)
			' Only the Classic page is expected to show 20 customers; every other skin shows 30.
			AssertCustomers(browser.Rows("RadGrid1"), If(skin = "Classic", 20, 30))
		Next
	End Sub

End Class
