// Stand-in for the DevExpress ASPx v7.2 shared classes (DevExpress.Web.ASPxClasses):
// the base web control, style and image property holders, enums, and the client script hook.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace DevExpress.Web.ASPxClasses
{
    public enum DefaultBoolean { True, False, Default }
    public enum BackgroundImageRepeat { Repeat, NoRepeat, RepeatX, RepeatY }
    public enum CloseAction { OuterMouseClick, CloseButton, MouseOut, None }
    public enum ItemLinkMode { ContentBounds, TextOnly, TextAndImage }

    public partial class Paddings
    {
        public Unit Padding { get; set; }
        public Unit PaddingLeft { get; set; }
        public Unit PaddingTop { get; set; }
        public Unit PaddingRight { get; set; }
        public Unit PaddingBottom { get; set; }
    }

    public partial class BackgroundImage
    {
        public string ImageUrl { get; set; }
        public BackgroundImageRepeat Repeat { get; set; }
        public string HorizontalPosition { get; set; }
        public string VerticalPosition { get; set; }
    }

    public partial class Border
    {
        public Color BorderColor { get; set; }
        public BorderStyle BorderStyle { get; set; }
        public Unit BorderWidth { get; set; }
    }

    public partial class BorderWrapper : Border { }

    public partial class ImageProperties
    {
        public string Url { get; set; }
        public string AlternateText { get; set; }
        public Unit Width { get; set; }
        public Unit Height { get; set; }
        public bool IsEmpty { get { return string.IsNullOrEmpty(Url); } }
    }

    public partial class ImagePropertiesEx : ImageProperties { }

    // Style holders: plain values, sub-objects created up front so skins can set x.Y.Z.
    public partial class AppearanceStyleBase : Style
    {
        /// <summary>
        /// In this stub these style sub-objects are only stored and never turned into CSS, unlike
        /// the library, which renders padding, borders and background images from them.
        /// </summary>
        public Paddings Paddings { get; } = new Paddings();
        public BackgroundImage BackgroundImage { get; } = new BackgroundImage();
        public BorderWrapper Border { get; } = new BorderWrapper();
        public Border BorderLeft { get; } = new Border();
        public Border BorderTop { get; } = new Border();
        public Border BorderRight { get; } = new Border();
        public Border BorderBottom { get; } = new Border();
        public HorizontalAlign HorizontalAlign { get; set; }
        public VerticalAlign VerticalAlign { get; set; }
        public DefaultBoolean Wrap { get; set; } = DefaultBoolean.Default;
        public string Cursor { get; set; }
        public Unit Spacing { get; set; }
        public Unit ImageSpacing { get; set; }
    }

    public partial class AppearanceSelectedStyle : AppearanceStyleBase { }

    public partial class AppearanceStyle : AppearanceStyleBase
    {
        public AppearanceSelectedStyle HoverStyle { get; } = new AppearanceSelectedStyle();
        public AppearanceSelectedStyle PressedStyle { get; } = new AppearanceSelectedStyle();
        public AppearanceSelectedStyle SelectedStyle { get; } = new AppearanceSelectedStyle();
        public AppearanceSelectedStyle DisabledStyle { get; } = new AppearanceSelectedStyle();
    }

    public partial class AppearanceItemStyle : AppearanceStyle { }

    public partial class ClientSideEvents
    {
        // event name -> JS function source, as set by markup (e.g. CloseUp="function(s,e){...}")
        protected readonly System.Collections.Generic.Dictionary<string, string> Handlers =
            new System.Collections.Generic.Dictionary<string, string>();
        protected string Get(string name) { string v; return Handlers.TryGetValue(name, out v) ? v : ""; }
        protected void Set(string name, string value) { Handlers[name] = value; }
        public string Init { get { return Get("Init"); } set { Set("Init", value); } }
        internal string ToJs()
        {
            var sb = new System.Text.StringBuilder("{");
            foreach (var kv in Handlers)
                if (!string.IsNullOrEmpty(kv.Value)) sb.Append(kv.Key).Append(':').Append(kv.Value).Append(',');
            if (sb.Length > 1) sb.Length--;
            return sb.Append('}').ToString();
        }
    }

    // Base of every ASPx control: style holders, theme paths, and a client object named by
    // ClientInstanceName (created by the stand-in's client script, dx.js).
    public partial class ASPxWebControl : WebControl
    {
        public ASPxWebControl() : base(HtmlTextWriterTag.Div) { }
        public ASPxWebControl(HtmlTextWriterTag tag) : base(tag) { }

        /// <summary>
        /// CssFilePath, CssPostfix, ImageFolder and SpriteCssFilePath are never read in this stub,
        /// so no theme stylesheet or images are used, unlike the library.
        /// </summary>
        public string CssFilePath { get; set; }
        public string CssPostfix { get; set; }
        public string ImageFolder { get; set; }
        public string SpriteCssFilePath { get; set; }
        public bool EnableDefaultAppearance { get; set; } = true;
        public bool EnableClientSideAPI { get; set; }
        public bool EnableCallBacks { get; set; }
        public bool EnableAnimation { get; set; }
        /// <summary>
        /// EnableAnimation and EnableHotTrack are never read here, so there is no animation and no
        /// hover highlighting, unlike the library.
        /// </summary>
        public bool EnableHotTrack { get; set; }
        public bool EncodeHtml { get; set; } = true;
        public string ClientInstanceName
        {
            get { return (string)ViewState["ClientInstanceName"] ?? ""; }
            set { ViewState["ClientInstanceName"] = value; }
        }
        public bool ClientVisible { get; set; } = true;
        /// <summary>
        /// These holders are stored but never rendered. Besides what WebControl writes itself,
        /// AddAttributesToRender adds only display and text-align, unlike the library, which
        /// renders these settings.
        /// </summary>
        public Paddings Paddings { get; } = new Paddings();
        public BackgroundImage BackgroundImage { get; } = new BackgroundImage();
        public BorderWrapper Border { get; } = new BorderWrapper();
        public Border BorderLeft { get; } = new Border();
        public Border BorderTop { get; } = new Border();
        public Border BorderRight { get; } = new Border();
        public Border BorderBottom { get; } = new Border();
        public HorizontalAlign HorizontalAlign { get; set; }
        public VerticalAlign VerticalAlign { get; set; }
        public string Cursor { get; set; }

        protected virtual ClientSideEvents GetClientSideEvents() { return null; }
        // Static controls get a client object only when scripts can name it.
        protected virtual bool HasClientObject { get { return ClientInstanceName.Length > 0 || EnableClientSideAPI; } }
        // JS class in dx.js for this control's client object; null = plain ASPxClientControl.
        protected virtual string ClientClassName { get { return "Control"; } }
        // Extra JS object literal members for the client object, e.g. "value:'x'".
        protected virtual string GetClientProperties() { return ""; }

        protected override void OnPreRender(EventArgs e)
        {
            base.OnPreRender(e);
            if (Page == null) return;
            var ev = GetClientSideEvents();
            string name = ClientInstanceName.Length > 0 ? ClientInstanceName : ClientID;
            string script = "dxCreate('" + ClientClassName + "','" + ClientID + "','" + name + "',{" + GetClientProperties() + "}," +
                (ev == null ? "{}" : ev.ToJs()) + ");\n";
            // Through the ScriptManager, where the page has one, so that controls inside an
            // UpdatePanel get their objects back after a partial postback.
            if (ScriptManager.GetCurrent(Page) != null)
            {
                ScriptManager.RegisterClientScriptResource(this, typeof(ASPxWebControl), "DevExpress.Web.dx.js");
                if (HasClientObject) ScriptManager.RegisterStartupScript(this, GetType(), ClientID, script, true);
            }
            else
            {
                Page.ClientScript.RegisterClientScriptResource(typeof(ASPxWebControl), "DevExpress.Web.dx.js");
                if (HasClientObject) Page.ClientScript.RegisterStartupScript(GetType(), ClientID, script, true);
            }
        }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            if (!ClientVisible) writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none");
            if (HorizontalAlign != HorizontalAlign.NotSet) writer.AddStyleAttribute(HtmlTextWriterStyle.TextAlign, HorizontalAlign.ToString().ToLowerInvariant());
        }

        // Resolves "~/..." theme paths for rendering.
        protected string Url(string url) { return string.IsNullOrEmpty(url) ? "" : ResolveClientUrl(url); }
        protected static string Js(string s)
        {
            return "'" + (s ?? "").Replace("\\", "\\\\").Replace("'", "\\'").Replace("\r", "\\r").Replace("\n", "\\n").Replace("</", "<\\/") + "'";
        }
    }

    // Data-bound ASPx control: DataSource/DataSourceID resolved to rows on DataBind.
    public partial class ASPxDataWebControl : ASPxWebControl
    {
        public ASPxDataWebControl() { }
        public ASPxDataWebControl(HtmlTextWriterTag tag) : base(tag) { }
        public object DataSource { get; set; }
        public string DataSourceID
        {
            get { return (string)ViewState["DataSourceID"] ?? ""; }
            set { ViewState["DataSourceID"] = value; }
        }
        public string DataMember { get; set; }
        protected bool RequiresDataBinding { get; set; }

        public IDataSource GetDataSourceControl()
        {
            if (DataSourceID.Length == 0) return null;
            for (Control c = NamingContainer; c != null; c = c.NamingContainer)
            {
                var ds = c.FindControl(DataSourceID) as IDataSource;
                if (ds != null) return ds;
            }
            return Page == null ? null : Page.FindControl(DataSourceID) as IDataSource;
        }

        // Selects the rows of DataSource or of the DataSourceID control.
        protected IEnumerable SelectData()
        {
            if (DataSource != null)
            {
                var src = DataSource as IListSource;
                return src != null ? (IEnumerable)src.GetList() : DataSource as IEnumerable;
            }
            var ds = GetDataSourceControl();
            if (ds == null) return null;
            IEnumerable result = null;
            ds.GetView(DataMember ?? "").Select(DataSourceSelectArguments.Empty, d => result = d);
            return result;
        }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            if (DataSourceID.Length > 0 && Page != null && !Page.IsPostBack) RequiresDataBinding = true;
        }

        protected override void OnPreRender(EventArgs e)
        {
            if (RequiresDataBinding) DataBind();
            base.OnPreRender(e);
        }

        public override void DataBind()
        {
            RequiresDataBinding = false;
            OnDataBinding(EventArgs.Empty);
            PerformDataBinding(SelectData());
            EnsureChildControls();
            OnDataBound(EventArgs.Empty);
        }

        protected virtual void PerformDataBinding(IEnumerable data) { }
        public event EventHandler DataBound;
        protected virtual void OnDataBound(EventArgs e) { if (DataBound != null) DataBound(this, e); }
    }
}
