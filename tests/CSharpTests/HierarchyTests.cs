// Tests of the 003 hierarchy pages: expanding an item shows the detail rows that belong to it.
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class HierarchyTests
    {
        // The rows of the n-th detail table (of that detail index) in the page, in document order.
        private static List<string[]> Detail(Browser browser, int n = 0, int index = 0)
        {
            // Matches ids that end in "_Detail" + index + "_Table" (index 1 gives
            // "_Detail1_Table") and reads the rows of the n-th such table. Fewer than n + 1 tables
            // throws ArgumentOutOfRangeException.
            var ids = Regex.Matches(browser.Html, "id=\"([^\"]+_Detail" + index + "_Table)\"");
            return browser.Rows(ids[n].Groups[1].Value);
        }

        private static Browser Expand(string page, string cell)
        {
            var browser = new Browser();
            browser.Get(page);
            // Clicks the + of the row picked out by the given cell text, on a new browser for each
            // call.
            browser.Click("+", row: cell);
            return browser;
        }

        private static string[] Selected(Browser browser)
        {
            // Singleline lets .*? span line breaks while it stays lazy, so the match stops at the
            // first </tr>. Only the first selected row is read, and only cells written as a bare
            // <td> are taken. With no selected row the result is an empty array.
            var row = Regex.Match(browser.Html, "<tr[^>]*class=\"SelectedRow_Default\">(.*?)</tr>", RegexOptions.Singleline);
            return Regex.Matches(row.Groups[1].Value, "<td>(.*?)</td>").Cast<Match>().Select(m => m.Groups[1].Value).ToArray();
        }

        [Test]
        public void DeclarativeRelationsShowsTheOrdersOfTheExpandedCustomer()
        {
            var orders = Detail(Expand("/003/Hierarchy/DeclarativeRelations/DefaultCS.aspx", "ANDES"));
            Assert.AreEqual(4, orders.Count);
            // Column 2 of each order row holds the customer ID.
            Assert.IsTrue(orders.All(r => r[2] == "ANDES"));
        }

        [Test]
        public void ClientAndMixedLoadModesRenderTheirLevelsAtOnce()
        {
            var browser = new Browser();
            browser.Get("/003/Hierarchy/HierarchyLoadModeClient/DefaultCS.aspx");
            // Client load mode renders all 120 detail tables in the first response, while mixed
            // mode renders only 1 + 4 after ANDES is expanded.
            Assert.AreEqual(120, Regex.Matches(browser.Html, "_Detail0_Table\"").Count);
            browser = Expand("/003/Hierarchy/HierarchyLoadModeMixed/DefaultCS.aspx", "ANDES");
            Assert.AreEqual(1 + 4, Regex.Matches(browser.Html, "_Detail0_Table\"").Count);
        }

        [Test]
        public void ThreeLevelAndFilteringDetailTablesSelectTheFirstLineOfTheSecondOrderOfTheSecondCustomer()
        {
            foreach (var page in new[] { "ThreeLevel", "FilteringDetailTables" })
            {
                var browser = new Browser();
                browser.Get("/003/Hierarchy/" + page + "/DefaultCS.aspx");
                // Only rows with more than five cells and a non-empty second cell count as orders,
                // which leaves out the other rows of the detail table.
                var orders = Detail(browser).Where(r => r.Length > 5 && r[1] != "").ToList();
                Assert.AreEqual("ANDES", orders[1][2]);
                // The page opens with a line selected. It is the first row with a non-empty first
                // cell in the second table of index 0, and its first cell equals the second
                // order's ID in column 1.
                Assert.AreEqual(Detail(browser, 1).Where(r => r[0] != "").First(), Selected(browser));
                Assert.AreEqual(orders[1][1], Selected(browser)[0]);
                // expanding another customer keeps the open order and the selected line
                var selectedLine = Selected(browser);
                // Expanding ELBEH posts back, and the selected line saved above must come back
                // unchanged.
                browser.Click("+", row: "ELBEH");
                Assert.AreEqual(selectedLine, Selected(browser));
            }
        }

        [Test]
        public void TwoTablesAtLevelShowsTheOrdersCustomerAndEmployee()
        {
            var browser = new Browser();
            browser.Get("/003/Hierarchy/TwoTablesAtLevel/DefaultCS/DefaultCS.aspx");
            var order = browser.Rows("RadGrid1")[0];
            // The order is expanded by its column 1 value. The two detail tables of index 0 and 1
            // sit at the same level and lead with the order's column 2 and column 3 values.
            browser.Click("+", row: order[1]);
            Assert.AreEqual(order[2], Detail(browser, 0, 0)[0][0]);
            Assert.AreEqual(order[3], Detail(browser, 0, 1)[0][0]);
        }

        [Test]
        public void DefiningStructureBindsEachLevelPerParent()
        {
            var browser = Expand("/003/Hierarchy/DefiningStructure/DefaultCS.aspx", "ANDES");
            // Three-cell rows are the order rows of ANDES, with the order ID in column 1. The last
            // argument below is the failure message.
            Assert.AreEqual(new[] { "10249", "10279", "10309", "10328" }, Detail(browser).Where(r => r.Length == 3).Select(r => r[1]).ToArray());
            StringAssert.Contains("SumOfFreight: Total shipping cost is 186.25", browser.Html, "10309 and 10328 share the date");
        }

        [Test]
        public void AppearanceQueriesTheLinesOfTheExpandedCustomer()
        {
            var browser = Expand("/003/Programming/Appearance/DefaultCS.aspx", "Alpenblick Handel");
            var lines = Detail(browser);
            Assert.Greater(lines.Count, 1);
            // Expects more than one line, all for customer ALPEN in column 0.
            Assert.IsTrue(lines.All(r => r[0] == "ALPEN"));
            // a detail level's colours outlive the next postback
            browser.Submit("btnApply", new Dictionary<string, string> { { "DropDownList1", "OrderDetails" }, { "DropDownList4", "ItemStyle" }, { "ColorPicker1", "Blue" }, { "ColorPicker2", "White" } });
            // Button1 forces a further postback after btnApply, so the blue-on-white item style is
            // checked after another round trip.
            browser.Submit("Button1");
            StringAssert.Contains("class=\"GridRow_Default\" style=\"background-color:White;color:Blue;\"", browser.Html);
        }

        [Test]
        public void WebMailShowsTheSelectedFoldersMailsAndSelectsCheckedMails()
        {
            var browser = new Browser();
            browser.Get("/003/Programming/WebMail/DefaultCS.aspx");
            StringAssert.IsMatch("class=\"SelectedRow_Default\">\\s*<td>.*?>Inbox</a>", browser.Html);
            StringAssert.IsMatch("(?s)>Inbox</a>.*?>Customers</a>.*?>Suppliers</a>", browser.Html);
            // Mail rows are the rows with four cells: 10 in Inbox and 2 in Junk E-mail.
            Assert.AreEqual(10, browser.Rows("RadGrid1").Count(r => r.Length == 4));
            browser.Click("Junk E-mail");
            Assert.AreEqual(2, browser.Rows("RadGrid1").Count(r => r.Length == 4));
            browser.Click("Customers");
            CollectionAssert.AreEquivalent(new[] { "Felix Wagner", "Beatriz Souza", "Pablo Navarro" }, browser.Rows("RadGrid1").Where(r => r.Length == 4).Select(r => r[1]));
            // Posts back with GoToInbox as the event target and an empty argument. Afterwards
            // exactly one row is selected and Greta Hofer leads the list.
            browser.PostBack("GoToInbox", "");
            Assert.AreEqual(1, Regex.Matches(browser.Html, "class=\"SelectedRow_Default\"").Count);
            var rows = browser.Rows("RadGrid1").Where(r => r.Length == 4).ToList();
            Assert.AreEqual("Greta Hofer", rows[0][1]);
            var box = Regex.Match(browser.Html, "name=\"(RadGrid1\\$ctl00\\$ctl03\\$CheckBox1)\"").Groups[1].Value;
            // Checking the box named RadGrid1$ctl00$ctl03$CheckBox1 through a postback must leave
            // Richard Hayes's row both selected and checked.
            browser.PostBack(box, "", new Dictionary<string, string> { { box, "on" } });
            StringAssert.IsMatch("class=\"SelectedRow_Default\">\\s*<td><input[^>]*checked[^>]*/></td><td>Richard Hayes</td>", browser.Html);
        }
    }
}
