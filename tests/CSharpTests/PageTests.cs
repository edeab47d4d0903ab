// Tests of the 003 pages, each driving a page of the running sites through Tests.Browser.
using NUnit.Framework;
using Tests;

namespace CSharpTests
{
    public class PageTests
    {
        [Test]
        public void ClientSideEventsRecreatesTheCustomerRowsOnPostback()
        {
            var browser = new Browser();
            browser.Get("/003/Client/ClientSideEvents/DefaultCS.aspx");
            var first = browser.Rows("RadGrid1");
            Assert.AreEqual(30, first.Count);
            Assert.AreEqual(BoundDataPagesTests.FirstCustomer, first[0]);
            browser.Submit("Button1");
            Assert.AreEqual(first, browser.Rows("RadGrid1"));
        }
    }
}
