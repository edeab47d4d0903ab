// Tests of the 003 pages that edit, insert, delete or select rows.
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class EditingTests
    {
        // the name of the n-th input of the page ending with suffix
        private static string Input(Browser b, string suffix, int n = 0)
        {
            // Collects every name attribute whose value ends with the literal suffix, with
            // Regex.Escape keeping characters such as $ from acting as regex syntax, and returns
            // the n-th in document order. It reads the current Html, so a name must be fetched
            // after the postback that rendered it, and an n past the last match throws
            // ArgumentOutOfRangeException.
            return Regex.Matches(b.Html, "name=\"([^\"]*" + Regex.Escape(suffix) + ")\"")[n].Groups[1].Value;
        }

        [Test]
        public void ColumnTypesOpensTheEditorsWithTheTrueFalseList()
        {
            var b = new Browser();
            b.Get("/003/GeneralFeatures/ColumnTypes/DefaultCS.aspx");
            b.Click("Edit", 0);
            // The drop-down column's editor must list True, already selected, before False, and
            // the check box column's editor must render checked.
            StringAssert.IsMatch("DDL_DropDownColumn\"[^>]*>\\s*<option selected=\"selected\" value=\"True\">True</option>\\s*<option value=\"False\">False</option>", b.Html);
            StringAssert.IsMatch("<input id=\"\\w+CB_CheckBoxColumn\" type=\"checkbox\" name=\"[^\"]+\" checked=\"checked\" />", b.Html);
        }

        [Test]
        public void CommandItemEditsDeletesAndInsertsTheSelectedCustomers()
        {
            var b = new Browser();
            b.Get("/003/Programming/CommandItem/DefaultCS.aspx");
            StringAssert.Contains("onclick=\"javascript:return confirm(&#39;Delete all selected customers?&#39;);\"", b.Html);
            b.Click("Select", 0);
            b.Click("Select", 2);
            b.Click("Edit selected");
            // Boxes 0 and 1 are the City boxes of the two edited rows in document order, so rows 0
            // and 2 get Vienna and Quito.
            b.Click("Update", changes: new Dictionary<string, string> { { Input(b, "TB_City", 0), "Vienna" }, { Input(b, "TB_City", 1), "Quito" } });
            Assert.AreEqual(new[] { "Vienna", "Sao Paulo", "Quito" }, b.Column("RadGrid1", 6).Take(3));
            // Both grids show the same cities, at column 6 in RadGrid1 and column 5 in RadGrid2,
            // and the unselected middle row keeps Sao Paulo.
            Assert.AreEqual(new[] { "Vienna", "Sao Paulo", "Quito" }, b.Column("RadGrid2", 5).Take(3));
            b.Click("Delete selected customers");
            Assert.AreEqual(new[] { "ANDES", "BERGE" }, b.Column("RadGrid2", 0).Take(2));
            b.Click("Add new");
            b.Click("Add this customer", changes: new Dictionary<string, string> { { Input(b, "TB_CustomerID"), "ZED" }, { Input(b, "TB_CompanyName"), "Zed Co" } });
            Assert.AreEqual(new[] { "ZED", "Zed Co" }, b.Rows("RadGrid2").Last().Take(2));
            Assert.AreEqual(29, b.Rows("RadGrid2").Count);
        }

        [Test]
        public void SelectRowWithCheckBoxSelectsTheCheckedRows()
        {
            var b = new Browser();
            b.Get("/003/Programming/SelectRowWithCheckBox/DefaultCS.aspx");
            // Input is called again on each pass because each postback rerenders the page. Each
            // post names the check box both as the event target and as an "on" form value.
            foreach (int n in new[] { 1, 3 }) b.PostBack(Input(b, "CheckBox1", n), "", new Dictionary<string, string> { { Input(b, "CheckBox1", n), "on" } });
            var selected = Regex.Matches(b.Html, "<tr[^>]*class=\"SelectedRow_Default\">\\s*<td>.*?</td><td>(\\w+)").Cast<Match>().Select(m => m.Groups[1].Value);
            Assert.AreEqual(new[] { "ANDES", "BERGE" }, selected);
        }
    }
}
