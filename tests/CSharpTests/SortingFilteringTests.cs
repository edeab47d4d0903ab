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
        private const string Sorting = "/003/GeneralFeatures/Sorting/DefaultCS.aspx";
        private const string Sort = "/003/Programming/Sort/DefaultCS.aspx";
        private const string Filtering = "/003/GeneralFeatures/Filtering/DefaultCS.aspx";
        /// <summary>
        /// Expected orders are built with this case-insensitive invariant comparer, and the grid's
        /// sorting is asserted to agree with it.
        /// </summary>
        private static readonly StringComparer Text = StringComparer.InvariantCultureIgnoreCase;

        private static List<string[]> DataRows(Browser browser)
        {
            // Dropping the rows with an empty first cell leaves only the data rows.
            return browser.Rows("RadGrid1").Where(r => r[0] != "").ToList();
        }

        // types the value in the column's filter box and clicks its Filter button
        private static void FilterBy(Browser browser, string uniqueName, string value)
        {
            // The filter button's name is the box's name with $FilterTextBox_ replaced by
            // $Filter_. The value is posted in the box when that button is submitted.
            string box = Regex.Match(browser.Html, "name=\"([^\"]*\\$FilterTextBox_" + uniqueName + ")\"").Groups[1].Value;
            browser.Submit(box.Replace("$FilterTextBox_", "$Filter_"), new Dictionary<string, string> { { box, value } });
        }

        [Test]
        public void CheckBox1AddsTheClickedColumnAscendingAfterTheOthers()
        {
            var browser = new Browser();
            browser.Get(Sorting);
            // The rows in source order, taken before any sort, give the expected orders below.
            List<string[]> rows = DataRows(browser);
            browser.Click("ContactTitle");
            Assert.AreEqual(rows.Select(r => r[3]).OrderBy(t => t, Text).ToArray(), browser.Column("RadGrid1", 3));
            // With CheckBox1 on, clicking CompanyName adds it after ContactTitle instead of
            // replacing that sort, so company names are ordered within each title.
            browser.Click("CompanyName", changes: new Dictionary<string, string> { { "CheckBox1", "on" } });
            Assert.AreEqual(rows.OrderBy(r => r[3], Text).ThenBy(r => r[1], Text).Select(r => r[1]).ToArray(), browser.Column("RadGrid1", 1));
        }

        [Test]
        public void SortAddsExpressionsInTurnAndClearRestoresSourceOrder()
        {
            var browser = new Browser();
            browser.Get(Sort);
            List<string[]> rows = DataRows(browser);
            browser.Submit("btnAddExpression", new Dictionary<string, string> { { "DropDownList3", "City" }, { "DropDownList2", "Descending" } });
            browser.Submit("btnAddExpression", new Dictionary<string, string> { { "DropDownList3", "CustomerID" }, { "DropDownList2", "Descending" } });
            // The two descending expressions apply in the order they were added: City in column 2
            // first, then CustomerID in column 0.
            Assert.AreEqual(rows.OrderByDescending(r => r[2], Text).ThenByDescending(r => r[0], Text).Select(r => r[0]).ToArray(), browser.Column("RadGrid1", 0));
            browser.Submit("Clear");
            // Clear must give back the rows exactly as they were first loaded.
            Assert.AreEqual(rows, DataRows(browser));
        }

        [Test]
        public void FiltersOfTwoColumnsApplyTogetherAndKeepTheirBoxes()
        {
            var browser = new Browser();
            browser.Get(Filtering);
            List<string[]> rows = DataRows(browser);
            FilterBy(browser, "ContactTitle", "Owner");
            FilterBy(browser, "CompanyName", "casa");
            // Both filters must hold at once: an exact "Owner" in column 3 and a case-insensitive
            // "casa" in the company name. The ContactTitle box must still show Owner.
            Assert.AreEqual(rows.Where(r => r[3] == "Owner" && r[1].IndexOf("casa", StringComparison.OrdinalIgnoreCase) >= 0).Select(r => r[0]).ToArray(), browser.Column("RadGrid1", 0));
            StringAssert.Contains("value=\"Owner\"", browser.Html);
        }
    }
}
