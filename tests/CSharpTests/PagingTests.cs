// Tests of the 003 paging pages, each moving a grid to another page through Tests.Browser and checking the rows it shows.
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class PagingTests
    {
        // The name of the grid's field that ends in $name.
        private static string Field(Browser browser, string grid, string name)
        {
            // Returns the key of the first Fields entry that starts with grid + "$" and ends with
            // "$" + name. First throws InvalidOperationException when no entry matches.
            return browser.Fields.First(f => f.Key.StartsWith(grid + "$") && f.Key.EndsWith("$" + name)).Key;
        }

        [Test]
        public void PagingBuildsEachPageOfRadGrid4FromTheNewPageIndex()
        {
            var browser = Browser.Open("/003/GeneralFeatures/Paging/DefaultCS.aspx");
            // Page 4 of ten-row pages starts with the 31st item: its first row is ID 30, "Item
            // 31", and row 9 is "Item 40".
            browser.Click("4", control: "RadGrid4");
            var rows = browser.Rows("RadGrid4");
            Assert.AreEqual(new[] { "30", "Item 31", "84.87" }, rows[0]);
            Assert.AreEqual("Item 40", rows[9][1]);
            // Paging RadGrid1 must leave RadGrid4 on its own page 4.
            browser.Click("2", control: "RadGrid1");
            Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")[0][0]);
            Assert.AreEqual("Item 31", browser.Rows("RadGrid4")[0][1]);
        }

        [Test]
        public void PagerTemplateMovesToTheTypedPage()
        {
            var browser = Browser.Open("/003/Programming/PagerTemplate/DefaultCS.aspx");
            string box = Field(browser, "RadGrid1", "tbPageNumber");
            // The button's name is the box's name with tbPageNumber replaced by btnChangePage, so
            // both come from the same pager. Page 3 starts with MERCA.
            browser.Submit(box.Replace("tbPageNumber", "btnChangePage"), new Dictionary<string, string> { { box, "3" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
            // A non-numeric page number leaves the grid on page 3.
            browser.Submit(box.Replace("tbPageNumber", "btnChangePage"), new Dictionary<string, string> { { box, "x" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
        }

        [Test]
        public void CustomizingPagerShowsMyPagerAndMovesToTheTypedPage()
        {
            var browser = Browser.Open("/003/Programming/CustomizingPager/Default.aspx");
            // Row 10, after the ten data rows, is the pager, and its whole text is asserted.
            Assert.AreEqual("Page: (of 3) Change page", browser.Rows("RadGrid1")[10][0]);
            string box = Field(browser, "RadGrid1", "textbox");
            browser.PostBack(box.Replace("textbox", "btn1"), "", new Dictionary<string, string> { { box, "3" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
            // The pager's text box keeps the typed 3 after the postback.
            StringAssert.Contains("value=\"3\"", Regex.Match(browser.Html, "<input[^>]*textbox[^>]*>").Value);
        }

        [Test]
        public void CustomPagingDeletesRefillsAndRestartsWithTheTypedCount()
        {
            var browser = Browser.Open("/003/Programming/CustomPaging/Default.aspx");
            browser.Click(">", control: "RadGrid1");
            Assert.AreEqual(Enumerable.Range(10, 10).Select(i => i.ToString()), browser.Column("RadGrid1", 1));
            // Deleting row 1 of the second page, ID 11, shifts the later IDs up and refills the
            // page with 20.
            browser.Click("Delete", 1, control: "RadGrid1");
            Assert.AreEqual(new[] { "10", "12", "13", "14", "15", "16", "17", "18", "19", "20" }, browser.Column("RadGrid1", 1));
            // 99 items left: the last page holds 9, past the deleted ID 11
            browser.Click("10", control: "RadGrid1");
            // Range(91, 9) is 91 to 99. The last page shows indices 90 to 98 of the remaining IDs
            // counted from 0, and with 11 gone each of those indices maps to ID index + 1.
            Assert.AreEqual(Enumerable.Range(91, 9).Select(i => i.ToString()), browser.Column("RadGrid1", 1));
            // Submitting 25 in TextBox1 restarts at page 1 with IDs 0 to 9. At ten items a page,
            // 25 items make three pages in the pager row.
            browser.Submit("Button1", new Dictionary<string, string> { { "TextBox1", "25" } });
            Assert.AreEqual(Enumerable.Range(0, 10).Select(i => i.ToString()), browser.Column("RadGrid1", 1));
            Assert.AreEqual("< 1 2 3 >", browser.Rows("RadGrid1")[10][0]);
        }

        [Test]
        public void VirtualScrollPagingPagesTheWholeTable()
        {
            var browser = Browser.Open("/003/AJAX/VirtualScrollPaging/DefaultCS.aspx");
            // Row 50, after the 50 data rows, is the pager, and its text ends with "of 60".
            StringAssert.EndsWith("of 60", browser.Rows("RadGrid1")[50][0]);
            browser.Click(">", control: "RadGrid1");
            // Range(51, 50) is 51 to 100, the IDs of the second 50-row page.
            Assert.AreEqual(Enumerable.Range(51, 50).Select(i => i.ToString()), browser.Column("RadGrid1", 0).Take(50));
        }

        [Test]
        public void MigrationPagesTheDataGridAndBothGrids()
        {
            var browser = Browser.Open("/003/GeneralFeatures/Migration/DefaultCS.aspx");
            browser.Click(">", control: "DataGrid1");
            // In the DataGrid the first customer of page 2 sits at row index 1, while in the
            // RadGrids it sits at index 0.
            Assert.AreEqual("ELBEH", browser.Rows("DataGrid1")[1][0]);
            browser.Click(">", control: "RadGrid1");
            Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")[0][0]);
            browser.Click("3", control: "RadGrid2");
            Assert.AreEqual("MERCA", browser.Rows("RadGrid2")[0][0]);
        }
    }
}
