// Stand-in for the DevExpress ASPx v7.2 pager (DevExpress.Web.ASPxPager): the pager settings and
// button properties that the grid, data view and news control share, and the ASPxPager control.
// PagerSettingsEx.RenderPager draws a pager whose links post the page index back.
using System;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxPager
{
    public enum PagerButtonImagePosition { Left, Right, Top, Bottom }

    public partial class PagerButtonProperties
    {
        internal readonly string Glyph;
        protected PagerButtonProperties(string text, string glyph, bool visible) { Text = text; Glyph = glyph; Visible = visible; }
        public string Text { get; set; }
        public bool Visible { get; set; }
        public PagerButtonImagePosition ImagePosition { get; set; }
        public ImagePropertiesEx Image { get; } = new ImagePropertiesEx();
    }
    public partial class FirstButtonProperties : PagerButtonProperties { public FirstButtonProperties() : base("First", "&laquo;", false) { } }
    public partial class LastButtonProperties : PagerButtonProperties { public LastButtonProperties() : base("Last", "&raquo;", false) { } }
    public partial class NextButtonProperties : PagerButtonProperties { public NextButtonProperties() : base("Next", "&rsaquo;", true) { } }
    public partial class PrevButtonProperties : PagerButtonProperties { public PrevButtonProperties() : base("Prev", "&lsaquo;", true) { } }
    public partial class AllButtonProperties : PagerButtonProperties { public AllButtonProperties() : base("All", "*", false) { } }

    public partial class SummaryProperties
    {
        // {0} page number, {1} page count, {2} item count.
        public string Text { get; set; } = "Page {0} of {1} ({2} items)";
        public string AllPagesText { get; set; } = "Pages: {0} - {1} ({2} items)";
        public bool Visible { get; set; } = true;
    }

    public partial class PagerStyle : AppearanceStyle
    {
        public Unit ItemSpacing { get; set; }
    }

    public partial class PagerSettingsEx
    {
        public AllButtonProperties AllButton { get; } = new AllButtonProperties();
        public FirstButtonProperties FirstPageButton { get; } = new FirstButtonProperties();
        public LastButtonProperties LastPageButton { get; } = new LastButtonProperties();
        public NextButtonProperties NextPageButton { get; } = new NextButtonProperties();
        public PrevButtonProperties PrevPageButton { get; } = new PrevButtonProperties();
        public SummaryProperties Summary { get; } = new SummaryProperties();
        public string CurrentPageNumberFormat { get; set; } = "[{0}]";
        public bool ShowDefaultImages { get; set; } = true;
        public PagerPosition Position { get; set; } = PagerPosition.Bottom;
        public bool Visible { get; set; } = true;
        public int NumericButtonCount { get; set; } = 10;

        public static int PageCount(int itemCount, int itemsPerPage)
        {
            return itemsPerPage <= 0 ? 1 : Math.Max(1, (itemCount + itemsPerPage - 1) / itemsPerPage);
        }

        // Writes summary, first/prev, numbered and next/last buttons; href(i) is the link to page i.
        public void RenderPager(HtmlTextWriter w, int pageIndex, int itemCount, int itemsPerPage, PagerStyle style, Func<int, string> href)
        {
            // RenderPager does not draw AllButton and reads neither ShowDefaultImages, Position,
            // Visible nor Summary.AllPagesText, so setting them changes nothing here, unlike
            // DevExpress, whose pager can show an All button that lists every item on one page.
            int count = PageCount(itemCount, itemsPerPage);
            string gap = style != null && !style.ItemSpacing.IsEmpty ? style.ItemSpacing.ToString(CultureInfo.InvariantCulture) : "4px";
            w.Write("<div class=\"dxpControl\" style=\"padding:3px 0\">");
            if (Summary.Visible && !string.IsNullOrEmpty(Summary.Text))
                w.Write("<span class=\"dxpSummary\" style=\"margin-right:12px\">" + HttpUtility.HtmlEncode(string.Format(Summary.Text, pageIndex + 1, count, itemCount)) + "</span>");
            Button(w, FirstPageButton, 0, pageIndex > 0, gap, href);
            Button(w, PrevPageButton, pageIndex - 1, pageIndex > 0, gap, href);
            int n = Math.Max(1, NumericButtonCount), first = Math.Max(0, Math.Min(pageIndex - n / 2, count - n));
            for (int i = first; i < Math.Min(count, first + n); i++)
            {
                if (i == pageIndex)
                    w.Write("<b class=\"dxpCurrentPageNumber\" style=\"margin:0 " + gap + "\">" + HttpUtility.HtmlEncode(string.Format(CurrentPageNumberFormat ?? "{0}", i + 1)) + "</b>");
                else
                    w.Write("<a class=\"dxpPageNumber\" style=\"margin:0 " + gap + "\" href=\"" + HttpUtility.HtmlAttributeEncode(href(i)) + "\">" + (i + 1) + "</a>");
            }
            Button(w, NextPageButton, pageIndex + 1, pageIndex < count - 1, gap, href);
            Button(w, LastPageButton, count - 1, pageIndex < count - 1, gap, href);
            w.Write("</div>");
        }

        void Button(HtmlTextWriter w, PagerButtonProperties b, int page, bool enabled, string gap, Func<int, string> href)
        {
            if (!b.Visible) return;
            string img = string.IsNullOrEmpty(b.Image.Url) ? "" : "<img border=\"0\" src=\"" + HttpUtility.HtmlAttributeEncode(VirtualPathUtility.ToAbsolute(b.Image.Url)) + "\" alt=\"\" />";
            string text = string.IsNullOrEmpty(b.Text) ? (img.Length > 0 ? "" : b.Glyph) : HttpUtility.HtmlEncode(b.Text);
            string inner = b.ImagePosition == PagerButtonImagePosition.Right || b.ImagePosition == PagerButtonImagePosition.Bottom ? text + img : img + text;
            w.Write(enabled ? "<a class=\"dxpButton\" style=\"margin:0 " + gap + "\" href=\"" + HttpUtility.HtmlAttributeEncode(href(page)) + "\">" + inner + "</a>"
                            : "<span class=\"dxpDisabledButton\" style=\"margin:0 " + gap + ";color:#999\">" + inner + "</span>");
        }
    }

    // Stand-alone pager: ItemCount items, ItemsPerPage a page; a click posts back and raises PageIndexChanged.
    public partial class ASPxPager : ASPxWebControl, IPostBackEventHandler
    {
        readonly PagerSettingsEx settings = new PagerSettingsEx();
        public int ItemCount { get { return (int?)ViewState["ItemCount"] ?? 0; } set { ViewState["ItemCount"] = value; } }
        public int ItemsPerPage { get { return (int?)ViewState["ItemsPerPage"] ?? 10; } set { ViewState["ItemsPerPage"] = value; } }
        public int PageIndex { get { return (int?)ViewState["PageIndex"] ?? 0; } set { ViewState["PageIndex"] = value; } }
        public AllButtonProperties AllButton { get { return settings.AllButton; } }
        public FirstButtonProperties FirstPageButton { get { return settings.FirstPageButton; } }
        public LastButtonProperties LastPageButton { get { return settings.LastPageButton; } }
        public NextButtonProperties NextPageButton { get { return settings.NextPageButton; } }
        public PrevButtonProperties PrevPageButton { get { return settings.PrevPageButton; } }
        public SummaryProperties Summary { get { return settings.Summary; } }
        public string CurrentPageNumberFormat { get { return settings.CurrentPageNumberFormat; } set { settings.CurrentPageNumberFormat = value; } }
        public event EventHandler PageIndexChanged;

        public void RaisePostBackEvent(string eventArgument)
        {
            PageIndex = int.Parse(eventArgument, CultureInfo.InvariantCulture);
            if (PageIndexChanged != null) PageIndexChanged(this, EventArgs.Empty);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            settings.RenderPager(writer, PageIndex, ItemCount, ItemsPerPage, null,
                i => Page.ClientScript.GetPostBackClientHyperlink(this, i.ToString(CultureInfo.InvariantCulture)));
        }
    }
}
