// Stand-in for the DevExpress ASPx v7.2 grid's columns, settings, styles and template containers
// (DevExpress.Web.ASPxGridView), and DevExpress.Data.ColumnSortOrder. Settings and styles hold
// their values; columns know their field, caption, order, editor properties and how to show a value.
using System;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;
using DevExpress.Web.ASPxEditors;
using DevExpress.Web.ASPxPager;

namespace DevExpress.Data
{
    public enum ColumnSortOrder { None, Ascending, Descending }
}

namespace DevExpress.Web.ASPxEditors
{
    public partial class EditPropertiesBase { public bool ConvertEmptyStringToNull { get; set; } = true; }
    public partial class HyperLinkProperties : EditPropertiesBase
    {
        public string NavigateUrlFormatString { get; set; }
        public string Target { get; set; }
        public string TextField { get; set; }
    }
}

namespace DevExpress.Web.ASPxGridView
{
    public enum GridViewEditingMode { Inline, EditForm, EditFormAndDisplayRow, PopupEditForm }

    public partial class GridColumnEditFormSettings { public DefaultBoolean Visible { get; set; } = DefaultBoolean.Default; }
    public partial class GridViewHeaderStyle : AppearanceStyle { public Unit SortingImageSpacing { get; set; } }
    public partial class GridViewCellStyle : AppearanceStyle { }
    public partial class GridViewTitleStyle : AppearanceStyle { }
    public partial class GridViewStyles
    {
        public GridViewHeaderStyle Header { get; } = new GridViewHeaderStyle();
        public GridViewTitleStyle TitlePanel { get; } = new GridViewTitleStyle();
    }
    public partial class GridViewImages { public string ImageFolder { get; set; } }
    public partial class GridViewClientSideEvents : ClientSideEvents
    {
        public string SelectionChanged { get { return Get("SelectionChanged"); } set { Set("SelectionChanged", value); } }
    }

    public partial class ASPxGridViewSettings
    {
        public bool ShowGroupPanel { get; set; }
        public bool ShowFilterRow { get; set; }
        public bool ShowTitlePanel { get; set; }
        public bool ShowVerticalScrollBar { get; set; }
        public int VerticalScrollableHeight { get; set; } = 200;
        public bool ShowColumnHeaders { get; set; } = true;
        public GridLines GridLines { get; set; } = GridLines.Both;
    }
    public partial class ASPxGridViewPagerSettings : PagerSettingsEx { public int PageSize { get; set; } = 10; }
    public partial class ASPxGridViewLoadingPanelSettings { public string Text { get; set; } = "Loading&hellip;"; }
    public partial class ASPxGridViewTextSettings
    {
        public string GroupContinuedOnNextPage { get; set; } = "(Continued on the next page)";
        public string GroupPanel { get; set; } = "Drag a column header here to group by that column";
        public string Title { get; set; }
        public string ConfirmDelete { get; set; } = "Confirm Delete?";
        public string CommandCancel { get; set; } = "Cancel";
        public string CommandClearFilter { get; set; } = "Clear";
        public string CommandDelete { get; set; } = "Delete";
        public string CommandEdit { get; set; } = "Edit";
        public string CommandNew { get; set; } = "New";
        public string CommandSelect { get; set; } = "Select";
        public string CommandUpdate { get; set; } = "Update";
        public string EmptyDataRow { get; set; } = "No data to display";
    }
    public partial class ASPxGridViewBehaviorSettings
    {
        public bool AllowFocusedRow { get; set; }
        public bool ConfirmDelete { get; set; }
        public bool AllowDragDrop { get; set; } = true;
        public bool AllowSort { get; set; } = true;
    }
    public partial class ASPxGridViewEditingSettings { public GridViewEditingMode Mode { get; set; } = GridViewEditingMode.Inline; }
    public partial class GridViewTemplates
    {
        [TemplateContainer(typeof(GridViewDataRowTemplateContainer)), PersistenceMode(PersistenceMode.InnerProperty), Browsable(false)]
        public ITemplate DataRow { get; set; }
    }

    // A row's template container: Eval reads DataItem; KeyValue is the row's KeyFieldName value.
    [ToolboxItem(false)]
    public abstract partial class GridViewBaseRowTemplateContainer : Control, IDataItemContainer, INamingContainer
    {
        protected GridViewBaseRowTemplateContainer(ASPxGridView grid, object dataItem, int visibleIndex)
        {
            Grid = grid; DataItem = dataItem; VisibleIndex = visibleIndex;
        }
        public ASPxGridView Grid { get; private set; }
        public object DataItem { get; private set; }
        public int VisibleIndex { get; private set; }
        public object KeyValue { get { return Grid.GetKeyValue(DataItem); } }
        int IDataItemContainer.DataItemIndex { get { return VisibleIndex; } }
        int IDataItemContainer.DisplayIndex { get { return VisibleIndex; } }
    }
    public partial class GridViewDataRowTemplateContainer : GridViewBaseRowTemplateContainer
    {
        public GridViewDataRowTemplateContainer(ASPxGridView grid, object dataItem, int visibleIndex) : base(grid, dataItem, visibleIndex) { }
    }
    public partial class GridViewDataItemTemplateContainer : GridViewBaseRowTemplateContainer
    {
        public GridViewDataItemTemplateContainer(ASPxGridView grid, object dataItem, int visibleIndex, GridViewDataColumn column)
            : base(grid, dataItem, visibleIndex) { Column = column; }
        public GridViewDataColumn Column { get; private set; }
        public string Text { get { return Column.GetDisplayText(DataItem); } }
    }

    [ParseChildren(true)]
    public abstract partial class GridViewColumn
    {
        internal ASPxGridView Grid;
        string caption;
        public string Caption { get { return caption ?? ""; } set { caption = value; } }
        public string Name { get; set; }
        public bool Visible { get; set; } = true;
        public int VisibleIndex { get; set; } = -1;
        public Unit Width { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public GridViewHeaderStyle HeaderStyle { get; } = new GridViewHeaderStyle();
        public GridViewCellStyle CellStyle { get; } = new GridViewCellStyle();
        internal virtual string HeaderText { get { return Caption.Length > 0 ? Caption : Name ?? ""; } }
    }

    public abstract partial class GridViewDataColumn : GridViewColumn
    {
        public string FieldName { get; set; }
        public bool ReadOnly { get; set; }
        public int GroupIndex { get; set; } = -1;
        public int SortIndex { get; set; } = -1;
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        [TemplateContainer(typeof(GridViewDataItemTemplateContainer)), PersistenceMode(PersistenceMode.InnerProperty), Browsable(false)]
        public ITemplate DataItemTemplate { get; set; }
        public GridColumnEditFormSettings EditFormSettings { get; } = new GridColumnEditFormSettings();
        internal abstract EditPropertiesBase PropertiesEdit { get; }
        internal override string HeaderText { get { return Caption.Length > 0 ? Caption : FieldName ?? Name ?? ""; } }
        internal object GetValue(object dataItem) { return ASPxGridView.GetFieldValue(dataItem, FieldName); }

        public virtual string GetDisplayText(object dataItem) { return PropertiesEdit.GetDisplayText(GetValue(dataItem)); }
        // Cell HTML for a data row.
        internal virtual string GetDisplayHtml(object dataItem) { return HttpUtility.HtmlEncode(GetDisplayText(dataItem)); }
        // Editor HTML (edit row, edit form, new row) named name, showing value.
        internal virtual string GetEditorHtml(string name, object value)
        {
            // In this stub, edit cells are plain HTML inputs, textareas and selects posted under
            // the given name, where the DevExpress grid renders its own ASPx editor controls.
            return "<input type=\"text\" style=\"width:95%\" name=\"" + name + "\" value=\"" + HttpUtility.HtmlAttributeEncode(Convert.ToString(value, CultureInfo.CurrentCulture)) + "\" />";
        }
        // Posted editor text to a value for the data source.
        internal virtual object ParseEditorValue(string posted)
        {
            return string.IsNullOrEmpty(posted) && PropertiesEdit.ConvertEmptyStringToNull ? null : posted ?? "";
        }
    }

    public partial class GridViewDataTextColumn : GridViewDataColumn
    {
        public TextBoxProperties PropertiesTextEdit { get; } = new TextBoxProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesTextEdit; } }
    }

    public partial class GridViewDataMemoColumn : GridViewDataColumn
    {
        public MemoProperties PropertiesMemoEdit { get; } = new MemoProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesMemoEdit; } }
        internal override string GetEditorHtml(string name, object value)
        {
            return "<textarea rows=\"3\" style=\"width:95%\" name=\"" + name + "\">" + HttpUtility.HtmlEncode(Convert.ToString(value, CultureInfo.CurrentCulture)) + "</textarea>";
        }
    }

    public partial class GridViewDataDateColumn : GridViewDataColumn
    {
        public DateEditProperties PropertiesDateEdit { get; } = new DateEditProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesDateEdit; } }
        public override string GetDisplayText(object dataItem)
        {
            object v = GetValue(dataItem);
            return v is DateTime && string.IsNullOrEmpty(PropertiesDateEdit.DisplayFormatString) ? ((DateTime)v).ToString("d", CultureInfo.CurrentCulture) : base.GetDisplayText(dataItem);
        }
        internal override string GetEditorHtml(string name, object value)
        {
            // The date editor here is a plain text box holding the value in invariant "yyyy-MM-dd
            // HH:mm:ss" form, where DevExpress shows an ASPxDateEdit with a drop-down calendar.
            return base.GetEditorHtml(name, value is DateTime ? ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) : value);
        }
    }

    public partial class GridViewDataCheckColumn : GridViewDataColumn
    {
        public CheckBoxProperties PropertiesCheckEdit { get; } = new CheckBoxProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesCheckEdit; } }
        static bool IsTrue(object v) { return v is bool && (bool)v; }
        internal override string GetDisplayHtml(object dataItem)
        {
            return "<input type=\"checkbox\" disabled=\"disabled\"" + (IsTrue(GetValue(dataItem)) ? " checked=\"checked\"" : "") + " />";
        }
        internal override string GetEditorHtml(string name, object value)
        {
            return "<input type=\"checkbox\" value=\"true\" name=\"" + name + "\"" + (IsTrue(value) ? " checked=\"checked\"" : "") + " />";
        }
        internal override object ParseEditorValue(string posted) { return posted == "true"; }
    }

    public partial class GridViewDataComboBoxColumn : GridViewDataColumn
    {
        public ComboBoxProperties PropertiesComboBox { get; } = new ComboBoxProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesComboBox; } }
        public override string GetDisplayText(object dataItem)
        {
            Grid.LoadComboItems(this);
            return base.GetDisplayText(dataItem);
        }
        internal string GetOptionsHtml(object value, bool blank)
        {
            Grid.LoadComboItems(this);
            string v = value == null || value == DBNull.Value ? "" : Convert.ToString(value, CultureInfo.InvariantCulture);
            var sb = new System.Text.StringBuilder(blank ? "<option value=\"\"></option>" : "");
            foreach (ListEditItem item in PropertiesComboBox.Items)
                sb.Append("<option value=\"" + HttpUtility.HtmlAttributeEncode(item.ValueString) + "\"" + (item.ValueString == v ? " selected=\"selected\"" : "") + ">" + HttpUtility.HtmlEncode(item.Text) + "</option>");
            return sb.ToString();
        }
        internal override string GetEditorHtml(string name, object value)
        {
            // The combo editor here is a plain select with an empty first option, where DevExpress
            // shows an ASPxComboBox.
            return "<select name=\"" + name + "\">" + GetOptionsHtml(value, true) + "</select>";
        }
    }

    public partial class GridViewDataHyperLinkColumn : GridViewDataColumn
    {
        public HyperLinkProperties PropertiesHyperLinkEdit { get; } = new HyperLinkProperties();
        internal override EditPropertiesBase PropertiesEdit { get { return PropertiesHyperLinkEdit; } }
        // Link to NavigateUrlFormatString with the value; its text is the TextField value (or the value).
        internal override string GetDisplayHtml(object dataItem)
        {
            var p = PropertiesHyperLinkEdit;
            object v = GetValue(dataItem);
            if (v == null || v == DBNull.Value) return "";
            string text = string.IsNullOrEmpty(p.TextField) ? GetDisplayText(dataItem) : Convert.ToString(ASPxGridView.GetFieldValue(dataItem, p.TextField), CultureInfo.CurrentCulture);
            string url = string.Format(CultureInfo.InvariantCulture, string.IsNullOrEmpty(p.NavigateUrlFormatString) ? "{0}" : p.NavigateUrlFormatString, v);
            return "<a href=\"" + HttpUtility.HtmlAttributeEncode(Grid.ResolveClientUrl(url)) + "\"" +
                (string.IsNullOrEmpty(p.Target) ? "" : " target=\"" + HttpUtility.HtmlAttributeEncode(p.Target) + "\"") + ">" + HttpUtility.HtmlEncode(text) + "</a>";
        }
    }

    public partial class GridViewCommandColumnButton
    {
        internal readonly Func<ASPxGridViewTextSettings, string> DefaultText;
        internal GridViewCommandColumnButton(bool visible, Func<ASPxGridViewTextSettings, string> defaultText) { Visible = visible; DefaultText = defaultText; }
        public string Text { get; set; }
        public bool Visible { get; set; }
        public ImageProperties Image { get; } = new ImageProperties();
    }

    public partial class GridViewCommandColumn : GridViewColumn
    {
        public bool ShowSelectCheckbox { get; set; }
        public GridViewCommandColumnButton EditButton { get; } = new GridViewCommandColumnButton(false, t => t.CommandEdit);
        public GridViewCommandColumnButton NewButton { get; } = new GridViewCommandColumnButton(false, t => t.CommandNew);
        public GridViewCommandColumnButton DeleteButton { get; } = new GridViewCommandColumnButton(false, t => t.CommandDelete);
        public GridViewCommandColumnButton UpdateButton { get; } = new GridViewCommandColumnButton(true, t => t.CommandUpdate);
        public GridViewCommandColumnButton CancelButton { get; } = new GridViewCommandColumnButton(true, t => t.CommandCancel);
        public GridViewCommandColumnButton ClearFilterButton { get; } = new GridViewCommandColumnButton(false, t => t.CommandClearFilter);
    }

    // Columns in markup order; Columns("x") finds a column by Name, FieldName or Caption.
    public partial class GridViewColumnCollection : Collection<GridViewColumn>
    {
        readonly ASPxGridView grid;
        internal GridViewColumnCollection(ASPxGridView grid) { this.grid = grid; }
        protected override void InsertItem(int index, GridViewColumn item) { item.Grid = grid; base.InsertItem(index, item); }
        protected override void SetItem(int index, GridViewColumn item) { item.Grid = grid; base.SetItem(index, item); }
        public GridViewColumn this[string name]
        {
            get
            {
                foreach (GridViewColumn c in this) if (c.Name == name) return c;
                foreach (GridViewColumn c in this) { var d = c as GridViewDataColumn; if (d != null && d.FieldName == name) return c; }
                foreach (GridViewColumn c in this) if (c.Caption == name) return c;
                return null;
            }
        }
    }
}
