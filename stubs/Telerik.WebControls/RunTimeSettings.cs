// Part of the stand-in for the grid control library (namespace Telerik.WebControls): settings the pages
// change at run time. The grid properties its client side uses are written out with the client settings;
// a header, footer or pager position changed after the items were built rebuilds them before rendering.
using System.Text;

namespace Telerik.WebControls
{
	public partial class RadGrid
	{
		private static readonly string[] ClientProperties = { "AllowMultiRowSelection", "LoadingTemplateTransparency" };

		/// <summary>Puts the client-side grid properties that were set ahead of the client settings' values
		/// (which always hold their groups, so a comma may follow).</summary>
		private void WriteClientProperties(StringBuilder settings)
		{
			var properties = new StringBuilder();
			foreach (string key in ClientProperties)
			{
				if (ViewState[key] == null) continue;
				GridStateObject.WriteJson(properties, key, ViewState[key]);
				properties.Append(',');
			}
			if (_master.GroupLoadMode == GridGroupLoadMode.Client)
			{
				GridStateObject.WriteJson(properties, "GroupLoadMode", GridGroupLoadMode.Client);
				properties.Append(',');
			}
			settings.Insert(1, properties.ToString());
		}
	}

	public partial class GridTableView
	{
		private string _builtLayout;

		/// <summary>The header, footer and pager position the items are built with.</summary>
		private string Layout { get { return ShowHeader + " " + ShowFooter + " " + PagerStyle.Position; } }

		internal bool LayoutChanged { get { return _builtLayout != null && _builtLayout != Layout; } }
	}
}
