// Tests of the 003 pages that edit, insert, delete or select rows (issue 8).
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class EditingTests
    {
        // the postback target of the n-th link with that text
        private static string Link(Browser b, string text, int n = 0)
        {
            return Regex.Matches(b.Html, "__doPostBack\\(&#39;([^&]+)&#39;,&#39;&#39;\\)\"[^>]*>" + text + "</a>")[n].Groups[1].Value;
        }

        // the name of the n-th input of the page ending with suffix
        private static string Input(Browser b, string suffix, int n = 0)
        {
            return Regex.Matches(b.Html, "name=\"([^\"]*" + Regex.Escape(suffix) + ")\"")[n].Groups[1].Value;
        }

        private static string[] Column(Browser b, string grid, int index)
        {
            return b.Rows(grid).Where(r => r.Length > index).Select(r => r[index]).ToArray();
        }

        [Test]
        public void ColumnTypesOpensTheEditorsWithTheTrueFalseList()
        {
            var b = new Browser();
            b.Get("/003/GeneralFeatures/ColumnTypes/DefaultCS.aspx");
            b.PostBack(Link(b, "Edit", 0), "");
            StringAssert.IsMatch("DDL_DropDownColumn\"[^>]*>\\s*<option selected=\"selected\" value=\"True\">True</option>\\s*<option value=\"False\">False</option>", b.Html);
            StringAssert.IsMatch("<input id=\"\\w+CB_CheckBoxColumn\" type=\"checkbox\" name=\"[^\"]+\" checked=\"checked\" />", b.Html);
        }

        [Test]
        public void CommandItemEditsDeletesAndInsertsTheSelectedCustomers()
        {
            var b = new Browser();
            b.Get("/003/Programming/CommandItem/DefaultCS.aspx");
            StringAssert.Contains("onclick=\"javascript:return confirm(&#39;Delete all selected customers?&#39;);\"", b.Html);
            b.PostBack(Link(b, "Select", 0), "");
            b.PostBack(Link(b, "Select", 2), "");
            b.PostBack(Link(b, "Edit selected"), "");
            b.PostBack(Link(b, "Update"), "", new Dictionary<string, string> { { Input(b, "TB_City", 0), "Vienna" }, { Input(b, "TB_City", 1), "Quito" } });
            Assert.AreEqual(new[] { "Vienna", "Sao Paulo", "Quito" }, Column(b, "RadGrid1", 6).Take(3));
            Assert.AreEqual(new[] { "Vienna", "Sao Paulo", "Quito" }, Column(b, "RadGrid2", 5).Take(3));
            b.PostBack(Link(b, "Delete selected customers"), "");
            Assert.AreEqual(new[] { "ANDES", "BERGE" }, Column(b, "RadGrid2", 0).Take(2));
            b.PostBack(Link(b, "Add new"), "");
            b.PostBack(Link(b, "Add this customer"), "", new Dictionary<string, string> { { Input(b, "TB_CustomerID"), "ZED" }, { Input(b, "TB_CompanyName"), "Zed Co" } });
            Assert.AreEqual(new[] { "ZED", "Zed Co" }, b.Rows("RadGrid2").Last().Take(2));
            Assert.AreEqual(29, b.Rows("RadGrid2").Count);
        }

        [Test]
        public void SelectRowWithCheckBoxSelectsTheCheckedRows()
        {
            var b = new Browser();
            b.Get("/003/Programming/SelectRowWithCheckBox/DefaultCS.aspx");
            foreach (int n in new[] { 1, 3 }) b.PostBack(Input(b, "CheckBox1", n), "", new Dictionary<string, string> { { Input(b, "CheckBox1", n), "on" } });
            var selected = Regex.Matches(b.Html, "<tr[^>]*class=\"SelectedRow_Default\">\\s*<td>.*?</td><td>(\\w+)").Cast<Match>().Select(m => m.Groups[1].Value);
            Assert.AreEqual(new[] { "ANDES", "BERGE" }, selected);
        }
    }
}
