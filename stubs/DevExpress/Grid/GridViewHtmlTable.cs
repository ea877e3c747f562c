// Stand-in for the DevExpress ASPx v7.2 grid's rendering (DevExpress.Web.ASPxGridView.Rendering):
// writes the grid as a plain HTML table: title and group panels, headers, filter row, group rows,
// data rows (cell text or the template containers), the edit row or edit form, and the pager.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace DevExpress.Web.ASPxGridView.Rendering
{
    public class GridViewHtmlTable
    {
        readonly ASPxGridView grid;
        readonly List<GridViewColumn> cols;
        readonly List<GridViewDataColumn> groups;
        readonly string id;
        HtmlTextWriter w;

        public GridViewHtmlTable(ASPxGridView grid)
        {
            this.grid = grid;
            cols = grid.VisibleColumns;
            groups = grid.GroupColumns;
            id = grid.ClientID;
        }

        static string Enc(string s) { return HttpUtility.HtmlEncode(s ?? ""); }
        static string Attr(string s) { return HttpUtility.HtmlAttributeEncode(s ?? ""); }
        string Call(string fn, string arg) { return "javascript:" + fn + "('" + id + "'" + (arg == null ? "" : "," + arg) + ")"; }
        void Indent(int n) { for (int i = 0; i < n; i++) w.Write("<td class=\"dxgvIndentCell\" style=\"width:14px\"></td>"); }
        int Span { get { return Math.Max(1, cols.Count); } }

        public void Render(HtmlTextWriter writer)
        {
            w = writer;
            var page = grid.Page;
            string sel = page.IsPostBack ? page.Request.Form[grid.UniqueID + "$sel"] : null;
            w.Write("<input type=\"hidden\" id=\"" + id + "_sel\" name=\"" + grid.UniqueID + "$sel\" value=\"" + Attr(sel) + "\" />");
            var s = grid.Settings;
            if (s.ShowTitlePanel) w.Write("<div class=\"dxgvTitlePanel\" style=\"padding:4px;font-weight:bold;text-align:center\">" + Enc(grid.SettingsText.Title) + "</div>");
            if (s.ShowGroupPanel)
                w.Write("<div class=\"dxgvGroupPanel\" style=\"padding:4px\">" + Enc(groups.Count == 0 ? grid.SettingsText.GroupPanel : string.Join(" > ", groups.Select(g => g.HeaderText))) + "</div>");
            var pager = grid.SettingsPager;
            bool paged = pager.Visible && PagerSettingsCount() > 1;
            if (paged && pager.Position != PagerPosition.Bottom) RenderPager();
            if (s.ShowVerticalScrollBar) w.Write("<div style=\"overflow-y:auto;max-height:" + s.VerticalScrollableHeight + "px\">");
            string rules = s.GridLines == GridLines.Horizontal ? "rows" : s.GridLines == GridLines.Vertical ? "cols" : s.GridLines == GridLines.None ? "none" : "all";
            w.Write("<table class=\"dxgvTable\" cellspacing=\"0\" cellpadding=\"3\" border=\"1\" rules=\"" + rules + "\" style=\"width:100%;border-collapse:collapse\">");
            if (s.ShowColumnHeaders) RenderHeaders();
            if (s.ShowFilterRow) RenderFilterRow();
            if (grid.IsNewRowEditing) RenderEditRow(null, -1);
            var counts = GroupCounts();
            for (int vi = grid.FirstVisible; vi < grid.EndVisible; vi++)
            {
                object item = grid.Rows[vi];
                RenderGroupRows(vi, counts);
                bool editing = !grid.IsNewRowEditing && grid.EditingKey != null && ASPxGridView.KeyString(grid.GetKeyValue(item)) == grid.EditingKey;
                if (!editing || grid.SettingsEditing.Mode == GridViewEditingMode.EditFormAndDisplayRow) RenderDataRow(item, vi);
                if (editing) RenderEditRow(item, vi);
            }
            if (grid.Rows.Count == 0 && !grid.IsNewRowEditing)
                w.Write("<tr class=\"dxgvEmptyDataRow\"><td colspan=\"" + (groups.Count + Span) + "\">" + Enc(grid.SettingsText.EmptyDataRow) + "</td></tr>");
            w.Write("</table>");
            if (s.ShowVerticalScrollBar) w.Write("</div>");
            if (paged && pager.Position != PagerPosition.Top) RenderPager();
        }

        int PagerSettingsCount() { return DevExpress.Web.ASPxPager.PagerSettingsEx.PageCount(grid.Rows.Count, grid.PageSize); }

        void RenderPager()
        {
            w.Write("<div class=\"dxgvPagerPanel\">");
            grid.SettingsPager.RenderPager(w, grid.PageIndex, grid.Rows.Count, grid.PageSize, null,
                i => grid.PostBackLink("PAGE|" + i.ToString(CultureInfo.InvariantCulture)));
            w.Write("</div>");
        }

        void RenderHeaders()
        {
            w.Write("<tr class=\"dxgvHeader\">");
            Indent(groups.Count);
            foreach (var c in cols)
            {
                w.Write("<th" + CellStyle(c.HeaderStyle.HorizontalAlign, c.Width) + ">" + Enc(c.HeaderText) + "</th>");
            }
            w.Write("</tr>");
        }

        static string CellStyle(HorizontalAlign align, Unit width)
        {
            string st = (align == HorizontalAlign.NotSet ? "" : "text-align:" + align.ToString().ToLowerInvariant() + ";") +
                        (width.IsEmpty ? "" : "width:" + width.ToString(CultureInfo.InvariantCulture));
            return st.Length == 0 ? "" : " style=\"" + st + "\"";
        }

        void RenderFilterRow()
        {
            string[] f = grid.Filters;
            w.Write("<tr class=\"dxgvFilterRow\">");
            Indent(groups.Count);
            foreach (var c in cols)
            {
                w.Write("<td>");
                int i = grid.Columns.IndexOf(c);
                string value = f != null && i < f.Length ? f[i] : null;
                var d = c as GridViewDataColumn;
                var combo = c as GridViewDataComboBoxColumn;
                if (combo != null)
                    w.Write("<select name=\"" + grid.FilterName(c) + "\" onchange=\"aspxGVApplyFilter('" + id + "')\">" + combo.GetOptionsHtml(value, true) + "</select>");
                else if (d != null && !string.IsNullOrEmpty(d.FieldName))
                    w.Write("<input type=\"text\" style=\"width:90%\" name=\"" + grid.FilterName(c) + "\" value=\"" + Attr(value) +
                        "\" onkeydown=\"if(event.keyCode==13){this.blur();return false;}\" onchange=\"aspxGVApplyFilter('" + id + "')\" />");
                var cmd = c as GridViewCommandColumn;
                if (cmd != null && cmd.ClearFilterButton.Visible) w.Write(Button(cmd.ClearFilterButton, Call("aspxGVClearFilter", null)));
                w.Write("</td>");
            }
            w.Write("</tr>");
        }

        string Button(GridViewCommandColumnButton b, string href)
        {
            string text = string.IsNullOrEmpty(b.Text) ? b.DefaultText(grid.SettingsText) : b.Text;
            string inner = string.IsNullOrEmpty(b.Image.Url) ? Enc(text)
                : "<img border=\"0\" src=\"" + Attr(grid.ResolveClientUrl(b.Image.Url)) + "\" alt=\"" + Attr(text) + "\" title=\"" + Attr(text) + "\" />";
            return "<a class=\"dxgvCommandColumnItem\" style=\"margin:0 2px\" href=\"" + Attr(href) + "\">" + inner + "</a>";
        }

        // Counts of rows per group value path, for the "(n)" of the group rows.
        Dictionary<string, int> GroupCounts()
        {
            var counts = new Dictionary<string, int>();
            if (groups.Count == 0) return counts;
            foreach (object item in grid.Rows)
                for (int l = 0; l < groups.Count; l++)
                {
                    string k = GroupPath(item, l);
                    int n;
                    counts.TryGetValue(k, out n);
                    counts[k] = n + 1;
                }
            return counts;
        }

        string GroupPath(object item, int level)
        {
            var sb = new StringBuilder();
            for (int l = 0; l <= level; l++) sb.Append(ASPxGridView.KeyString(groups[l].GetValue(item))).Append('\u0001');
            return sb.ToString();
        }

        // Group rows where a group value changes (all levels at the top of a page).
        void RenderGroupRows(int vi, Dictionary<string, int> counts)
        {
            object item = grid.Rows[vi];
            for (int l = 0; l < groups.Count; l++)
            {
                if (vi > grid.FirstVisible && GroupPath(grid.Rows[vi - 1], l) == GroupPath(item, l)) continue;
                w.Write("<tr class=\"dxgvGroupRow\" data-gl=\"" + l + "\">");
                Indent(l);
                // Every group starts expanded, and the arrow only hides or shows rows in the
                // browser without a postback, where ASPxGridView starts groups collapsed unless
                // AutoExpandAllGroups is set and expands them on the server.
                w.Write("<td colspan=\"" + (groups.Count - l + Span) + "\"><a href=\"javascript:void(0)\" onclick=\"aspxGVToggle(this)\" style=\"text-decoration:none\">&#9660;</a> " +
                    Enc(groups[l].HeaderText) + ": " + Enc(groups[l].GetDisplayText(item)) + " (" + counts[GroupPath(item, l)] + ")</td></tr>");
            }
        }

        bool HasSelection { get { return cols.OfType<GridViewCommandColumn>().Any(c => c.ShowSelectCheckbox); } }

        // Field values of a row as JSON, for the client's GetSelectedFieldValues.
        string RowJson(object item)
        {
            var sb = new StringBuilder("{");
            var fields = new List<string>();
            if (!string.IsNullOrEmpty(grid.KeyFieldName)) fields.Add(grid.KeyFieldName);
            fields.AddRange(grid.DataColumns.Select(c => c.FieldName).Where(f => !string.IsNullOrEmpty(f) && !fields.Contains(f)));
            foreach (string f in fields)
            {
                object v = ASPxGridView.GetFieldValue(item, f);
                sb.Append(sb.Length > 1 ? "," : "").Append(JsonString(f)).Append(':');
                // A DateTime reaches the client as a current-culture string, so
                // GetSelectedFieldValues gives a string for a date field, where ASPxGridView gives
                // a JavaScript Date.
                if (v == null || v == DBNull.Value) sb.Append("null");
                else if (v is int || v is long || v is short || v is decimal || v is double || v is float || v is byte) sb.Append(Convert.ToString(v, CultureInfo.InvariantCulture));
                else if (v is bool) sb.Append((bool)v ? "true" : "false");
                else sb.Append(JsonString(Convert.ToString(v, CultureInfo.CurrentCulture)));
            }
            return sb.Append('}').ToString();
        }

        static string JsonString(string s)
        {
            var sb = new StringBuilder("\"");
            foreach (char ch in s) sb.Append(ch == '"' || ch == '\\' || ch < ' ' ? "\\u" + ((int)ch).ToString("x4") : ch.ToString());
            return sb.Append('"').ToString();
        }

        void RowStart(string cls, object item, int vi)
        {
            w.Write("<tr class=\"" + cls + "\" data-vi=\"" + vi + "\"");
            if (item != null)
            {
                w.Write(" data-k=\"" + Attr(ASPxGridView.KeyString(grid.GetKeyValue(item))) + "\"");
                if (HasSelection) w.Write(" data-v=\"" + Attr(RowJson(item)) + "\"");
            }
            w.Write(">");
            Indent(groups.Count);
        }

        void RenderDataRow(object item, int vi)
        {
            RowStart("dxgvDataRow", item, vi);
            Control row;
            if (grid.Containers.TryGetValue("r" + vi, out row))
            {
                w.Write("<td colspan=\"" + Span + "\">");
                row.RenderControl(w);
                w.Write("</td></tr>");
                return;
            }
            foreach (var c in cols)
            {
                w.Write("<td" + CellStyle(c.CellStyle.HorizontalAlign, Unit.Empty) + ">");
                var cmd = c as GridViewCommandColumn;
                if (cmd != null)
                {
                    if (cmd.ShowSelectCheckbox) w.Write("<input type=\"checkbox\" onclick=\"aspxGVSelect('" + id + "',this)\" />");
                    string v = vi.ToString(CultureInfo.InvariantCulture);
                    if (cmd.EditButton.Visible) w.Write(Button(cmd.EditButton, Call("aspxGVStartEditRow", v)));
                    if (cmd.NewButton.Visible) w.Write(Button(cmd.NewButton, Call("aspxGVAddNewRow", null)));
                    if (cmd.DeleteButton.Visible) w.Write(Button(cmd.DeleteButton, Call("aspxGVDeleteRow", v)));
                }
                else
                {
                    var d = (GridViewDataColumn)c;
                    if (grid.Containers.TryGetValue("r" + vi + "c" + grid.Columns.IndexOf(c), out row)) row.RenderControl(w);
                    else w.Write(d.GetDisplayHtml(item));
                }
                w.Write("</td>");
            }
            w.Write("</tr>");
        }

        // Update and Cancel of the first shown command column.
        GridViewCommandColumn FirstCommandColumn { get { return cols.OfType<GridViewCommandColumn>().FirstOrDefault(); } }
        string UpdateCancel()
        {
            var cmd = FirstCommandColumn ?? new GridViewCommandColumn();
            return (cmd.UpdateButton.Visible ? Button(cmd.UpdateButton, Call("aspxGVUpdateEdit", null)) : "") +
                   (cmd.CancelButton.Visible ? Button(cmd.CancelButton, Call("aspxGVCancelEdit", null)) : "");
        }

        // The edited (or new, item null) row: inline editors, or an edit form spanning the row.
        void RenderEditRow(object item, int vi)
        {
            var edited = new HashSet<GridViewDataColumn>(grid.EditedColumns);
            RowStart(grid.SettingsEditing.Mode == GridViewEditingMode.Inline ? "dxgvInlineEditRow" : "dxgvEditFormRow", null, vi);
            if (grid.SettingsEditing.Mode == GridViewEditingMode.Inline)
            {
                foreach (var c in cols)
                {
                    var d = c as GridViewDataColumn;
                    w.Write("<td>" + (d != null ? Editor(d, item, edited) : c == FirstCommandColumn ? UpdateCancel() : "") + "</td>");
                }
            }
            else
            {
                w.Write("<td colspan=\"" + Span + "\"><table class=\"dxgvEditForm\" cellpadding=\"3\" style=\"width:100%\">");
                foreach (var d in grid.DataColumns.Where(grid.InEditForm).OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex))
                    w.Write("<tr><td style=\"white-space:nowrap;width:1%\">" + Enc(d.HeaderText) + ":</td><td>" + Editor(d, item, edited) + "</td></tr>");
                w.Write("<tr><td colspan=\"2\" style=\"text-align:right\">" + UpdateCancel() + "</td></tr></table></td>");
            }
            w.Write("</tr>");
        }

        string Editor(GridViewDataColumn d, object item, HashSet<GridViewDataColumn> edited)
        {
            string err;
            if (grid.EditErrors.TryGetValue(d, out err) || grid.EditErrors.Count > 0 && edited.Contains(d))
                return d.GetEditorHtml(grid.EditorName(d), grid.Page.Request.Form[grid.EditorName(d)]) + (err == null ? "" : "<span class=\"dxeErrorText\" style=\"color:red\">" + Enc(err) + "</span>");
            if (edited.Contains(d)) return d.GetEditorHtml(grid.EditorName(d), d.GetValue(item));
            return item == null ? "" : d.GetDisplayHtml(item);
        }
    }
}
