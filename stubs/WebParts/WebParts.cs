// Stand-in for the Web Parts controls that Mono's System.Web lacks (WebPartManager, its display
// modes and personalization, WebPartZone, CatalogZone, PageCatalogPart). Zones show their
// template's controls, with title and border when the chrome asks for them; the catalog zone
// shows only in catalog mode. The display mode is kept in view state.
using System.Web.UI;
using System.Web.UI.WebControls;

namespace System.Web.UI.WebControls.WebParts
{
    public class WebPartDisplayMode
    {
        public WebPartDisplayMode(string name) { Name = name; }
        public string Name { get; private set; }
    }

    public class WebPartPersonalization
    {
        public PersonalizationScope InitialScope { get; set; }
    }

    public class WebPartManager : Control
    {
        public static readonly WebPartDisplayMode BrowseDisplayMode = new WebPartDisplayMode("Browse");
        public static readonly WebPartDisplayMode CatalogDisplayMode = new WebPartDisplayMode("Catalog");
        public static readonly WebPartDisplayMode DesignDisplayMode = new WebPartDisplayMode("Design");
        public static readonly WebPartDisplayMode EditDisplayMode = new WebPartDisplayMode("Edit");
        private readonly WebPartPersonalization personalization = new WebPartPersonalization();

        public WebPartPersonalization Personalization { get { return personalization; } }

        public WebPartDisplayMode DisplayMode
        {
            get
            {
                string name = (string)ViewState["DisplayMode"];
                foreach (WebPartDisplayMode m in new[] { CatalogDisplayMode, DesignDisplayMode, EditDisplayMode })
                    if (m.Name == name) return m;
                return BrowseDisplayMode;
            }
            set { ViewState["DisplayMode"] = value.Name; }
        }

        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            Page.Items[typeof(WebPartManager)] = this;
        }

        public static WebPartManager GetCurrentWebPartManager(Page page)
        {
            return page == null ? null : page.Items[typeof(WebPartManager)] as WebPartManager;
        }
    }

    public abstract class WebZone : WebControl
    {
        [PersistenceMode(PersistenceMode.InnerProperty), TemplateInstance(TemplateInstance.Single)]
        public ITemplate ZoneTemplate { get; set; }
        public string HeaderText { get; set; }

        protected WebZone() : base(HtmlTextWriterTag.Div) { }

        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            // A zone only instantiates its template's controls and renders them inside a div,
            // whereas ASP.NET's WebPartZone wraps each Web Part in chrome with a title bar and
            // verbs.
            if (ZoneTemplate != null) ZoneTemplate.InstantiateIn(this);
        }

        protected virtual bool ShowChrome { get { return true; } }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            if (!ShowChrome) BorderStyle = BorderStyle.NotSet;
            base.AddAttributesToRender(writer);
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            if (ShowChrome && !string.IsNullOrEmpty(HeaderText))
            {
                writer.RenderBeginTag(HtmlTextWriterTag.H4);
                writer.WriteEncodedText(HeaderText);
                writer.RenderEndTag();
            }
            base.RenderContents(writer);
        }

        protected WebPartManager Manager { get { return WebPartManager.GetCurrentWebPartManager(Page); } }
    }

    public class WebPartZone : WebZone
    {
        public PartChromeType PartChromeType { get; set; }

        protected override bool ShowChrome { get { return PartChromeType != PartChromeType.None; } }
    }

    public class CatalogZone : WebZone
    {
        protected override void Render(HtmlTextWriter writer)
        {
            WebPartManager manager = Manager;
            if (manager != null && manager.DisplayMode == WebPartManager.CatalogDisplayMode) base.Render(writer);
        }
    }

    public class PageCatalogPart : WebControl
    {
        public PageCatalogPart() : base(HtmlTextWriterTag.Div) { }

        public string Title { get; set; }

        /// <summary>
        /// Only the title is rendered, or a fixed default when Title is empty, whereas ASP.NET's
        /// PageCatalogPart lists the page's closed Web Parts so that they can be added back.
        /// </summary>
        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.WriteEncodedText(string.IsNullOrEmpty(Title) ? "页面目录" : Title);
        }
    }
}
