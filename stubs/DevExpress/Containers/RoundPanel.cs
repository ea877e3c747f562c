// Stand-in for the DevExpress ASPx v7.2 round panel (DevExpress.Web.ASPxRoundPanel): a bordered
// box with a header line and its content controls.
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxRoundPanel
{
    public enum View { Standard, GroupBox }

    public partial class PanelPart : AppearanceStyleBase { }
    public partial class PanelCornerPart : ImageProperties { }
    public partial class HeaderStyle : AppearanceStyleBase { }

    // Content holder of the panel; its children are plain controls.
    [ParseChildren(false), PersistChildren(true)]
    public partial class PanelContent : Control { }

    // The panel's own child collection: its contents.
    public partial class PanelCollection : ControlCollection
    {
        public PanelCollection(Control owner) : base(owner) { }
    }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxRoundPanel : ASPxWebControl
    {
        protected override ControlCollection CreateControlCollection() { return new PanelCollection(this); }
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public PanelCollection PanelCollection { get { return (PanelCollection)Controls; } }
        public string HeaderText
        {
            get { return (string)ViewState["HeaderText"] ?? ""; }
            set { ViewState["HeaderText"] = value; }
        }
        public bool ShowHeader { get; set; } = true;
        public bool ShowDefaultImages { get; set; } = true;
        /// <summary>
        /// View, CornerRadius and the edge and corner parts below are never read. This stub always
        /// draws a square 1px border, unlike the library, whose panel has rounded corners or a
        /// group-box look.
        /// </summary>
        public View View { get; set; }
        public Unit CornerRadius { get; set; }
        public Paddings ContentPaddings { get; } = new Paddings();
        public HeaderStyle HeaderStyle { get; } = new HeaderStyle();
        public ImageProperties HeaderImage { get; } = new ImageProperties();
        public PanelPart Content { get; } = new PanelPart();
        public PanelPart HeaderContent { get; } = new PanelPart();
        public PanelPart LeftEdge { get; } = new PanelPart();
        public PanelPart RightEdge { get; } = new PanelPart();
        public PanelPart TopEdge { get; } = new PanelPart();
        public PanelPart BottomEdge { get; } = new PanelPart();
        public PanelPart HeaderLeftEdge { get; } = new PanelPart();
        public PanelPart HeaderRightEdge { get; } = new PanelPart();
        public PanelCornerPart TopLeftCorner { get; } = new PanelCornerPart();
        public PanelCornerPart TopRightCorner { get; } = new PanelCornerPart();
        public PanelCornerPart BottomLeftCorner { get; } = new PanelCornerPart();
        public PanelCornerPart BottomRightCorner { get; } = new PanelCornerPart();

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            writer.AddStyleAttribute("border", "1px solid #9fbbd5");
            base.AddAttributesToRender(writer);
        }
        protected override void RenderContents(HtmlTextWriter writer)
        {
            if (ShowHeader)
            {
                writer.Write("<div id=\"" + ClientID + "_H\" style=\"padding:3px 6px;font-weight:bold;background:#d7e9f1\">");
                if (!HeaderImage.IsEmpty) writer.Write("<img src=\"" + HttpUtility.HtmlAttributeEncode(Url(HeaderImage.Url)) + "\" alt=\"\" style=\"vertical-align:middle;margin-right:4px\" />");
                writer.Write(HttpUtility.HtmlEncode(HeaderText) + "</div>");
            }
            writer.Write("<div id=\"" + ClientID + "_C\" style=\"padding:6px\">");
            base.RenderContents(writer);
            writer.Write("</div>");
        }
    }
}
