// Stand-in for the DevExpress ASPx v7.2 site map control and its data source
// (DevExpress.Web.ASPxSiteMapControl): the site map's nodes as nested link lists in columns.
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxSiteMapControl
{
    public enum NodeBulletStyle { NotSet, NoBullet, Disc, Circle, Square }

    public partial class LevelProperties : AppearanceStyleBase
    {
        public NodeBulletStyle BulletStyle { get; set; }
        public Paddings ChildNodesPaddings { get; } = new Paddings();
        public ImageProperties Image { get; } = new ImageProperties();
        public Unit NodeSpacing { get; set; }
    }
    public partial class DefaultLevelProperties : LevelProperties { }
    public partial class LevelPropertiesCollection : List<LevelProperties> { }
    public partial class Column
    {
        public Unit Width { get; set; }
        public int StartIndex { get; set; }
    }
    public partial class ColumnCollection : List<Column> { }

    // Data source over the site's site map (SiteMapFileName empty: the default provider).
    public partial class ASPxSiteMapDataSource : SiteMapDataSource
    {
        public string SiteMapFileName { get; set; }
    }

    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxSiteMapControl : ASPxDataWebControl
    {
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public ColumnCollection Columns { get; } = new ColumnCollection();
        [PersistenceMode(PersistenceMode.InnerProperty)]
        public LevelPropertiesCollection LevelProperties { get; } = new LevelPropertiesCollection();
        public DefaultLevelProperties DefaultLevelProperties { get; } = new DefaultLevelProperties();
        public int FlowLayoutLevel { get; set; }
        public int MaximumDisplayLevels { get; set; }
        public RepeatDirection RepeatDirection { get; set; }

        SiteMapNode Root()
        {
            var ds = GetDataSourceControl() as SiteMapDataSource;
            var provider = ds != null && ds.Provider != null ? ds.Provider : SiteMap.Provider;
            return provider == null ? null : provider.RootNode;
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            var root = Root();
            if (root == null) return;
            var top = new List<SiteMapNode>();
            foreach (SiteMapNode n in root.ChildNodes) top.Add(n);
            // Top-level nodes are split evenly over the columns, ceil(count/columns) to each, so 7
            // nodes in 3 columns give 3, 3 and 1. Column.StartIndex and Width, the level
            // properties, FlowLayoutLevel, MaximumDisplayLevels and RepeatDirection don't change
            // the output here, whereas the DevExpress control lays the map out by them.
            int cols = Math.Max(1, Columns.Count), per = (top.Count + cols - 1) / cols;
            writer.Write("<div style=\"font-weight:bold;padding:4px\">" + Link(root) + "</div><table width=\"100%\"><tr>");
            for (int c = 0; c < cols; c++)
            {
                writer.Write("<td valign=\"top\">");
                for (int i = c * per; i < Math.Min(top.Count, (c + 1) * per); i++)
                {
                    writer.Write("<div style=\"font-weight:bold;padding:4px 0\">" + Link(top[i]) + "</div>");
                    RenderNodes(writer, top[i]);
                }
                writer.Write("</td>");
            }
            writer.Write("</tr></table>");
        }
        void RenderNodes(HtmlTextWriter writer, SiteMapNode node)
        {
            if (!node.HasChildNodes) return;
            writer.Write("<ul style=\"margin:0 0 0 8px;padding-left:12px\">");
            foreach (SiteMapNode n in node.ChildNodes)
            {
                writer.Write("<li>" + Link(n));
                RenderNodes(writer, n);
                writer.Write("</li>");
            }
            writer.Write("</ul>");
        }
        string Link(SiteMapNode n)
        {
            string text = HttpUtility.HtmlEncode(n.Title);
            return string.IsNullOrEmpty(n.Url) ? text : "<a href=\"" + HttpUtility.HtmlAttributeEncode(ResolveClientUrl(n.Url)) + "\">" + text + "</a>";
        }
    }
}
