// Stand-in for the DevExpress ASPx v7.2 menu and navigation bar (DevExpress.Web.ASPxMenu,
// DevExpress.Web.ASPxNavBar): lists of items (links or postback items raising ItemClick).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxMenu
{
    public enum Orientation { Horizontal, Vertical }
    public enum AutoSeparatorMode { None, RootOnly, All }

    public partial class MenuStyle : AppearanceStyle
    {
        public Unit GutterWidth { get; set; }
        public System.Drawing.Color SeparatorColor { get; set; }
    }
    public partial class MenuItemStyle : AppearanceItemStyle
    {
        public Unit PopOutImageSpacing { get; set; }
    }
    public partial class ItemSubMenuOffset
    {
        public int X { get; set; }
        public int Y { get; set; }
        public int FirstItemX { get; set; }
        public int FirstItemY { get; set; }
        public int LastItemX { get; set; }
        public int LastItemY { get; set; }
    }

    public partial class MenuItem
    {
        public MenuItem() { Items = new MenuItemCollection(this); }
        public MenuItem(string text) : this() { Text = text; }
        public MenuItem(string text, string name) : this(text) { Name = name; }
        public string Text { get; set; }
        public string Name { get; set; }
        public string NavigateUrl { get; set; }
        public string Target { get; set; }
        public string ToolTip { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public ImageProperties Image { get; } = new ImageProperties();
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public MenuItemCollection Items { get; private set; }
        public MenuItem Parent { get; internal set; }
        public int Index { get { return Collection == null ? -1 : Collection.IndexOf(this); } }
        internal MenuItemCollection Collection;
        internal string Path { get { return (Parent == null || Parent.Collection == null ? "" : Parent.Path + "_") + Index; } }
    }

    public partial class MenuItemCollection : System.Collections.ObjectModel.Collection<MenuItem>
    {
        readonly MenuItem owner;
        public MenuItemCollection() { }
        public MenuItemCollection(MenuItem owner) { this.owner = owner; }
        protected override void InsertItem(int index, MenuItem item) { item.Collection = this; item.Parent = owner; base.InsertItem(index, item); }
        public MenuItem Add(string text) { var i = new MenuItem(text); Add(i); return i; }
        public MenuItem Add(string text, string name) { var i = new MenuItem(text, name); Add(i); return i; }
        public MenuItem FindByText(string text) { foreach (var i in this) if (i.Text == text) return i; return null; }
        public MenuItem FindByName(string name) { foreach (var i in this) if (i.Name == name) return i; return null; }
    }

    public partial class MenuItemEventArgs : EventArgs
    {
        public MenuItemEventArgs(MenuItem item) { Item = item; }
        public MenuItem Item { get; private set; }
    }
    public delegate void MenuItemEventHandler(object source, MenuItemEventArgs e);

    public partial class MenuClientSideEvents : ClientSideEvents
    {
        public string ItemClick { get { return Get("ItemClick"); } set { Set("ItemClick", value); } }
    }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxMenuBase : ASPxWebControl, IPostBackEventHandler
    {
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public MenuItemCollection Items { get; } = new MenuItemCollection();
        public bool AutoPostBack { get; set; }
        public Orientation Orientation { get; set; }
        public AutoSeparatorMode AutoSeparators { get; set; }
        public Unit ItemSpacing { get; set; }
        public Unit SeparatorHeight { get; set; }
        public Paddings SeparatorPaddings { get; } = new Paddings();
        public ItemLinkMode ItemLinkMode { get; set; }
        public Unit GutterWidth { get; set; }
        public System.Drawing.Color SeparatorColor { get; set; }
        public MenuItemStyle ItemStyle { get; } = new MenuItemStyle();
        public MenuItemStyle SubMenuItemStyle { get; } = new MenuItemStyle();
        public MenuStyle SubMenuStyle { get; } = new MenuStyle();
        public ItemSubMenuOffset RootItemSubMenuOffset { get; } = new ItemSubMenuOffset();
        public ItemSubMenuOffset SubMenuOffset { get; } = new ItemSubMenuOffset();
        public ImageProperties HorizontalPopOutImage { get; } = new ImageProperties();
        public ImageProperties VerticalPopOutImage { get; } = new ImageProperties();
        public MenuClientSideEvents ClientSideEvents { get; } = new MenuClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        public event MenuItemEventHandler ItemClick;

        public void RaisePostBackEvent(string eventArgument)
        {
            MenuItem item = null;
            var items = Items;
            foreach (string part in (eventArgument ?? "").Split('_'))
            {
                int i;
                if (!int.TryParse(part, out i) || i < 0 || i >= items.Count) return;
                item = items[i];
                items = item.Items;
            }
            if (item != null && ItemClick != null) ItemClick(this, new MenuItemEventArgs(item));
        }

        protected override void RenderContents(HtmlTextWriter writer) { RenderItems(writer, Items, Orientation == Orientation.Vertical); }
        /// <summary>
        /// Sub-items are written as nested lists that are always shown, and ItemStyle, separators,
        /// spacing, gutter, pop-out images and sub-menu offsets are not applied, unlike DevExpress,
        /// whose menu opens sub-items as pop-up sub-menus styled by these settings.
        /// </summary>
        void RenderItems(HtmlTextWriter writer, MenuItemCollection items, bool vertical)
        {
            writer.Write("<ul style=\"list-style:none;margin:0;padding:0\">");
            foreach (MenuItem item in items)
            {
                if (!item.Visible) continue;
                writer.Write("<li style=\"" + (vertical ? "" : "display:inline-block;") + "padding:3px 6px\">");
                string img = item.Image.IsEmpty ? "" : "<img src=\"" + HttpUtility.HtmlAttributeEncode(Url(item.Image.Url)) + "\" alt=\"\" border=\"0\" style=\"vertical-align:middle\" /> ";
                string href = !string.IsNullOrEmpty(item.NavigateUrl) ? Url(item.NavigateUrl)
                    : AutoPostBack && Page != null ? "javascript:" + Page.ClientScript.GetPostBackEventReference(this, item.Path) : "";
                if (href.Length > 0 && item.Enabled)
                    writer.Write("<a href=\"" + HttpUtility.HtmlAttributeEncode(href) + "\"" + (string.IsNullOrEmpty(item.Target) ? "" : " target=\"" + HttpUtility.HtmlAttributeEncode(item.Target) + "\"") + ">" + img + HttpUtility.HtmlEncode(item.Text) + "</a>");
                else writer.Write(img + HttpUtility.HtmlEncode(item.Text));
                if (item.Items.Count > 0) RenderItems(writer, item.Items, true);
                writer.Write("</li>");
            }
            writer.Write("</ul>");
        }
    }

    public partial class ASPxMenu : ASPxMenuBase { }

    // Popup menu: shown by the client next to the element PopupElementID.
    public partial class ASPxPopupMenu : ASPxMenuBase
    {
        public ASPxPopupMenu() { Orientation = Orientation.Vertical; }
        public string PopupElementID { get; set; }
        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            // Nothing in this class reads PopupElementID or writes script for it, unlike
            // DevExpress, whose popup menu is shown from the element that PopupElementID names.
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none");
            writer.AddStyleAttribute("position", "absolute");
            base.AddAttributesToRender(writer);
        }
    }
}

namespace DevExpress.Web.ASPxNavBar
{
    public partial class GroupContentStyle : AppearanceStyleBase
    {
        public Unit ItemSpacing { get; set; }
    }
    public partial class NavBarClientSideEvents : ClientSideEvents
    {
        public string ExpandedChanged { get { return Get("ExpandedChanged"); } set { Set("ExpandedChanged", value); } }
        public string ItemClick { get { return Get("ItemClick"); } set { Set("ItemClick", value); } }
    }

    public partial class NavBarItem
    {
        public NavBarItem() { }
        public NavBarItem(string text) { Text = text; }
        public string Text { get; set; }
        public string Name { get; set; }
        public string NavigateUrl { get; set; }
        public string Target { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public ImageProperties Image { get; } = new ImageProperties();
        public NavBarGroup Group { get; internal set; }
        public int Index { get { return Group == null ? -1 : Group.Items.IndexOf(this); } }
    }

    public partial class NavBarItemCollection : System.Collections.ObjectModel.Collection<NavBarItem>
    {
        internal NavBarGroup Owner;
        protected override void InsertItem(int index, NavBarItem item) { item.Group = Owner; base.InsertItem(index, item); }
        public NavBarItem Add(string text) { var i = new NavBarItem(text); Add(i); return i; }
        public NavBarItem FindByText(string text) { foreach (var i in this) if (i.Text == text) return i; return null; }
    }

    public partial class NavBarGroup
    {
        public NavBarGroup() { Items = new NavBarItemCollection { Owner = this }; }
        public NavBarGroup(string text) : this() { Text = text; }
        public string Text { get; set; }
        public string Name { get; set; }
        public bool Expanded { get; set; } = true;
        public bool Visible { get; set; } = true;
        public ImageProperties HeaderImage { get; } = new ImageProperties();
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public NavBarItemCollection Items { get; private set; }
        public int Index { get; internal set; }
    }

    public partial class NavBarGroupCollection : System.Collections.ObjectModel.Collection<NavBarGroup>
    {
        /// <summary>
        /// The index argument is ignored: Insert(i, group) always appends and sets Index to the
        /// group's place at the end, unlike a Collection&lt;T&gt;, which puts the group at position
        /// i.
        /// </summary>
        protected override void InsertItem(int index, NavBarGroup group) { group.Index = Count; base.InsertItem(Count, group); }
        public NavBarGroup Add(string text) { var g = new NavBarGroup(text); Add(g); return g; }
    }

    public partial class NavBarItemEventArgs : EventArgs
    {
        public NavBarItemEventArgs(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; private set; }
    }
    public delegate void NavBarItemEventHandler(object source, NavBarItemEventArgs e);

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxNavBar : ASPxWebControl, IPostBackEventHandler
    {
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public NavBarGroupCollection Groups { get; } = new NavBarGroupCollection();
        public bool AutoPostBack { get; set; }
        /// <summary>
        /// RenderContents does not apply AutoCollapse, AllowExpanding, GroupSpacing, ExpandImage,
        /// CollapseImage or the group and item styles, unlike DevExpress, whose nav bar applies
        /// them and, with AutoCollapse, collapses the other groups when one expands.
        /// </summary>
        public bool AutoCollapse { get; set; }
        public bool AllowExpanding { get; set; } = true;
        public Unit GroupSpacing { get; set; }
        public GroupContentStyle GroupContentStyle { get; } = new GroupContentStyle();
        public AppearanceStyle GroupHeaderStyle { get; } = new AppearanceStyle();
        public AppearanceItemStyle ItemStyle { get; } = new AppearanceItemStyle();
        public ImageProperties ExpandImage { get; } = new ImageProperties();
        public ImageProperties CollapseImage { get; } = new ImageProperties();
        public NavBarClientSideEvents ClientSideEvents { get; } = new NavBarClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        protected override string ClientClassName { get { return "NavBar"; } }
        protected override bool HasClientObject { get { return true; } }
        public event NavBarItemEventHandler ItemClick;

        public void RaisePostBackEvent(string eventArgument)
        {
            var p = (eventArgument ?? "").Split('_');
            int g, i;
            if (p.Length != 2 || !int.TryParse(p[0], out g) || !int.TryParse(p[1], out i) || g < 0 || g >= Groups.Count || i < 0 || i >= Groups[g].Items.Count) return;
            if (ItemClick != null) ItemClick(this, new NavBarItemEventArgs(Groups[g].Items[i]));
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            foreach (NavBarGroup group in Groups)
            {
                if (!group.Visible) continue;
                writer.Write("<div class=\"dxnbGroupHeader\" style=\"padding:4px;font-weight:bold;background:#d7e9f1;cursor:pointer\" onclick=\"dxNavBarToggle('" + ClientID + "'," + group.Index + ")\">" +
                    HttpUtility.HtmlEncode(group.Text) + "</div><div id=\"" + ClientID + "_GC" + group.Index + "\" style=\"padding:4px;" + (group.Expanded ? "" : "display:none") + "\">");
                foreach (NavBarItem item in group.Items)
                {
                    if (!item.Visible) continue;
                    string img = item.Image.IsEmpty ? "" : "<img src=\"" + HttpUtility.HtmlAttributeEncode(Url(item.Image.Url)) + "\" alt=\"\" border=\"0\" style=\"vertical-align:middle\" /> ";
                    string href = !string.IsNullOrEmpty(item.NavigateUrl) ? Url(item.NavigateUrl)
                        : AutoPostBack && Page != null ? "javascript:" + Page.ClientScript.GetPostBackEventReference(this, group.Index + "_" + item.Index) : "";
                    writer.Write("<div style=\"padding:3px 2px\">");
                    if (href.Length > 0 && item.Enabled)
                        writer.Write("<a href=\"" + HttpUtility.HtmlAttributeEncode(href) + "\"" + (string.IsNullOrEmpty(item.Target) ? "" : " target=\"" + HttpUtility.HtmlAttributeEncode(item.Target) + "\"") + ">" + img + HttpUtility.HtmlEncode(item.Text) + "</a>");
                    else writer.Write(img + HttpUtility.HtmlEncode(item.Text));
                    writer.Write("</div>");
                }
                writer.Write("</div>");
            }
        }
    }
}
