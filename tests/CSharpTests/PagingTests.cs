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
        // Clicks the link with that text inside the element (a grid), as its __doPostBack does.
        private static void Click(Browser browser, string element, string text)
        {
            var link = Regex.Match(browser.Html, "__doPostBack\\(&#39;(" + element + "\\$[^&]*)&#39;,&#39;&#39;\\)\"[^>]*>" + Regex.Escape(text) + "</a>");
            Assert.IsTrue(link.Success, element + ": no link " + text);
            browser.PostBack(link.Groups[1].Value, "");
            Assert.AreEqual(200, browser.StatusCode);
        }

        // The name of the grid's field that ends in $name.
        private static string Field(Browser browser, string grid, string name)
        {
            return browser.Fields.First(f => f.Key.StartsWith(grid + "$") && f.Key.EndsWith("$" + name)).Key;
        }

        private static string[] Column(Browser browser, string grid, int index)
        {
            return browser.Rows(grid).Where(r => r.Length > index).Select(r => r[index]).ToArray();
        }

        [Test]
        public void PagingBuildsEachPageOfRadGrid4FromTheNewPageIndex()
        {
            var browser = Browser.Open("/003/GeneralFeatures/Paging/DefaultCS.aspx");
            Click(browser, "RadGrid4", "4");
            var rows = browser.Rows("RadGrid4");
            Assert.AreEqual(new[] { "30", "Item 31", "84.87" }, rows[0]);
            Assert.AreEqual("Item 40", rows[9][1]);
            Click(browser, "RadGrid1", "2");
            Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")[0][0]);
            Assert.AreEqual("Item 31", browser.Rows("RadGrid4")[0][1]);
        }

        [Test]
        public void PagerTemplateMovesToTheTypedPage()
        {
            var browser = Browser.Open("/003/Programming/PagerTemplate/DefaultCS.aspx");
            string box = Field(browser, "RadGrid1", "tbPageNumber");
            browser.Submit(box.Replace("tbPageNumber", "btnChangePage"), new Dictionary<string, string> { { box, "3" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
            browser.Submit(box.Replace("tbPageNumber", "btnChangePage"), new Dictionary<string, string> { { box, "x" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
        }

        [Test]
        public void CustomizingPagerShowsMyPagerAndMovesToTheTypedPage()
        {
            var browser = Browser.Open("/003/Programming/CustomizingPager/Default.aspx");
            Assert.AreEqual("Page: (of 3) Change page", browser.Rows("RadGrid1")[10][0]);
            string box = Field(browser, "RadGrid1", "textbox");
            browser.PostBack(box.Replace("textbox", "btn1"), "", new Dictionary<string, string> { { box, "3" } });
            Assert.AreEqual("MERCA", browser.Rows("RadGrid1")[0][0]);
            StringAssert.Contains("value=\"3\"", Regex.Match(browser.Html, "<input[^>]*textbox[^>]*>").Value);
        }

        [Test]
        public void CustomPagingDeletesRefillsAndRestartsWithTheTypedCount()
        {
            var browser = Browser.Open("/003/Programming/CustomPaging/Default.aspx");
            Click(browser, "RadGrid1", "&gt;");
            Assert.AreEqual(Enumerable.Range(10, 10).Select(i => i.ToString()), Column(browser, "RadGrid1", 1));
            var delete = Regex.Matches(browser.Html, "__doPostBack\\(&#39;(RadGrid1\\$[^&]*)&#39;,&#39;&#39;\\)\"[^>]*>Delete<")[1];
            browser.PostBack(delete.Groups[1].Value, "");
            Assert.AreEqual(new[] { "10", "12", "13", "14", "15", "16", "17", "18", "19", "20" }, Column(browser, "RadGrid1", 1));
            // 99 items left: the last page holds 9
            Click(browser, "RadGrid1", "10");
            Assert.AreEqual(Enumerable.Range(90, 9).Select(i => i.ToString()), Column(browser, "RadGrid1", 1));
            browser.Submit("Button1", new Dictionary<string, string> { { "TextBox1", "25" } });
            Assert.AreEqual(Enumerable.Range(0, 10).Select(i => i.ToString()), Column(browser, "RadGrid1", 1));
            Assert.AreEqual("< 1 2 3 >", browser.Rows("RadGrid1")[10][0]);
        }

        [Test]
        public void VirtualScrollPagingPagesTheWholeTable()
        {
            var browser = Browser.Open("/003/AJAX/VirtualScrollPaging/DefaultCS.aspx");
            StringAssert.EndsWith("of 60", browser.Rows("RadGrid1")[50][0]);
            Click(browser, "RadGrid1", "&gt;");
            Assert.AreEqual(Enumerable.Range(51, 50).Select(i => i.ToString()), Column(browser, "RadGrid1", 0).Take(50));
        }

        [Test]
        public void MigrationPagesTheDataGridAndBothGrids()
        {
            var browser = Browser.Open("/003/GeneralFeatures/Migration/DefaultCS.aspx");
            Click(browser, "DataGrid1", "&gt;");
            Assert.AreEqual("ELBEH", browser.Rows("DataGrid1")[1][0]);
            Click(browser, "RadGrid1", "&gt;");
            Assert.AreEqual("ELBEH", browser.Rows("RadGrid1")[0][0]);
            Click(browser, "RadGrid2", "3");
            Assert.AreEqual("MERCA", browser.Rows("RadGrid2")[0][0]);
        }
    }
}
