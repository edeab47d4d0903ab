// Tests of the 003 pages that show bound data, each driving a page of the running sites through Tests.Browser.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class BoundDataPagesTests
    {
        // The customers' IDs in the order the Customers table holds them.
        private static readonly string[] CustomerIds = { "ALPEN", "ANDES", "BALTI", "BERGE", "BLUEH", "BRIGH", "CAFEL", "CASAV", "CORNE", "DELIZ",
            "ELBEH", "ESTRE", "FRANC", "GREEN", "HAVEN", "IBERI", "JARDI", "KONIG", "LAKES", "MAISO",
            "MERCA", "NORTH", "OLIVA", "PACIF", "QUART", "RIOSU", "SEINE", "SPREE", "TAPAS", "TIDEW" };
        // The first customer's six columns the pages select.
        internal static readonly string[] FirstCustomer = { "ALPEN", "Alpenblick Handel", "Greta Hofer", "Owner", "Hauptplatz 12", "8010" };

        // The grid shows the first count customers with the six columns the pages select.
        private static void AssertCustomers(List<string[]> rows, int count)
        {
            Assert.AreEqual(CustomerIds.Take(count).ToArray(), rows.Select(r => r[0]).ToArray());
            Assert.AreEqual(FirstCustomer, rows[0]);
        }

        // Opens the page a host page points at with the given attribute (href, src), as a browser resolves it.
        private static Browser Follow(string hostPath, string tag, string attribute)
        {
            var host = Browser.Open(hostPath);
            var target = Regex.Match(host.Html, "<" + tag + "\\b[^>]*\\b" + attribute + "=\"([^\"]+)\"");
            Assert.IsTrue(target.Success, hostPath);
            return Browser.Open(new Uri(host.Url, target.Groups[1].Value).AbsolutePath);
        }

        [Test]
        public void GetClientGridObjectsShowsFourCustomerGrids()
        {
            var browser = Browser.Open("/003/Client/GetClientGridObjects/DefaultCS.aspx");
            foreach (var grid in new[] { "RadGrid1", "RadGrid2", "RadGrid3", "RadGrid4" })
                AssertCustomers(browser.Rows(grid), 30);
        }

        [Test]
        public void GridInFramesShowsTwentyFiveCustomersInItsFrame()
        {
            var frame = Follow("/003/Client/GridInFrames/DefaultCS.aspx", "iframe", "src");
            StringAssert.EndsWith("/003/Client/GridInFrames/DefaultFrameCS.aspx", frame.Url.AbsolutePath);
            AssertCustomers(frame.Rows("RadGrid1"), 25);
        }

        [Test]
        public void GridInModalDialogsOpensTwentyFiveCustomersInItsDialog()
        {
            var dialog = Follow("/003/Client/GridInModalDialogs/DefaultCS.aspx", "a", "href");
            StringAssert.EndsWith("/003/QuickStart/GridExamples/Client/GridInModalDialogs/DefaultCS1.aspx", dialog.Url.AbsolutePath);
            AssertCustomers(dialog.Rows("RadGrid1"), 25);
        }

        [Test]
        public void BindingShowsTheStringsAndTheListItems()
        {
            var browser = Browser.Open("/003/Programming/Binding/DefaultCS.aspx");
            Assert.AreEqual(new[] { new[] { "string1" }, new[] { "string2" }, new[] { "string3" } }, browser.Rows("RadGrid1"));
            StringAssert.Contains("<th>A</th><th>B</th>", browser.Html);
            Assert.AreEqual(new[] { new[] { "Item 0", "0" }, new[] { "Item 1", "0" }, new[] { "Item 2", "1" }, new[] { "Item 3", "1" } }, browser.Rows("RadGrid2"));
        }

        [Test]
        public void ColorSchemesShowTheCustomersInTheirSkins()
        {
            foreach (var skin in new[] { "Blue", "Brick", "Classic", "Desert", "Excel", "Glassy", "Green", "Grey", "Ice", "Lime", "Monochrome", "ThreeD" })
            {
                var browser = Browser.Open("/003/Styles/ColorSchemes/" + skin + "/DefaultCS.aspx");
                StringAssert.Contains("<div id=\"RadGrid1\" class=\"Grid_" + skin + "\">", browser.Html, skin);
                AssertCustomers(browser.Rows("RadGrid1"), skin == "Classic" ? 20 : 30);
            }
        }
    }
}
