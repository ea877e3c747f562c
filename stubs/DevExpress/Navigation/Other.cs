// Stand-in for the DevExpress ASPx v7.2 title index, tag cloud, headline and news controls
// (DevExpress.Web.ASPxTitleIndex, .ASPxCloudControl, .ASPxHeadline, .ASPxNewsControl): their
// settings, and a plain list of the bound rows' text fields.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxClasses
{
    // Shared by the list-like controls below: binds rows and renders one line per row.
    public partial class ASPxItemListControl : ASPxDataWebControl
    {
        public string TextField { get; set; }
        public string NavigateUrlField { get; set; }
        public string NavigateUrlFormatString { get; set; }
        protected readonly List<KeyValuePair<string, string>> Rows = new List<KeyValuePair<string, string>>();
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            if (DataSourceID.Length > 0) RequiresDataBinding = true;
        }
        protected override void PerformDataBinding(IEnumerable data)
        {
            Rows.Clear();
            if (data == null) return;
            foreach (object row in data)
            {
                string text = Convert.ToString(string.IsNullOrEmpty(TextField) ? row : DataBinder.GetPropertyValue(row, TextField));
                string url = string.IsNullOrEmpty(NavigateUrlField) ? "" : Convert.ToString(DataBinder.GetPropertyValue(row, NavigateUrlField));
                if (url.Length > 0 && !string.IsNullOrEmpty(NavigateUrlFormatString)) url = string.Format(NavigateUrlFormatString, url);
                Rows.Add(new KeyValuePair<string, string>(text, url));
            }
        }
        /// <summary>
        /// Every control built on this class shows the bound rows as one flat list, unlike
        /// DevExpress, where the title index groups items by first letter, the cloud control sizes
        /// items by ValueField and the news control pages its items.
        /// </summary>
        protected override void RenderContents(HtmlTextWriter writer)
        {
            foreach (var r in Rows)
                writer.Write("<div>" + (r.Value.Length > 0 ? "<a href=\"" + HttpUtility.HtmlAttributeEncode(Url(r.Value)) + "\">" + HttpUtility.HtmlEncode(r.Key) + "</a>" : HttpUtility.HtmlEncode(r.Key)) + "</div>");
        }
    }
}

namespace DevExpress.Web.ASPxTitleIndex
{
    public enum FilterBoxPosition { Left, Center, Right }
    public partial class ColumnStyle : AppearanceStyleBase { }
    public partial class IndexPanelStyle : AppearanceStyleBase { }
    public partial class IndexPanelSeparatorStyle : AppearanceStyleBase { }
    public partial class GroupContentStyle : AppearanceStyleBase { public Unit ItemSpacing { get; set; } }
    public partial class FilterBox
    {
        public string Caption { get; set; }
        public FilterBoxPosition HorizontalPosition { get; set; }
        public bool Visible { get; set; } = true;
    }
    public partial class Column { public Unit Width { get; set; } }
    public partial class ColumnCollection : List<Column> { }
    public partial class ASPxTitleIndex : ASPxItemListControl
    {
        public Unit BackToTopSpacing { get; set; }
        public string BackToTopText { get; set; }
        public Unit FilterBoxSpacing { get; set; }
        public ImageProperties BackToTopImage { get; } = new ImageProperties();
        public ColumnStyle ColumnStyle { get; } = new ColumnStyle();
        public ColumnCollection Columns { get; } = new ColumnCollection();
        public FilterBox FilterBox { get; } = new FilterBox();
        public IndexPanelStyle IndexPanelStyle { get; } = new IndexPanelStyle();
        public GroupContentStyle GroupContentStyle { get; } = new GroupContentStyle();
        public IndexPanelSeparatorStyle IndexPanelSeparatorStyle { get; } = new IndexPanelSeparatorStyle();
    }
}

namespace DevExpress.Web.ASPxCloudControl
{
    public partial class RankProperties : AppearanceStyleBase { }
    public partial class RankPropertiesCollection : List<RankProperties> { }
    public partial class ASPxCloudControl : ASPxItemListControl
    {
        public Color MaxColor { get; set; }
        public Color MinColor { get; set; }
        public string ValueField { get; set; }
        public RankPropertiesCollection RankProperties { get; } = new RankPropertiesCollection();
    }
}

namespace DevExpress.Web.ASPxHeadline
{
    public partial class HeadlineTailImageProperties : ImageProperties { }
    public partial class HeadlineDateStyle : AppearanceStyleBase { }
    public partial class ASPxHeadline : ASPxItemListControl
    {
        public HeadlineTailImageProperties TailImage { get; } = new HeadlineTailImageProperties();
        public HeadlineDateStyle DateStyle { get; } = new HeadlineDateStyle();
    }
}

namespace DevExpress.Web.ASPxNewsControl
{
    public partial class NewsItemSettings
    {
        public DevExpress.Web.ASPxHeadline.HeadlineTailImageProperties TailImage { get; } = new DevExpress.Web.ASPxHeadline.HeadlineTailImageProperties();
        public string TailText { get; set; }
    }
    public partial class ASPxNewsControl : ASPxItemListControl
    {
        public Unit PagerPanelSpacing { get; set; }
        public ImageProperties BackToTopImage { get; } = new ImageProperties();
        public DevExpress.Web.ASPxHeadline.HeadlineDateStyle ItemDateStyle { get; } = new DevExpress.Web.ASPxHeadline.HeadlineDateStyle();
        public DevExpress.Web.ASPxPager.PagerStyle PagerStyle { get; } = new DevExpress.Web.ASPxPager.PagerStyle();
        public DevExpress.Web.ASPxPager.PagerSettingsEx PagerSettings { get; } = new DevExpress.Web.ASPxPager.PagerSettingsEx();
        public NewsItemSettings ItemSettings { get; } = new NewsItemSettings();
    }
}
