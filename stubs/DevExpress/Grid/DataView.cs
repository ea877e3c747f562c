// Stand-in for the DevExpress ASPx v7.2 data view (DevExpress.Web.ASPxDataView): shows its data
// source's items through ItemTemplate, ColumnCount items a row and RowPerPage rows a page, with
// a pager that posts the page index back. It rebinds on every request before rendering; on a
// postback its items are first rebuilt from view state so that their controls raise events.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxPager;

namespace DevExpress.Web.ASPxDataView
{
    public partial class DataViewItemStyle : AppearanceStyle { }

    [ToolboxItem(false)]
    public partial class DataViewItemTemplateContainer : Control, IDataItemContainer, INamingContainer
    {
        public DataViewItemTemplateContainer(object dataItem, int itemIndex) { DataItem = dataItem; ItemIndex = itemIndex; }
        public object DataItem { get; private set; }
        public int ItemIndex { get; private set; }
        int IDataItemContainer.DataItemIndex { get { return ItemIndex; } }
        int IDataItemContainer.DisplayIndex { get { return ItemIndex; } }
    }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxDataView : ASPxDataWebControl, IPostBackEventHandler, INamingContainer
    {
        [TemplateContainer(typeof(DataViewItemTemplateContainer)), PersistenceMode(PersistenceMode.InnerProperty), Browsable(false)]
        public ITemplate ItemTemplate { get; set; }
        public int ColumnCount { get; set; } = 3;
        public int RowPerPage { get; set; } = 3;
        public Unit ItemSpacing { get; set; }
        public Unit PagerPanelSpacing { get; set; }
        public PagerSettingsEx PagerSettings { get; } = new PagerSettingsEx();
        public DataViewItemStyle ItemStyle { get; } = new DataViewItemStyle();
        public PagerStyle PagerStyle { get; } = new PagerStyle();
        public int PageIndex { get { return (int?)ViewState["PageIndex"] ?? 0; } set { ViewState["PageIndex"] = value; } }
        int ItemCount { get { return (int?)ViewState["ItemCount"] ?? 0; } set { ViewState["ItemCount"] = value; } }
        int PageSize { get { return Math.Max(1, ColumnCount) * Math.Max(1, RowPerPage); } }

        public void RaisePostBackEvent(string eventArgument)
        {
            PageIndex = int.Parse(eventArgument, CultureInfo.InvariantCulture);
        }

        protected override void OnPreRender(EventArgs e)
        {
            RequiresDataBinding = true;
            base.OnPreRender(e);
        }

        // Rebuilds the items of the shown page (without data) so that posted events find them.
        protected override void CreateChildControls()
        {
            Controls.Clear();
            int shown = (int?)ViewState["Shown"] ?? 0;
            for (int i = 0; i < shown; i++) AddItem(null, i);
        }

        DataViewItemTemplateContainer AddItem(object dataItem, int index)
        {
            var c = new DataViewItemTemplateContainer(dataItem, index) { ID = "i" + index.ToString(CultureInfo.InvariantCulture) };
            Controls.Add(c);
            if (ItemTemplate != null) ItemTemplate.InstantiateIn(c);
            return c;
        }

        protected override void PerformDataBinding(IEnumerable data)
        {
            Controls.Clear();
            var items = new List<object>();
            if (data != null) foreach (object o in data) items.Add(o);
            ItemCount = items.Count;
            int pages = PagerSettingsEx.PageCount(items.Count, PageSize);
            if (PageIndex >= pages) PageIndex = pages - 1;
            int first = PageIndex * PageSize, shown = Math.Max(0, Math.Min(PageSize, items.Count - first));
            for (int i = 0; i < shown; i++) AddItem(items[first + i], i).DataBind();
            ViewState["Shown"] = shown;
            ChildControlsCreated = true;
        }

        protected override void RenderContents(HtmlTextWriter w)
        {
            bool pager = PagerSettings.Visible && PagerSettingsEx.PageCount(ItemCount, PageSize) > 1;
            if (pager && PagerSettings.Position != PagerPosition.Bottom) RenderPager(w, false);
            w.Write("<table class=\"dxdvControl\" style=\"width:100%\" cellspacing=\"" + (int)ItemSpacing.Value + "\" cellpadding=\"0\">");
            int columns = Math.Max(1, ColumnCount);
            for (int i = 0; i < Controls.Count; i += columns)
            {
                w.Write("<tr>");
                for (int j = i; j < i + columns; j++)
                {
                    ItemStyle.AddAttributesToRender(w);
                    if (ItemStyle.HorizontalAlign != HorizontalAlign.NotSet) w.AddStyleAttribute(HtmlTextWriterStyle.TextAlign, ItemStyle.HorizontalAlign.ToString().ToLowerInvariant());
                    w.AddStyleAttribute(HtmlTextWriterStyle.VerticalAlign, "top");
                    w.AddStyleAttribute(HtmlTextWriterStyle.Width, (100 / columns) + "%");
                    w.AddAttribute(HtmlTextWriterAttribute.Class, "dxdvItem");
                    w.RenderBeginTag(HtmlTextWriterTag.Td);
                    if (j < Controls.Count) Controls[j].RenderControl(w);
                    w.RenderEndTag();
                }
                w.Write("</tr>");
            }
            w.Write("</table>");
            if (pager && PagerSettings.Position != PagerPosition.Top) RenderPager(w, true);
        }

        void RenderPager(HtmlTextWriter w, bool below)
        {
            string pad = PagerPanelSpacing.IsEmpty ? "" : " style=\"" + (below ? "padding-top:" : "padding-bottom:") + PagerPanelSpacing.ToString(CultureInfo.InvariantCulture) + "\"";
            w.Write("<div class=\"dxdvPagerPanel\"" + pad + ">");
            PagerSettings.RenderPager(w, PageIndex, ItemCount, PageSize, PagerStyle,
                i => Page.ClientScript.GetPostBackClientHyperlink(this, i.ToString(CultureInfo.InvariantCulture)));
            w.Write("</div>");
        }
    }
}
