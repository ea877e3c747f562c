// Stand-in for the DevExpress ASPx v7.2 tab and page controls (DevExpress.Web.ASPxTabControl):
// a row of tabs; the page control also holds each tab's content (all rendered, the inactive
// ones hidden) and switches tabs on the client. The active tab is posted back.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxTabControl
{
    public enum TabPosition { Top, Bottom, Left, Right }

    public partial class TabStyle : AppearanceItemStyle { }
    public partial class ContentStyle : AppearanceStyleBase { }

    public partial class TabControlEventArgs : EventArgs
    {
        public TabControlEventArgs(Tab tab) { Tab = tab; }
        public Tab Tab { get; private set; }
    }
    public delegate void TabControlEventHandler(object source, TabControlEventArgs e);

    public partial class Tab
    {
        public string Text { get; set; }
        public string Name { get; set; }
        public string NavigateUrl { get; set; }
        public string ToolTip { get; set; }
        public bool Visible { get; set; } = true;
        /// <summary>
        /// Enabled is never read in this stub, so a disabled tab still renders with its click
        /// handler, unlike the library, which disables it.
        /// </summary>
        public bool Enabled { get; set; } = true;
        public ImageProperties TabImage { get; } = new ImageProperties();
        public int Index { get; internal set; }
    }

    // A tab's content: a plain control that the page control shows when its tab is active. It
    // stands for its ControlCollection where code passes TabPage.Controls as one.
    [ParseChildren(false), PersistChildren(true)]
    public partial class TabContent : Control
    {
        public static implicit operator ControlCollection(TabContent c) { return c.Controls; }
    }

    public partial class TabPage : Tab
    {
        internal readonly TabContent Content = new TabContent();
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public TabContent Controls { get { return Content; } }
        public Control FindControl(string id) { return Content.FindControl(id); }
    }

    public partial class TabCollection<T> : System.Collections.ObjectModel.Collection<T> where T : Tab
    {
        internal Control Owner;
        public T FindByName(string name) { foreach (var t in this) if (t.Name == name) return t; return null; }
        public T FindByText(string text) { foreach (var t in this) if (t.Text == text) return t; return null; }
        protected override void InsertItem(int index, T tab)
        {
            tab.Index = Count;
            base.InsertItem(Count, tab);
            var page = tab as TabPage;
            if (page != null && Owner != null) Owner.Controls.Add(page.Content);
        }
        public T Add(string text) { var t = (T)Activator.CreateInstance(typeof(T)); t.Text = text; Add(t); return t; }
    }
    public partial class TabCollection : TabCollection<Tab> { }
    public partial class TabPageCollection : TabCollection<TabPage> { }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxTabControlBase : ASPxWebControl, IPostBackDataHandler
    {
        public int ActiveTabIndex
        {
            get { object o = ViewState["ActiveTabIndex"]; return o == null ? 0 : (int)o; }
            set { ViewState["ActiveTabIndex"] = value; }
        }
        public bool AutoPostBack { get; set; }
        /// <summary>
        /// TabPosition is never read in this stub, so the tab row always renders above the content,
        /// unlike the library, which places it on the chosen side.
        /// </summary>
        public TabPosition TabPosition { get; set; }
        /// <summary>
        /// TabSpacing, the tab and content styles and ContentPaddings are never read in this stub.
        /// Fixed inline colors, borders and paddings are rendered instead, unlike the library,
        /// which applies these settings.
        /// </summary>
        public Unit TabSpacing { get; set; }
        public TabStyle TabStyle { get; } = new TabStyle();
        public TabStyle ActiveTabStyle { get; } = new TabStyle();
        public ContentStyle ContentStyle { get; } = new ContentStyle();
        public Paddings ContentPaddings { get; } = new Paddings();
        public event TabControlEventHandler ActiveTabChanged;
        public event TabControlEventHandler TabClick;

        protected virtual IList TabList { get { return null; } }
        protected virtual bool HasContent { get { return false; } }
        protected override string ClientClassName { get { return "TabControl"; } }
        protected override bool HasClientObject { get { return true; } }
        protected override string GetClientProperties()
        {
            return "active:" + ActiveTabIndex + ",count:" + TabList.Count + (AutoPostBack ? ",postBack:" + Js(Page.ClientScript.GetPostBackEventReference(this, "")) : "");
        }

        public bool LoadPostData(string postDataKey, NameValueCollection postCollection)
        {
            int i;
            if (!int.TryParse(postCollection[postDataKey], out i) || i == ActiveTabIndex) return false;
            ActiveTabIndex = i;
            return true;
        }
        public void RaisePostDataChangedEvent()
        {
            var tab = ActiveTabIndex < TabList.Count ? (Tab)TabList[ActiveTabIndex] : null;
            if (TabClick != null) TabClick(this, new TabControlEventArgs(tab));
            if (ActiveTabChanged != null) ActiveTabChanged(this, new TabControlEventArgs(tab));
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.Write("<input type=\"hidden\" id=\"" + ClientID + "_ATI\" name=\"" + UniqueID + "\" value=\"" + ActiveTabIndex + "\" />");
            writer.Write("<div class=\"dxtcTabs\" style=\"border-bottom:1px solid #9fbbd5\">");
            for (int i = 0; i < TabList.Count; i++)
            {
                var tab = (Tab)TabList[i];
                if (!tab.Visible) continue;
                bool active = i == ActiveTabIndex;
                string label = (tab.TabImage.IsEmpty ? "" : "<img src=\"" + HttpUtility.HtmlAttributeEncode(Url(tab.TabImage.Url)) + "\" alt=\"\" style=\"vertical-align:middle\" /> ") + HttpUtility.HtmlEncode(tab.Text);
                writer.Write("<span id=\"" + ClientID + "_T" + i + "\" class=\"dxtcTab" + (active ? " dxtcActiveTab" : "") +
                    "\" style=\"display:inline-block;padding:4px 10px;margin-right:2px;cursor:pointer;border:1px solid #9fbbd5;border-bottom:0;background:" + (active ? "#fff" : "#d7e9f1") +
                    (active ? ";font-weight:bold" : "") + "\" onclick=\"dxTabClick('" + ClientID + "'," + i + ")\">");
                if (!string.IsNullOrEmpty(tab.NavigateUrl))
                    writer.Write("<a href=\"" + HttpUtility.HtmlAttributeEncode(Url(tab.NavigateUrl)) + "\" style=\"text-decoration:none;color:inherit\">" + label + "</a>");
                else writer.Write(label);
                writer.Write("</span>");
            }
            writer.Write("</div>");
            if (!HasContent) return;
            for (int i = 0; i < TabList.Count; i++)
            {
                var page = (TabPage)TabList[i];
                writer.Write("<div id=\"" + ClientID + "_C" + i + "\" class=\"dxtcContent\" style=\"padding:4px;" + (i == ActiveTabIndex ? "" : "display:none") + "\">");
                page.Content.RenderControl(writer);
                writer.Write("</div>");
            }
        }
        protected override void RenderChildren(HtmlTextWriter writer) { }
    }

    public partial class ASPxTabControl : ASPxTabControlBase
    {
        public ASPxTabControl() { Tabs.Owner = this; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public TabCollection Tabs { get; } = new TabCollection();
        public Tab ActiveTab
        {
            get { return ActiveTabIndex >= 0 && ActiveTabIndex < Tabs.Count ? Tabs[ActiveTabIndex] : null; }
            set { ActiveTabIndex = value == null ? -1 : value.Index; }
        }
        protected override IList TabList { get { return new ArrayList(Tabs.Count == 0 ? new object[0] : ToArray()); } }
        object[] ToArray() { var a = new object[Tabs.Count]; for (int i = 0; i < a.Length; i++) a[i] = Tabs[i]; return a; }
    }

    public partial class ASPxPageControl : ASPxTabControlBase
    {
        public ASPxPageControl() { TabPages.Owner = this; }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public TabPageCollection TabPages { get; } = new TabPageCollection();
        public TabPage ActiveTabPage
        {
            get { return ActiveTabIndex >= 0 && ActiveTabIndex < TabPages.Count ? TabPages[ActiveTabIndex] : null; }
            set { ActiveTabIndex = value == null ? -1 : value.Index; }
        }
        protected override bool HasContent { get { return true; } }
        protected override IList TabList { get { var a = new ArrayList(); foreach (TabPage p in TabPages) a.Add(p); return a; } }
    }
}
