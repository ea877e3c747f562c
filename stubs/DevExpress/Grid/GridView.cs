// Stand-in for the DevExpress ASPx v7.2 ASPxGridView control (DevExpress.Web.ASPxGridView): binds
// to its data source on every request, filters (filter row), sorts, groups and pages the rows, and
// turns its command postbacks (page, edit, new, update, cancel, delete, filter) into the data
// source view's Select/Insert/Update/Delete. Rendering is in GridViewHtmlTable, script in GridScript.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxPager;
using DevExpress.Web.ASPxGridView.Rendering;

namespace DevExpress.Web.ASPxGridView
{
    [ParseChildren(true), PersistChildren(false)]
    public partial class ASPxGridView : ASPxDataWebControl, IPostBackEventHandler, INamingContainer
    {
        public ASPxGridView() { Columns = new GridViewColumnCollection(this); }

        [PersistenceMode(PersistenceMode.InnerProperty)]
        public GridViewColumnCollection Columns { get; private set; }
        public ASPxGridViewSettings Settings { get; } = new ASPxGridViewSettings();
        public ASPxGridViewPagerSettings SettingsPager { get; } = new ASPxGridViewPagerSettings();
        public ASPxGridViewLoadingPanelSettings SettingsLoadingPanel { get; } = new ASPxGridViewLoadingPanelSettings();
        public ASPxGridViewTextSettings SettingsText { get; } = new ASPxGridViewTextSettings();
        public ASPxGridViewBehaviorSettings SettingsBehavior { get; } = new ASPxGridViewBehaviorSettings();
        public ASPxGridViewEditingSettings SettingsEditing { get; } = new ASPxGridViewEditingSettings();
        public GridViewClientSideEvents ClientSideEvents { get; } = new GridViewClientSideEvents();
        public GridViewStyles Styles { get; } = new GridViewStyles();
        public GridViewImages Images { get; } = new GridViewImages();
        public GridViewTemplates Templates { get; } = new GridViewTemplates();
        public string KeyFieldName { get; set; }
        public bool AutoGenerateColumns { get; set; } = true;

        public int PageIndex { get { return (int?)ViewState["PageIndex"] ?? 0; } set { ViewState["PageIndex"] = value; } }
        internal string EditingKey { get { return (string)ViewState["EditingKey"]; } set { ViewState["EditingKey"] = value; } }
        public bool IsNewRowEditing { get { return (bool?)ViewState["IsNew"] ?? false; } private set { ViewState["IsNew"] = value; } }
        internal string[] Filters { get { return (string[])ViewState["Filters"]; } set { ViewState["Filters"] = value; } }

        // Filtered and sorted rows; a row's visible index is its position here.
        internal List<object> Rows = new List<object>();
        internal readonly Dictionary<string, Control> Containers = new Dictionary<string, Control>();
        readonly HashSet<GridViewDataComboBoxColumn> loadedCombos = new HashSet<GridViewDataComboBoxColumn>();
        bool implicitBind, commandDone;

        internal int PageSize { get { return Math.Max(1, SettingsPager.PageSize); } }
        internal int FirstVisible { get { return PageIndex * PageSize; } }
        internal int EndVisible { get { return Math.Min(Rows.Count, FirstVisible + PageSize); } }

        internal IEnumerable<GridViewDataColumn> DataColumns { get { return Columns.OfType<GridViewDataColumn>(); } }
        internal List<GridViewDataColumn> GroupColumns
        {
            get { return DataColumns.Where(c => c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).ToList(); }
        }
        internal List<GridViewColumn> VisibleColumns
        {
            get
            {
                return Columns.Where(c => c.Visible && !(c is GridViewDataColumn && ((GridViewDataColumn)c).GroupIndex >= 0))
                    .OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex).ToList();
            }
        }

        public int FindVisibleIndexByKeyValue(object keyValue)
        {
            string key = KeyString(keyValue);
            return Rows.FindIndex(r => KeyString(GetKeyValue(r)) == key);
        }

        internal static object GetFieldValue(object item, string field)
        {
            if (item == null || string.IsNullOrEmpty(field)) return null;
            var pd = TypeDescriptor.GetProperties(item).Find(field, true);
            return pd == null ? null : pd.GetValue(item);
        }
        internal object GetKeyValue(object item) { return GetFieldValue(item, KeyFieldName); }
        internal static string KeyString(object key) { return key == null || key == DBNull.Value ? "" : Convert.ToString(key, CultureInfo.InvariantCulture); }
        internal string EditorName(GridViewColumn c) { return UniqueID + "$e" + Columns.IndexOf(c).ToString(CultureInfo.InvariantCulture); }
        internal string FilterName(GridViewColumn c) { return UniqueID + "$f" + Columns.IndexOf(c).ToString(CultureInfo.InvariantCulture); }
        internal string PostBackLink(string argument) { return Page.ClientScript.GetPostBackClientHyperlink(this, argument); }
        internal bool InEditForm(GridViewDataColumn c)
        {
            return c.EditFormSettings.Visible == DefaultBoolean.True || (c.EditFormSettings.Visible == DefaultBoolean.Default && c.Visible);
        }
        // Columns whose editors the edit row (inline) or the edit form shows.
        internal IEnumerable<GridViewDataColumn> EditedColumns
        {
            get
            {
                var cols = SettingsEditing.Mode == GridViewEditingMode.Inline ? VisibleColumns.OfType<GridViewDataColumn>() : DataColumns.Where(InEditForm);
                return cols.Where(c => !c.ReadOnly && !string.IsNullOrEmpty(c.FieldName));
            }
        }

        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }

        protected override string ClientClassName { get { return "GridView"; } }

        protected override void OnPreRender(EventArgs e)
        {
            // Before the base registers the dxCreate call that makes the client object.
            if (ScriptManager.GetCurrent(Page) != null) ScriptManager.RegisterStartupScript(this, typeof(ASPxGridView), "dxgv", GridScript.Source, true);
            else Page.ClientScript.RegisterStartupScript(typeof(ASPxGridView), "dxgv", GridScript.Source, true);
            // Setting this on each request makes the base select from the data source again, where
            // ASPxGridView with its row cache can render a postback from rows it kept.
            RequiresDataBinding = true;
            implicitBind = true;
            base.OnPreRender(e);
            implicitBind = false;
            Page.ClientScript.GetPostBackEventReference(this, "");
            // After a command postback a reload (e.g. the categories popup's CloseUp) must not post it again.
            if (commandDone) Page.ClientScript.RegisterStartupScript(typeof(ASPxGridView), "dxgvpost", "if(window.history&&history.replaceState)history.replaceState(null,'',location.href);", true);
        }

        // Like the original's row cache, the grid keeps the data scope of its last DataBind from
        // code: a SqlDataSource FilterExpression set then is applied again on later requests.
        void KeepScope(bool record)
        {
            var sql = GetDataSourceControl() as SqlDataSource;
            if (sql == null) return;
            if (record) ViewState["Scope"] = sql.FilterExpression;
            else if (sql.FilterExpression.Length == 0 && ViewState["Scope"] != null) sql.FilterExpression = (string)ViewState["Scope"];
        }

        public override void DataBind()
        {
            KeepScope(!implicitBind);
            base.DataBind();
        }

        protected override void PerformDataBinding(IEnumerable data)
        {
            Controls.Clear();
            Containers.Clear();
            Rows = Prepare(data);
            int pages = PagerSettingsEx.PageCount(Rows.Count, PageSize);
            if (PageIndex >= pages) PageIndex = pages - 1;
            // A page holds PageSize data rows, and group rows are only added when rendering, so a
            // visible index here counts data rows alone; in ASPxGridView group rows take visible
            // indices too and count toward the page size.
            for (int vi = FirstVisible; vi < EndVisible; vi++)
            {
                if (Templates.DataRow != null)
                    AddContainer("r" + vi, new GridViewDataRowTemplateContainer(this, Rows[vi], vi), Templates.DataRow);
                else
                    foreach (var c in VisibleColumns.OfType<GridViewDataColumn>().Where(c => c.DataItemTemplate != null))
                        AddContainer("r" + vi + "c" + Columns.IndexOf(c), new GridViewDataItemTemplateContainer(this, Rows[vi], vi, c), c.DataItemTemplate);
            }
            ChildControlsCreated = true;
        }

        void AddContainer(string id, Control container, ITemplate template)
        {
            container.ID = id;
            Containers[id] = container;
            Controls.Add(container);
            template.InstantiateIn(container);
            container.DataBind();
        }

        List<object> Prepare(IEnumerable data)
        {
            var rows = new List<object>();
            if (data != null) foreach (object o in data) if (PassesFilter(o)) rows.Add(o);
            var sorts = GroupColumns.Concat(DataColumns.Where(c => c.GroupIndex < 0 && c.SortIndex >= 0 && c.SortOrder != DevExpress.Data.ColumnSortOrder.None).OrderBy(c => c.SortIndex));
            IOrderedEnumerable<object> sorted = null;
            foreach (var c in sorts)
            {
                Func<object, object> key = c.GetValue;
                bool desc = c.SortOrder == DevExpress.Data.ColumnSortOrder.Descending;
                sorted = sorted == null ? (desc ? rows.OrderByDescending(key, ValueComparer) : rows.OrderBy(key, ValueComparer))
                                        : (desc ? sorted.ThenByDescending(key, ValueComparer) : sorted.ThenBy(key, ValueComparer));
            }
            return sorted == null ? rows : sorted.ToList();
        }

        static readonly IComparer<object> ValueComparer = Comparer<object>.Create((a, b) =>
        {
            if (a == DBNull.Value) a = null;
            if (b == DBNull.Value) b = null;
            if (a == null || b == null || a.GetType() == b.GetType()) return Comparer.Default.Compare(a, b);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCulture);
        });

        // Filter row: combo columns match the value, other columns the start of the shown text.
        bool PassesFilter(object item)
        {
            string[] f = Filters;
            if (f == null) return true;
            for (int i = 0; i < Columns.Count && i < f.Length; i++)
            {
                var c = Columns[i] as GridViewDataColumn;
                if (c == null || string.IsNullOrEmpty(f[i])) continue;
                if (c is GridViewDataComboBoxColumn ? KeyString(c.GetValue(item)) != f[i]
                    : !c.GetDisplayText(item).StartsWith(f[i], StringComparison.CurrentCultureIgnoreCase)) return false;
            }
            return true;
        }

        // Fills a combo column's items from its DataSourceID (TextField/ValueField) once a request.
        internal void LoadComboItems(GridViewDataComboBoxColumn c)
        {
            var p = c.PropertiesComboBox;
            if (p.Items.Count > 0 || string.IsNullOrEmpty(p.DataSourceID) || !loadedCombos.Add(c)) return;
            IDataSource ds = null;
            for (Control n = NamingContainer; n != null && ds == null; n = n.NamingContainer) ds = n.FindControl(p.DataSourceID) as IDataSource;
            if (ds == null) return;
            ds.GetView("").Select(DataSourceSelectArguments.Empty, data =>
            {
                if (data != null)
                    foreach (object o in data)
                    {
                        object v = GetFieldValue(o, p.ValueField ?? p.TextField);
                        p.Items.Add(Convert.ToString(GetFieldValue(o, p.TextField ?? p.ValueField), CultureInfo.CurrentCulture), v == DBNull.Value ? null : v);
                    }
            });
        }

        OrderedDictionary RowValues(object item)
        {
            var d = new OrderedDictionary();
            if (item != null) foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(item)) d[pd.Name] = pd.GetValue(item);
            return d;
        }

        // The row's values with the posted editor values over them; the key goes in the keys.
        OrderedDictionary EditorValues(object item)
        {
            var d = RowValues(item);
            foreach (var c in EditedColumns) d[c.FieldName] = c.ParseEditorValue(Page.Request.Form[EditorName(c)]);
            if (!string.IsNullOrEmpty(KeyFieldName)) d.Remove(KeyFieldName);
            return d;
        }

        OrderedDictionary Keys(object item)
        {
            var d = new OrderedDictionary();
            if (!string.IsNullOrEmpty(KeyFieldName)) d[KeyFieldName] = GetKeyValue(item);
            return d;
        }

        static bool Done(int affected, Exception ex) { return ex == null; }

        // Like the original's editor validation, a posted value that breaks its column's required
        // or regular-expression rule keeps the edit form open, showing the rule's error text.
        internal readonly Dictionary<GridViewDataColumn, string> EditErrors = new Dictionary<GridViewDataColumn, string>();
        bool EditorsValid()
        {
            foreach (var c in EditedColumns)
            {
                var vs = c.PropertiesEdit.ValidationSettings;
                string t = Page.Request.Form[EditorName(c)] ?? "", re = vs.RegularExpression.ValidationExpression;
                if (vs.RequiredField.IsRequired && t.Length == 0) EditErrors[c] = vs.RequiredField.ErrorText;
                else if (t.Length > 0 && !string.IsNullOrEmpty(re) && !System.Text.RegularExpressions.Regex.IsMatch(t, "^(?:" + re + ")$")) EditErrors[c] = vs.RegularExpression.ErrorText;
            }
            return EditErrors.Count == 0;
        }

        // Arguments: PAGE|n, EDIT|visibleIndex, NEW, UPD, CANCEL, DEL|visibleIndex, FILTER, CLEAR.
        public void RaisePostBackEvent(string eventArgument)
        {
            commandDone = true;
            // The original answered in a callback, so a popup holding the grid stays open.
            for (Control c = Parent; c != null; c = c.Parent)
                if (c is DevExpress.Web.ASPxPopupControl.ASPxPopupControl) ((DevExpress.Web.ASPxPopupControl.ASPxPopupControl)c).ShowOnPageLoad = true;
            string[] a = eventArgument.Split('|');
            int n = a.Length > 1 ? int.Parse(a[1], CultureInfo.InvariantCulture) : 0;
            KeepScope(false);
            Rows = Prepare(SelectData());
            var ds = GetDataSourceControl();
            DataSourceView view = ds == null ? null : ds.GetView(DataMember ?? "");
            switch (a[0])
            {
                case "PAGE": PageIndex = n; break;
                case "EDIT": EditingKey = KeyString(GetKeyValue(Rows[n])); IsNewRowEditing = false; break;
                case "NEW": EditingKey = null; IsNewRowEditing = true; break;
                case "CANCEL": EditingKey = null; IsNewRowEditing = false; break;
                case "DEL": view.Delete(Keys(Rows[n]), RowValues(Rows[n]), Done); break;
                case "UPD":
                    if (!EditorsValid()) break;
                    if (IsNewRowEditing) view.Insert(EditorValues(null), Done);
                    else
                    {
                        object item = Rows.Find(r => KeyString(GetKeyValue(r)) == EditingKey);
                        view.Update(Keys(item), EditorValues(item), RowValues(item), Done);
                    }
                    EditingKey = null; IsNewRowEditing = false;
                    break;
                case "FILTER":
                    Filters = Columns.Select(c => c is GridViewDataColumn ? Page.Request.Form[FilterName(c)] : null).ToArray();
                    PageIndex = 0;
                    break;
                case "CLEAR": Filters = null; PageIndex = 0; break;
            }
        }

        // Like the original, what code sets once on the first request (column visibility and
        // captions, shown headers and filter row) keeps across postbacks.
        protected override object SaveViewState()
        {
            return new object[] { base.SaveViewState(), Columns.Select(c => (object)new Pair(c.Visible, c.Caption)).ToArray(), Settings.ShowColumnHeaders, Settings.ShowFilterRow };
        }

        protected override void LoadViewState(object savedState)
        {
            var a = (object[])savedState;
            base.LoadViewState(a[0]);
            var cols = (object[])a[1];
            for (int i = 0; i < cols.Length && i < Columns.Count; i++)
            {
                Columns[i].Visible = (bool)((Pair)cols[i]).First;
                Columns[i].Caption = (string)((Pair)cols[i]).Second;
            }
            Settings.ShowColumnHeaders = (bool)a[2];
            Settings.ShowFilterRow = (bool)a[3];
        }

        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            writer.AddAttribute("data-uid", UniqueID);
            if (SettingsBehavior.ConfirmDelete) writer.AddAttribute("data-confirm", SettingsText.ConfirmDelete ?? "");
        }

        protected override void RenderContents(HtmlTextWriter writer) { new GridViewHtmlTable(this).Render(writer); }
    }
}
