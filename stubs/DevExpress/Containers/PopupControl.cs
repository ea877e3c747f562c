// Stand-in for the DevExpress ASPx v7.2 popup window (DevExpress.Web.ASPxPopupControl): a hidden,
// absolutely placed box with a header, close button and its content (controls or an iframe of
// ContentUrl); the client object shows it at an element, hides it and raises CloseUp.
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxPopupControl
{
    public enum PopupHorizontalAlign { NotSet, LeftSides, Center, RightSides, OutsideLeft, OutsideRight, WindowCenter }
    public enum PopupVerticalAlign { NotSet, TopSides, Middle, BottomSides, Above, Below, WindowCenter }

    public partial class PopupWindowStyle : AppearanceStyleBase { }
    public partial class PopupWindowContentStyle : AppearanceStyleBase { }

    public partial class PopupControlClientSideEvents : ClientSideEvents
    {
        public string CloseUp { get { return Get("CloseUp"); } set { Set("CloseUp", value); } }
        public string PopUp { get { return Get("PopUp"); } set { Set("PopUp", value); } }
        public string Closing { get { return Get("Closing"); } set { Set("Closing", value); } }
    }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxPopupControl : ASPxWebControl
    {
        public string HeaderText { get; set; }
        public string ContentUrl { get; set; }
        public bool AllowDragging { get; set; }
        /// <summary>
        /// AllowResize is never read in this stub, so the window cannot be resized, unlike the
        /// library, which lets the user resize it.
        /// </summary>
        public bool AllowResize { get; set; }
        public bool ShowHeader { get; set; } = true;
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowOnPageLoad { get; set; }
        public bool Modal { get; set; }
        /// <summary>
        /// PopupElementID, both alignments and both offsets are never read in this stub, so the
        /// popup is not tied to or placed at an element. The library shows it at that element with
        /// these alignments and offsets.
        /// </summary>
        public string PopupElementID { get; set; }
        public CloseAction CloseAction { get; set; } = CloseAction.OuterMouseClick;
        public PopupHorizontalAlign PopupHorizontalAlign { get; set; }
        public PopupVerticalAlign PopupVerticalAlign { get; set; }
        public int PopupHorizontalOffset { get; set; }
        public int PopupVerticalOffset { get; set; }
        public PopupControlClientSideEvents ClientSideEvents { get; } = new PopupControlClientSideEvents();
        public PopupWindowContentStyle ContentStyle { get; } = new PopupWindowContentStyle();
        public PopupWindowStyle HeaderStyle { get; } = new PopupWindowStyle();
        public ImageProperties CloseButtonImage { get; } = new ImageProperties();
        public ImageProperties HeaderImage { get; } = new ImageProperties();
        public ImageProperties SizeGripImage { get; } = new ImageProperties();
        public Paddings ContentPaddings { get; } = new Paddings();

        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        protected override string ClientClassName { get { return "Popup"; } }
        protected override bool HasClientObject { get { return true; } }
        protected override string GetClientProperties()
        {
            return "closeAction:" + Js(CloseAction.ToString()) + ",url:" + Js(string.IsNullOrEmpty(ContentUrl) ? "" : Url(ContentUrl)) +
                ",drag:" + (AllowDragging ? "1" : "0") + ",show:" + (ShowOnPageLoad ? "1" : "0") + ",modal:" + (Modal ? "1" : "0");
        }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            writer.AddStyleAttribute("position", "absolute");
            writer.AddStyleAttribute("z-index", "10000");
            writer.AddStyleAttribute("background", "#fff");
            writer.AddStyleAttribute("border", "1px solid #8ba0bc");
            writer.AddStyleAttribute("box-shadow", "2px 2px 6px #888");
            if (Width.IsEmpty) writer.AddStyleAttribute(HtmlTextWriterStyle.Width, "200px");
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, "none");
            var h = Height; Height = Unit.Empty;   // the height belongs to the content part
            base.AddAttributesToRender(writer);
            Height = h;
        }
        protected override void RenderContents(HtmlTextWriter writer)
        {
            if (ShowHeader)
            {
                writer.Write("<div id=\"" + ClientID + "_PWH\" style=\"padding:4px 6px;background:#d7e9f1;font-weight:bold;" + (AllowDragging ? "cursor:move" : "") + "\">");
                if (ShowCloseButton)
                    writer.Write("<span id=\"" + ClientID + "_CLB\" style=\"float:right;cursor:pointer;font-weight:bold\" title=\"Close\" onclick=\"dxPopupClose('" + ClientID + "')\">&#215;</span>");
                writer.Write(HttpUtility.HtmlEncode(HeaderText ?? "") + "</div>");
            }
            string height = Height.IsEmpty ? "" : "height:" + Height.ToString() + ";";
            writer.Write("<div id=\"" + ClientID + "_PWC\" style=\"" + height + "overflow:auto;padding:" + (string.IsNullOrEmpty(ContentUrl) ? "4px" : "0") + "\">");
            writer.Write("<iframe id=\"" + ClientID + "_CIF\" src=\"" + (string.IsNullOrEmpty(ContentUrl) ? "about:blank" : HttpUtility.HtmlAttributeEncode(Url(ContentUrl))) +
                "\" frameborder=\"0\" style=\"width:100%;height:100%;border:0;display:" + (string.IsNullOrEmpty(ContentUrl) ? "none" : "block") + "\"></iframe>");
            base.RenderContents(writer);
            writer.Write("</div>");
        }
    }
}
