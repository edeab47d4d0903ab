// Tests of the 003 pages that change grid settings, measure view state and export, through Tests.Browser.
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class ClientSettingsTests
    {
        // Clicks a check box that posts back by itself, or picks a list's item.
        private static void Change(Browser b, string name, string value = "")
        {
            if (value == "" && !b.Fields.Exists(f => f.Key == name)) value = "on";
            b.PostBack(name, "", new Dictionary<string, string> { { name, value == "" ? null : value } });
            Assert.AreEqual(200, b.StatusCode);
        }

        private static string Settings(Browser b)
        {
            return Regex.Match(b.Html, "window\\[\"RadGrid1_ClientSettings\"\\] = (.*?);</script>").Groups[1].Value;
        }

        [TestCase("Client/ClientSideAPI/DefaultCS.aspx", "CheckBox1 ReorderColumnsOnClient:true|CheckBox2 ResizeGridOnColumnResize:true|CheckBox3 ClipCellContentOnResize:false")]
        [TestCase("Client/ColumnsReorder/DefaultCS.aspx", "CheckBox1 AllowColumnsReorder:false|CheckBox2 ReorderColumnsOnClient:true")]
        [TestCase("Client/Resizing/DefaultCS.aspx", "CheckBox1 AllowColumnResize:false|CheckBox2 AllowRowResize:true|CheckBox3 EnableRealTimeResize:true|CheckBox4 ResizeGridOnColumnResize:true|CheckBox5 ClipCellContentOnResize:false")]
        [TestCase("Client/Selecting/DefaultCS.aspx", "CheckBox1 AllowRowSelect:false|CheckBox2 AllowMultiRowSelection:true|CheckBox3 EnableDragToSelectRows:false")]
        public void EachCheckBoxTurnsItsClientSetting(string path, string boxes)
        {
            var b = Browser.Open("/003/" + path);
            foreach (string box in boxes.Split('|')) Change(b, box.Split(' ')[0]);
            foreach (string box in boxes.Split('|')) StringAssert.Contains("\"" + box.Split(' ')[1].Replace(":", "\":"), Settings(b));
        }

        [Test]
        public void ScrollingTurnsHeaderFooterAndMovesThePager()
        {
            var b = Browser.Open("/003/Client/Scrolling/DefaultCS.aspx");
            Change(b, "CheckBox3");
            Change(b, "CheckBox4");
            Change(b, "DropDownList1", "Top");
            // pager, ten customers, the footer's empty cells
            var rows = b.Rows("RadGrid1");
            Assert.AreEqual(new[] { "<>", "ALPEN", "" }, new[] { rows[0][0], rows[1][0], rows[11][0] });
            Assert.IsFalse(b.Html.Contains("<th"), "no header");
        }

        [Test]
        public void ViewStateSizeFollowsThePersistenceMode()
        {
            var b = Browser.Open("/003/Programming/ViewState/DefaultCS.aspx");
            var rows = b.Rows("RadGrid1");
            System.Func<int> size = () => int.Parse(Regex.Match(b.Html, "ViewState size is (\\d+)").Groups[1].Value);
            int kept = size();
            Assert.Greater(kept, rows.Sum(r => r.Sum(c => c.Length)), "it keeps at least the rows' text");
            Change(b, "DropDownList1", "No");
            Assert.Less(size() * 50, kept);
            b.Submit("Button1");
            Assert.AreEqual(rows, b.Rows("RadGrid1"), "rows again from NeedDataSource");
        }

        [Test]
        public void ExportAddsTheExtensionToTheFileName()
        {
            var b = Browser.Open("/003/GeneralFeatures/Exporting/DefaultCS.aspx");
            var rows = b.Rows("RadGrid1");
            b.Submit("Button2");
            Assert.AreEqual("application/msword inline; filename=RadGridExportToWord.doc", b.Headers["Content-Type"] + " " + b.Headers["Content-Disposition"]);
            Assert.AreEqual(rows, b.Rows("RadGrid1_ctl00_Table"));
            b = Browser.Open("/003/GeneralFeatures/Exporting/DefaultCS.aspx");
            b.Submit("Button1", new Dictionary<string, string> { { "CheckBox1", "on" }, { "CheckBox2", "on" } });
            Assert.AreEqual("application/vnd.ms-excel attachment; filename=RadGridExportToExcel.xls", b.Headers["Content-Type"] + " " + b.Headers["Content-Disposition"]);
            Assert.AreEqual(30, b.Rows("RadGrid1_ctl00_Table").Count);
        }
    }
}
