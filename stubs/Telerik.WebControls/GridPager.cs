// Part of the stand-in for the grid control library (namespace Telerik.WebControls): the pager's
// buttons in the mode that PagerStyle sets; each posts back a Page command.
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Telerik.WebControls
{
	internal static class GridPager
	{
		public static void Fill(TableCell cell, GridTableView view, GridPagingManager paging)
		{
			GridPagerMode mode = view.PagerStyle.Mode;
			bool nextPrev = mode == GridPagerMode.NextPrev || mode == GridPagerMode.NextPrevAndNumeric || mode == GridPagerMode.NextPrevNumericAndAdvanced;
			bool numeric = mode == GridPagerMode.NumericPages || mode == GridPagerMode.NextPrevAndNumeric || mode == GridPagerMode.NextPrevNumericAndAdvanced;
			bool advanced = mode == GridPagerMode.Advanced || mode == GridPagerMode.NextPrevNumericAndAdvanced;
			if (nextPrev) cell.Controls.Add(PageLink(view.PagerStyle.PrevPageText, "Prev", !paging.IsFirstPage));
			if (numeric)
			{
				int count = view.PagerStyle.PageButtonCount;
				int first = paging.CurrentPageIndex / count * count;
				// the block's numbers, with a "..." to the last page of the block before and the first page of the block after
				for (int i = Math.Max(first - 1, 0); i <= Math.Min(first + count, paging.PageCount - 1); i++)
				{
					cell.Controls.Add(new LiteralControl(" "));
					if (i == paging.CurrentPageIndex) cell.Controls.Add(new Label { Text = (i + 1).ToString(), CssClass = "CurrentPage" });
					else cell.Controls.Add(PageLink(i < first || i == first + count ? "..." : (i + 1).ToString(), (i + 1).ToString(), true));
				}
				cell.Controls.Add(new LiteralControl(" "));
			}
			if (nextPrev) cell.Controls.Add(PageLink(view.PagerStyle.NextPageText, "Next", !paging.IsLastPage));
			if (advanced)
			{
				cell.Controls.Add(new LiteralControl(" Page: "));
				cell.Controls.Add(new TextBox { ID = "PageBox", Text = (paging.CurrentPageIndex + 1).ToString(), Columns = 3 });
				cell.Controls.Add(new LiteralControl(" of " + paging.PageCount + " "));
				cell.Controls.Add(new Button { Text = "Go", CommandName = "Page", CommandArgument = "Go", CausesValidation = false });
			}
			if (mode == GridPagerMode.Slider)
			{
				var list = new PageList { ID = "PageList", AutoPostBack = true };
				for (int i = 0; i < paging.PageCount; i++) list.Items.Add((i + 1).ToString());
				list.SelectedIndex = paging.CurrentPageIndex;
				cell.Controls.Add(new LiteralControl("Page "));
				cell.Controls.Add(list);
				cell.Controls.Add(new LiteralControl(" of " + paging.PageCount));
			}
		}

		private static LinkButton PageLink(string text, string argument, bool enabled)
		{
			return new LinkButton { Text = text, CommandName = "Page", CommandArgument = argument, Enabled = enabled, CausesValidation = false };
		}

		/// <summary>A page list whose choice posts back as a Page command.</summary>
		private class PageList : DropDownList
		{
			protected override void OnSelectedIndexChanged(EventArgs e)
			{
				base.OnSelectedIndexChanged(e);
				RaiseBubbleEvent(this, new CommandEventArgs("Page", (SelectedIndex + 1).ToString()));
			}
		}
	}
}
