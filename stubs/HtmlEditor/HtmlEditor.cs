// Stand-in for Winthusiasm.HtmlEditor: an HTML editor control. Here it is a plain textarea
// that edits the HTML source, posts it back (URL-encoded) under its UniqueID and keeps it in
// view state.
using System;
using System.Collections.Specialized;
using System.Drawing;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Winthusiasm.HtmlEditor
{
    [ValidationProperty("Text")]
    public class HtmlEditor : WebControl, IPostBackDataHandler
    {
        public HtmlEditor() : base(HtmlTextWriterTag.Textarea) { }

        public string Text
        {
            get { return (string)ViewState["Text"] ?? ""; }
            set { ViewState["Text"] = value; }
        }
        // Appearance settings: held only.
        public Color DialogButtonBarColor { get; set; }
        public Color DialogHeadingColor { get; set; }
        public Color DialogSelectedTabColor { get; set; }
        public Color DialogUnselectedTabColor { get; set; }
        public Color EditorBorderColor { get; set; }
        public bool NoToolstripBackgroundImage { get; set; }
        public Color SelectedTabBackColor { get; set; }
        public Color TabBackColor { get; set; }
        public Color TabMouseOverColor { get; set; }
        public Color ToolbarColor { get; set; }

        public event EventHandler TextChanged;

        // The HTML is edited in a textarea; what is posted is its URL-encoded copy in a hidden
        // field, so that request validation of the page lets the markup through.
        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Id, ClientID + "_T");
            writer.AddAttribute("oninput", "document.getElementById('" + ClientID + "').value=encodeURIComponent(this.value)");
            writer.AddAttribute("onchange", "document.getElementById('" + ClientID + "').value=encodeURIComponent(this.value)");
            if (!Width.IsEmpty) writer.AddStyleAttribute(HtmlTextWriterStyle.Width, Width.ToString());
            if (!Height.IsEmpty) writer.AddStyleAttribute(HtmlTextWriterStyle.Height, Height.ToString());
            if (!EditorBorderColor.IsEmpty) writer.AddStyleAttribute("border", "1px solid " + ColorTranslator.ToHtml(EditorBorderColor));
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            writer.Write(HttpUtility.HtmlEncode(Text));
        }

        public override void RenderEndTag(HtmlTextWriter writer)
        {
            base.RenderEndTag(writer);
            writer.Write("<input type=\"hidden\" id=\"" + ClientID + "\" name=\"" + UniqueID + "\" value=\"" + HttpUtility.HtmlAttributeEncode(Uri.EscapeDataString(Text)) + "\" />");
        }

        public bool LoadPostData(string postDataKey, NameValueCollection postCollection)
        {
            string v = postCollection[postDataKey];
            if (v == null) return false;
            v = Uri.UnescapeDataString(v);
            if (v == Text) return false;
            Text = v;
            return true;
        }

        public void RaisePostDataChangedEvent()
        {
            if (TextChanged != null) TextChanged(this, EventArgs.Empty);
        }
    }
}
