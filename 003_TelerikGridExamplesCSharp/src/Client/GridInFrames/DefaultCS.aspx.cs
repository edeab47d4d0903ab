/*
 * Hosts the frames example with no server-side behaviour: OnInit calls an empty
 * InitializeComponent and then base.OnInit, so only the base class's initialization runs.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Telerik.WebControls;
using Telerik.QuickStart;

namespace Telerik.GridExamplesCSharp.Client.GridInFrames
{
	public abstract class DefaultCS : Telerik.QuickStart.XhtmlPage
    {
        #region Page Initialization
        protected override void OnInit(EventArgs e)
        {
            InitializeComponent();
            base.OnInit(e);
        }
        private void InitializeComponent()
        {
        }
        #endregion Page Initialization

    }
}
