// Tests of the 003 sorting and filtering pages, each driving a page of the running sites through Tests.Browser.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class SortingFilteringTests
    {
        const string Sorting = "/003/GeneralFeatures/Sorting/DefaultCS.aspx";
        const string Sort = "/003/Programming/Sort/DefaultCS.aspx";
        const string Filtering = "/003/GeneralFeatures/Filtering/DefaultCS.aspx";
        static readonly StringComparer Text = StringComparer.InvariantCultureIgnoreCase;

        static List<string[]> DataRows(Browser browser)
        {
            return browser.Rows("RadGrid1").Where(r => r[0] != "").ToList();
        }

        static string[] Column(Browser browser, int index)
        {
            return DataRows(browser).Select(r => r[index]).ToArray();
        }

        // clicks the sort link in the header with that text
        static void SortBy(Browser browser, string header, Dictionary<string, string> changes = null)
        {
            browser.PostBack(Regex.Match(browser.Html, "__doPostBack\\(&#39;([^&]+)&#39;,&#39;&#39;\\)\">" + header + "<").Groups[1].Value, "", changes);
        }

        // types the value in the column's filter box and clicks its Filter button
        static void FilterBy(Browser browser, string uniqueName, string value)
        {
            string box = Regex.Match(browser.Html, "name=\"([^\"]*\\$FilterTextBox_" + uniqueName + ")\"").Groups[1].Value;
            browser.Submit(box.Replace("$FilterTextBox_", "$Filter_"), new Dictionary<string, string> { { box, value } });
        }

        [Test]
        public void SortingOrdersTheTenCustomersByTheClickedHeader()
        {
            var browser = new Browser();
            browser.Get(Sorting);
            string[] titles = Column(browser, 3);
            SortBy(browser, "ContactTitle");
            Assert.AreEqual(titles.OrderBy(t => t, Text).ToArray(), Column(browser, 3));
        }

        [Test]
        public void CheckBox1AddsTheClickedColumnAscendingAfterTheOthers()
        {
            var browser = new Browser();
            browser.Get(Sorting);
            List<string[]> rows = DataRows(browser);
            SortBy(browser, "ContactTitle");
            SortBy(browser, "CompanyName", new Dictionary<string, string> { { "CheckBox1", "on" } });
            Assert.AreEqual(rows.OrderBy(r => r[3], Text).ThenBy(r => r[1], Text).Select(r => r[1]).ToArray(), Column(browser, 1));
        }

        [Test]
        public void SortAddsExpressionsInTurnAndClearRestoresSourceOrder()
        {
            var browser = new Browser();
            browser.Get(Sort);
            List<string[]> rows = DataRows(browser);
            browser.Submit("btnAddExpression", new Dictionary<string, string> { { "DropDownList3", "City" }, { "DropDownList2", "Descending" } });
            browser.Submit("btnAddExpression", new Dictionary<string, string> { { "DropDownList3", "CustomerID" }, { "DropDownList2", "Descending" } });
            Assert.AreEqual(rows.OrderByDescending(r => r[2], Text).ThenByDescending(r => r[0], Text).Select(r => r[0]).ToArray(), Column(browser, 0));
            browser.Submit("Clear");
            Assert.AreEqual(rows, DataRows(browser));
        }

        [Test]
        public void FilteringKeepsTheCustomersWhoseTitleContainsTheValue()
        {
            var browser = new Browser();
            browser.Get(Filtering);
            List<string[]> rows = DataRows(browser);
            FilterBy(browser, "ContactTitle", "sales");
            Assert.AreEqual(rows.Where(r => r[3].IndexOf("sales", StringComparison.OrdinalIgnoreCase) >= 0).Select(r => r[0]).ToArray(), Column(browser, 0));
        }

        [Test]
        public void FiltersOfTwoColumnsApplyTogetherAndKeepTheirBoxes()
        {
            var browser = new Browser();
            browser.Get(Filtering);
            List<string[]> rows = DataRows(browser);
            FilterBy(browser, "ContactTitle", "Owner");
            FilterBy(browser, "CompanyName", "casa");
            Assert.AreEqual(rows.Where(r => r[3] == "Owner" && r[1].IndexOf("casa", StringComparison.OrdinalIgnoreCase) >= 0).Select(r => r[0]).ToArray(), Column(browser, 0));
            StringAssert.Contains("value=\"Owner\"", browser.Html);
        }
    }
}
