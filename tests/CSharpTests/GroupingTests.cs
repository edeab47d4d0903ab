// Tests of the 003 grouping pages, each driving a page of the running sites through Tests.Browser.
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class GroupingTests
    {
        // The group headers in order, each with the data rows under it; data rows must match their header's value in that column.
        private static List<KeyValuePair<string, List<string[]>>> Groups(Browser browser, string field, int column)
        {
            var groups = new List<KeyValuePair<string, List<string[]>>>();
            foreach (string[] row in browser.Rows("RadGrid1"))
            {
                // A one-cell row is a group header. A data row joins the last header only if that
                // header plus ";" starts with "- field: value;". So "- Country: Austria; SubTotal:
                // $2,448.78" takes an Austria row, the ";" stops a value from matching as a mere
                // prefix of a longer one, and a data row before any header fails.
                if (row.Length == 1) groups.Add(new KeyValuePair<string, List<string[]>>(row[0], new List<string[]>()));
                else if (groups.Count > 0 && (groups.Last().Key + ";").StartsWith("- " + field + ": " + row[column] + ";")) groups.Last().Value.Add(row);
                else Assert.Fail("row outside its group: " + string.Join(" | ", row));
            }
            var values = groups.Select(g => g.Key).ToList();
            // Header texts, subtotals included, must already appear in ascending ordinal order.
            CollectionAssert.AreEqual(values.OrderBy(v => v, System.StringComparer.Ordinal), values);
            return groups;
        }

        private static double Money(string text)
        {
            // Takes the first run of digits and commas that ends in two decimals, so "$2,448.78"
            // gives "2,448.78", which NumberStyles.Number parses to 2448.78 with the comma as
            // thousands separator. Text without such a run throws FormatException.
            return double.Parse(Regex.Match(text, @"[\d,]+\.\d\d").Value, NumberStyles.Number, CultureInfo.InvariantCulture);
        }

        // Each header's SubTotal is the sum of the TotalAmount cells of its rows (to the cent each cell is rounded to).
        private static void AssertSubTotals(List<KeyValuePair<string, List<string[]>>> groups)
        {
            // The header is cut at "SubTotal: " so that any number earlier in the group value is
            // ignored. The tolerance of 0.01 per row allows for each cell's rounding, and a header
            // without a SubTotal makes Substring throw.
            foreach (var group in groups)
                Assert.AreEqual(group.Value.Sum(row => Money(row[6])), Money(group.Key.Substring(group.Key.IndexOf("SubTotal: "))), 0.01 * group.Value.Count, group.Key);
        }

        [Test]
        public void ExpressionsAddsASubTotalToTypedAndHeaderGroupings()
        {
            var browser = new Browser();
            browser.Get("/003/GroupBy/Expressions/DefaultCS.aspx");
            // The expression typed into TextBox1 groups by Country when btnGroupBy is submitted.
            browser.Submit("btnGroupBy", new Dictionary<string, string> { { "TextBox1", "Country Group By Country" } });
            var countries = Groups(browser, "Country", 1);
            // Expects 11 country groups that hold all 30 rows between them.
            Assert.AreEqual(11, countries.Count);
            Assert.AreEqual("- Country: Austria; SubTotal: $2,448.78", countries[0].Key);
            Assert.AreEqual(30, countries.Sum(g => g.Value.Count));
            AssertSubTotals(countries);
            // Clearing first leaves City as the only grouping, so each data row's city in column 2
            // must sit under its own header.
            browser.Submit("btnClearAll");
            // the Group link of the third column, City
            browser.Click("Group", 2);
            var cities = Groups(browser, "City", 2);
            Assert.AreEqual(2, cities.Single(g => g.Key.StartsWith("- City: Sao Paulo; SubTotal: ")).Value.Count);
            AssertSubTotals(cities);
        }

        [Test]
        public void GroupLoadModeClientGroupsByCountryThenCity()
        {
            var browser = new Browser();
            browser.Get("/003/GroupBy/GroupLoadModeClient/DefaultCS.aspx");
            var rows = browser.Rows("RadGrid1");
            // Both levels are rendered at once: 11 country and 22 city header rows, each with one
            // cell.
            Assert.AreEqual(11 + 22, rows.Count(r => r.Length == 1));
            Assert.AreEqual(new[] { "- Country: Austria", "- City: Graz", "ALPEN", "- Country: Brazil", "- City: Rio de Janeiro", "JARDI", "- City: Sao Paulo" }, rows.Take(7).Select(r => r[0]));
            // The two Sao Paulo customers are compared as a set, so their order within the city is
            // not asserted.
            CollectionAssert.AreEquivalent(new[] { "ANDES", "RIOSU" }, rows.Skip(7).Take(2).Select(r => r[0]));
            Assert.AreEqual("- Country: Canada", rows[9][0]);
            StringAssert.Contains("\"GroupLoadMode\":\"Client\"", browser.Html);
            StringAssert.IsMatch("<span class=\"GroupPanelItems_Default\">Country <a[^>]*>Ungroup</a></span><span class=\"GroupPanelItems_Default\">City <a", browser.Html);
        }

        [Test]
        public void OutlookStyleGroupsByCountry()
        {
            var browser = new Browser();
            browser.Get("/003/GroupBy/OutlookStyle/DefaultCS.aspx");
            var countries = Groups(browser, "Country", 1);
            // These are the row counts per country in header order. They add up to 30, the row
            // count asserted after Ungroup.
            Assert.AreEqual(new[] { 1, 3, 2, 4, 4, 2, 2, 3, 1, 4, 4 }, countries.Select(g => g.Value.Count));
            browser.Click("Ungroup");
            Assert.AreEqual(30, browser.Rows("RadGrid1").Count);
            StringAssert.DoesNotContain("GroupPanelItems_Default", browser.Html);
        }
    }
}
