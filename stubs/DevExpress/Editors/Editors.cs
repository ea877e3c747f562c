// Stand-in for the DevExpress ASPx v7.2 editors (DevExpress.Web.ASPxEditors): plain HTML inputs
// posted back under the control's UniqueID, values kept in view state, server events raised
// on change, and a client object per editor (dx.js) with validation.
using System;
using System.Collections;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    public partial class ASPxEditBase : ASPxDataWebControl
    {
        public ASPxEditBase() : base(HtmlTextWriterTag.Span) { }
        public string Caption { get; set; }
        protected static string H(string s) { return HttpUtility.HtmlEncode(s ?? ""); }
        protected static string A(string s) { return HttpUtility.HtmlAttributeEncode(s ?? ""); }
        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            base.AddAttributesToRender(writer);
            writer.AddStyleAttribute(HtmlTextWriterStyle.Display, ClientVisible ? "inline-block" : "none");
            writer.AddStyleAttribute(HtmlTextWriterStyle.Position, "relative"); // the error text sits to the right
        }
    }

    // Label, hyperlink, image: display only.
    public partial class ASPxStaticEdit : ASPxEditBase { }

    [ValidationProperty("Value")]
    public partial class ASPxEdit : ASPxEditBase, IPostBackDataHandler
    {
        protected EditPropertiesBase PropertiesBase;
        public ASPxEdit() { PropertiesBase = CreateProperties(); }
        protected virtual EditPropertiesBase CreateProperties() { return new EditPropertiesBase(); }

        public ValidationSettings ValidationSettings { get { return PropertiesBase.ValidationSettings; } }
        public string DisplayFormatString { get { return PropertiesBase.DisplayFormatString; } set { PropertiesBase.DisplayFormatString = value; } }
        public virtual object Value
        {
            get { return ViewState["Value"]; }
            set { ViewState["Value"] = value; }
        }
        public bool AutoPostBack { get; set; }
        public bool ReadOnly { get; set; }
        public bool IsValid { get; set; } = true;
        public string ErrorText { get; set; }
        public string ValidationGroup { get { return ValidationSettings.ValidationGroup; } set { ValidationSettings.ValidationGroup = value; } }
        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) { if (ValueChanged != null) ValueChanged(this, e); }

        protected override string ClientClassName { get { return "Edit"; } }
        protected override bool HasClientObject { get { return true; } }
        protected override string GetClientProperties()
        {
            return "n:" + Js(UniqueID) + "," + ValidationSettings.ToJs() + (AutoPostBack ? ",autoPostBack:1" : "");
        }
        protected string PostBackScript
        {
            get { return AutoPostBack && Page != null ? Page.ClientScript.GetPostBackEventReference(this, "") : ""; }
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            RenderEditor(writer);
            // In this stub the error text is always plain text placed to the right of the editor,
            // and ErrorDisplayMode, ErrorTextPosition, ErrorImage and ErrorFrameStyle from
            // ValidationSettings are never read; DevExpress shows the error image and places the
            // text as those settings say.
            writer.Write("<span id=\"" + ClientID + "_ET\" class=\"dxeErrorText\" style=\"color:red;background:#fff;position:absolute;z-index:1;left:100%;top:0;white-space:nowrap;padding-left:4px;display:" +
                (IsValid ? "none" : "inline") + "\">" + H(ErrorText) + "</span>");
        }
        protected virtual void RenderEditor(HtmlTextWriter writer) { }

        // Posted string -> state; returns true if the value changed.
        protected virtual bool LoadPostValue(string posted) { return false; }
        public virtual bool LoadPostData(string postDataKey, NameValueCollection postCollection)
        {
            string v = postCollection[postDataKey];
            return v != null && !ReadOnly && Enabled && LoadPostValue(v);
        }
        public virtual void RaisePostDataChangedEvent() { OnValueChanged(EventArgs.Empty); }

        /// <summary>
        /// This stub checks only the required-field and regular-expression rules and never reads
        /// EnableCustomValidation, so no server-side custom validation takes place, unlike
        /// DevExpress, whose editors raise a Validation event for custom checks.
        /// </summary>
        public bool Validate()
        {
            string text = Convert.ToString(Value);
            var vs = ValidationSettings;
            IsValid = true;
            if (vs.RequiredField.IsRequired && text.Length == 0) { IsValid = false; ErrorText = vs.RequiredField.ErrorText; }
            else if (text.Length > 0 && !string.IsNullOrEmpty(vs.RegularExpression.ValidationExpression) &&
                !System.Text.RegularExpressions.Regex.IsMatch(text, "^(?:" + vs.RegularExpression.ValidationExpression + ")$"))
            { IsValid = false; ErrorText = vs.RegularExpression.ErrorText; }
            return IsValid;
        }

        protected string Attr(string name, string value) { return string.IsNullOrEmpty(value) ? "" : " " + name + "=\"" + A(value) + "\""; }
        protected string CommonInputAttrs()
        {
            return " id=\"" + ClientID + "_I\" name=\"" + UniqueID + "\"" + (Enabled ? "" : " disabled=\"disabled\"") +
                (ReadOnly ? " readonly=\"readonly\"" : "") + Attr("tabindex", TabIndex != 0 ? TabIndex.ToString() : null) +
                Attr("onchange", PostBackScript);
        }
    }

    public partial class ASPxTextEdit : ASPxEdit
    {
        protected TextEditProperties TextProps { get { return (TextEditProperties)PropertiesBase; } }
        protected override EditPropertiesBase CreateProperties() { return new TextEditProperties(); }
        public virtual string Text
        {
            get { return Value == null ? "" : PropertiesBase.GetDisplayText(Value); }
            set { Value = value; }
        }
        public int MaxLength { get { return TextProps.MaxLength; } set { TextProps.MaxLength = value; } }
        public string NullText { get { return TextProps.NullText; } set { TextProps.NullText = value; } }
        public event EventHandler TextChanged;
        protected virtual void OnTextChanged(EventArgs e) { if (TextChanged != null) TextChanged(this, e); }
        public override void RaisePostDataChangedEvent() { OnTextChanged(EventArgs.Empty); base.RaisePostDataChangedEvent(); }
        protected override bool LoadPostValue(string posted)
        {
            if (posted == Text) return false;
            // An empty post is stored as an empty string, because this stub never reads
            // ConvertEmptyStringToNull; in DevExpress that setting, true by default, turns an
            // empty value into null.
            Value = posted;
            return true;
        }
        protected string InputAttrs()
        {
            return CommonInputAttrs() + (MaxLength > 0 ? " maxlength=\"" + MaxLength + "\"" : "") + Attr("placeholder", NullText);
        }
    }

    public partial class ASPxTextBoxBase : ASPxTextEdit
    {
        protected override EditPropertiesBase CreateProperties() { return new TextBoxProperties(); }
        // Properties and ClientSideEvents are declared once per editor class (markup finds them
        // by name), so this base keeps them under other names.
        protected TextBoxProperties TextBoxProps { get { return (TextBoxProperties)PropertiesBase; } }
        public bool Password { get { return TextBoxProps.Password; } set { TextBoxProps.Password = value; } }
        protected override ClientSideEvents GetClientSideEvents() { return TextBoxProps.ClientSideEvents; }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            writer.Write("<input type=\"" + (Password ? "password" : "text") + "\"" + InputAttrs() +
                " value=\"" + A(Password ? "" : Text) + "\" style=\"width:100%;box-sizing:border-box\" />");
        }
    }

    public partial class ASPxTextBox : ASPxTextBoxBase
    {
        public TextBoxProperties Properties { get { return TextBoxProps; } }
        public TextBoxClientSideEvents ClientSideEvents { get { return TextBoxProps.ClientSideEvents; } }
    }

    public partial class ASPxMemo : ASPxTextEdit
    {
        protected override EditPropertiesBase CreateProperties() { return new MemoProperties(); }
        public MemoProperties Properties { get { return (MemoProperties)PropertiesBase; } }
        public int Rows { get { return Properties.Rows; } set { Properties.Rows = value; } }
        public int Columns { get { return Properties.Columns; } set { Properties.Columns = value; } }
        public TextBoxClientSideEvents ClientSideEvents { get; } = new TextBoxClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            writer.Write("<textarea" + InputAttrs() + (Rows > 0 ? " rows=\"" + Rows + "\"" : "") + (Columns > 0 ? " cols=\"" + Columns + "\"" : "") +
                " style=\"width:100%;box-sizing:border-box" + (Height.IsEmpty ? "" : ";height:100%") + "\">" + H(Text) + "</textarea>");
        }
    }

    public partial class ASPxButtonEditBase : ASPxTextBoxBase
    {
        protected override EditPropertiesBase CreateProperties() { return new ButtonEditProperties(); }
        public EditButtonCollection Buttons { get { return ((ButtonEditProperties)PropertiesBase).Buttons; } }
    }

    public partial class ASPxButtonEdit : ASPxButtonEditBase
    {
        public ButtonEditProperties Properties { get { return (ButtonEditProperties)PropertiesBase; } }
        public ButtonEditClientSideEvents ClientSideEvents { get; } = new ButtonEditClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            writer.Write("<input type=\"text\"" + InputAttrs() + " value=\"" + A(Text) + "\" />");
            for (int i = 0; i < Buttons.Count; i++)
                if (Buttons[i].Visible)
                    writer.Write("<button type=\"button\" onclick=\"dxButtonClick('" + ClientID + "'," + i + ")\">" +
                        (Buttons[i].Image.IsEmpty ? H(Buttons[i].Text ?? "...") : "<img src=\"" + A(Url(Buttons[i].Image.Url)) + "\" alt=\"\" />") + "</button>");
        }
    }

    // List editors: items (static, added in code, or bound from a data source), selection.
    public partial class ASPxComboBox : ASPxButtonEditBase
    {
        protected override EditPropertiesBase CreateProperties() { return new ComboBoxProperties(); }
        protected override string ClientClassName { get { return "List"; } }
        public ComboBoxProperties Properties { get { return (ComboBoxProperties)PropertiesBase; } }
        public ListEditItemCollection Items { get { return Properties.Items; } }
        public string TextField { get { return Properties.TextField; } set { Properties.TextField = value; } }
        public string ValueField { get { return Properties.ValueField; } set { Properties.ValueField = value; } }
        [TypeConverter(typeof(ValueTypeConverter))]
        public Type ValueType { get { return Properties.ValueType; } set { Properties.ValueType = value; } }
        public DropDownStyle DropDownStyle { get { return Properties.DropDownStyle; } set { Properties.DropDownStyle = value; } }
        public ComboBoxClientSideEvents ClientSideEvents { get; } = new ComboBoxClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        public event EventHandler SelectedIndexChanged;

        public override object Value
        {
            get { return base.Value; }
            set { base.Value = ListHelper.Convert(value, ValueType); }
        }
        public override string Text
        {
            get { var it = SelectedItem; return it != null ? it.Text : Convert.ToString(Value); }
            set { var it = Items.FindByText(value); Value = it != null ? it.Value : value; }
        }
        public ListEditItem SelectedItem
        {
            get { return Value == null ? null : Items.FindByValue(Value); }
            set { Value = value == null ? null : value.Value; }
        }
        // An index set before the items are bound (or listed in markup) is applied when they are.
        int pendingIndex = -1;
        public int SelectedIndex
        {
            get { var it = SelectedItem; return it == null ? -1 : it.Index; }
            set { pendingIndex = value >= Items.Count ? value : -1; Value = value >= 0 && value < Items.Count ? Items[value].Value : null; }
        }
        protected override void OnInit(EventArgs e)
        {
            base.OnInit(e);
            if (pendingIndex >= 0 && pendingIndex < Items.Count) SelectedIndex = pendingIndex;
        }
        protected override bool LoadPostValue(string posted)
        {
            var it = Items.FindByValue(posted) ?? Items.FindByText(posted);
            object v = it != null ? it.Value : (posted.Length == 0 ? null : (object)posted);
            if (Convert.ToString(v) == Convert.ToString(Value)) return false;
            Value = v;
            return true;
        }
        public override void RaisePostDataChangedEvent()
        {
            base.RaisePostDataChangedEvent();
            if (SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
        }
        protected override void PerformDataBinding(IEnumerable data)
        {
            ListHelper.Fill(Items, data, TextField, ValueField, ValueType);
            if (pendingIndex >= 0 && pendingIndex < Items.Count) SelectedIndex = pendingIndex;
        }
        protected override object SaveViewState() { return new Pair(base.SaveViewState(), Items.Save()); }
        protected override void LoadViewState(object state)
        {
            var p = (Pair)state;
            base.LoadViewState(p.First);
            if (p.Second != null) Items.Load(p.Second);
        }
        protected override string GetClientProperties()
        {
            return base.GetClientProperties() + ListHelper.ItemsJs(Items) + (DropDownStyle == DropDownStyle.DropDown ? ",list:1" : "");
        }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            if (DropDownStyle == DropDownStyle.DropDownList)
            {
                writer.Write("<select" + CommonInputAttrs() + " style=\"width:100%\">");
                if (SelectedIndex < 0) writer.Write("<option value=\"\"></option>");
                foreach (ListEditItem it in Items)
                    writer.Write("<option value=\"" + A(it.ValueString) + "\"" + (it.Index == SelectedIndex ? " selected=\"selected\"" : "") + ">" + H(it.Text) + "</option>");
                writer.Write("</select>");
                return;
            }
            // With DropDownStyle.DropDown this stub falls back on the browser's own datalist
            // suggestions, unlike DevExpress, which draws its own drop-down list for the combo
            // box.
            writer.Write("<input type=\"text\" list=\"" + ClientID + "_L\"" + InputAttrs() + " value=\"" + A(Text) +
                "\" style=\"width:100%;box-sizing:border-box\" autocomplete=\"off\" /><datalist id=\"" + ClientID + "_L\">");
            foreach (ListEditItem it in Items) writer.Write("<option value=\"" + A(it.Text) + "\"></option>");
            writer.Write("</datalist>");
        }
    }

    public partial class ASPxDateEdit : ASPxButtonEditBase
    {
        protected override EditPropertiesBase CreateProperties() { return new DateEditProperties(); }
        public DateEditProperties Properties { get { return (DateEditProperties)PropertiesBase; } }
        public TextBoxClientSideEvents ClientSideEvents { get { return TextBoxProps.ClientSideEvents; } }
        public DateEditCalendarProperties CalendarProperties { get { return Properties.CalendarProperties; } }
        public string EditFormatString { get { return Properties.EditFormatString; } set { Properties.EditFormatString = value; } }
        public DateTime Date
        {
            get { return Value is DateTime ? (DateTime)Value : DateTime.MinValue; }
            set { Value = value; }
        }
        public override string Text
        {
            // In this stub the text is always yyyy-MM-dd, and DisplayFormatString and
            // EditFormatString are ignored, unlike DevExpress, which formats the shown date with
            // them.
            get { return Value is DateTime ? ((DateTime)Value).ToString("yyyy-MM-dd") : ""; }
            set { DateTime d; Value = DateTime.TryParse(value, out d) ? (object)d : null; }
        }
        public event EventHandler DateChanged;
        protected override bool LoadPostValue(string posted)
        {
            if (posted == Text) return false;
            Text = posted;
            return true;
        }
        public override void RaisePostDataChangedEvent()
        {
            base.RaisePostDataChangedEvent();
            if (DateChanged != null) DateChanged(this, EventArgs.Empty);
        }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            // This stub renders a native date input with no drop-down button or popup calendar, so
            // CalendarProperties and Buttons have no effect, unlike DevExpress, whose date editor
            // opens its own calendar set up by those properties.
            writer.Write("<input type=\"date\"" + CommonInputAttrs() + " value=\"" + A(Text) + "\" />");
        }
    }

    public partial class ASPxListEdit : ASPxEdit
    {
        public ListEditItemCollection Items { get; } = new ListEditItemCollection();
        public string TextField { get; set; }
        public string ValueField { get; set; }
        [TypeConverter(typeof(ValueTypeConverter))]
        public Type ValueType { get; set; } = typeof(string);
        public ListEditClientSideEvents ClientSideEvents { get; } = new ListEditClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        public event EventHandler SelectedIndexChanged;
        public override object Value
        {
            get { return base.Value; }
            set { base.Value = ListHelper.Convert(value, ValueType); }
        }
        public ListEditItem SelectedItem
        {
            get { return Value == null ? null : Items.FindByValue(Value); }
            set { Value = value == null ? null : value.Value; }
        }
        // An index set before the items are bound is applied when they are.
        int pendingIndex = -1;
        public int SelectedIndex
        {
            get { var it = SelectedItem; return it == null ? -1 : it.Index; }
            set { pendingIndex = value >= Items.Count ? value : -1; Value = value >= 0 && value < Items.Count ? Items[value].Value : null; }
        }
        // Posted value is the item index.
        protected override bool LoadPostValue(string posted)
        {
            int i;
            if (!int.TryParse(posted, out i) || i == SelectedIndex) return false;
            SelectedIndex = i;
            return true;
        }
        public override void RaisePostDataChangedEvent()
        {
            base.RaisePostDataChangedEvent();
            if (SelectedIndexChanged != null) SelectedIndexChanged(this, EventArgs.Empty);
        }
        protected override void PerformDataBinding(IEnumerable data)
        {
            ListHelper.Fill(Items, data, TextField, ValueField, ValueType);
            if (pendingIndex >= 0 && pendingIndex < Items.Count) SelectedIndex = pendingIndex;
        }
        protected override object SaveViewState() { return new Pair(base.SaveViewState(), Items.Save()); }
        protected override void LoadViewState(object state)
        {
            var p = (Pair)state;
            base.LoadViewState(p.First);
            if (p.Second != null) Items.Load(p.Second);
        }
        protected override string ClientClassName { get { return "List"; } }
        protected override string GetClientProperties() { return base.GetClientProperties() + ListHelper.ItemsJs(Items) + ",idx:1"; }
    }

    public partial class ASPxListBox : ASPxListEdit
    {
        public int Rows { get; set; }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            writer.Write("<select size=\"" + (Rows > 0 ? Rows : Math.Max(2, Items.Count)) + "\"" + CommonInputAttrs() +
                " style=\"width:100%" + (Height.IsEmpty ? "" : ";height:100%") + "\">");
            foreach (ListEditItem it in Items)
                writer.Write("<option value=\"" + it.Index + "\"" + (it.Index == SelectedIndex ? " selected=\"selected\"" : "") + ">" + H(it.Text) + "</option>");
            writer.Write("</select>");
        }
    }

    public partial class ASPxRadioButtonList : ASPxListEdit
    {
        public RepeatDirection RepeatDirection { get; set; } = RepeatDirection.Vertical;
        public int RepeatColumns { get; set; }
        protected override string GetClientProperties() { return base.GetClientProperties() + ",radios:1"; }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            // In this stub RepeatColumns is never read: items are one per line when the direction
            // is vertical and all in one row otherwise, unlike DevExpress, which lays them out in
            // RepeatColumns columns.
            foreach (ListEditItem it in Items)
            {
                string id = ClientID + "_RB" + it.Index;
                writer.Write("<label style=\"white-space:nowrap\"><input type=\"radio\" id=\"" + id + "\" name=\"" + UniqueID + "\" value=\"" + it.Index + "\"" +
                    (it.Index == SelectedIndex ? " checked=\"checked\"" : "") + (Enabled ? "" : " disabled=\"disabled\"") +
                    Attr("onclick", PostBackScript) + " />" + H(it.Text) + "</label>" + (RepeatDirection == RepeatDirection.Vertical ? "<br />" : " "));
            }
        }
    }

    // Check box: state posted in a hidden field (C/U) that the box keeps current.
    public partial class ASPxCheckBox : ASPxEdit
    {
        public string Text { get; set; }
        public bool Checked
        {
            get { return Value is bool && (bool)Value; }
            set { Value = value; }
        }
        public CheckBoxClientSideEvents ClientSideEvents { get; } = new CheckBoxClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        public event EventHandler CheckedChanged;
        protected override string ClientClassName { get { return "CheckBox"; } }
        protected override bool LoadPostValue(string posted)
        {
            bool c = posted == "C";
            if (c == Checked) return false;
            Checked = c;
            return true;
        }
        public override void RaisePostDataChangedEvent()
        {
            base.RaisePostDataChangedEvent();
            if (CheckedChanged != null) CheckedChanged(this, EventArgs.Empty);
        }
        protected virtual string InputType { get { return "checkbox"; } }
        protected virtual string GroupAttr { get { return ""; } }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            writer.Write("<input type=\"hidden\" id=\"" + ClientID + "_S\" name=\"" + UniqueID + "\" value=\"" + (Checked ? "C" : "U") + "\" />" +
                "<label><input type=\"" + InputType + "\" id=\"" + ClientID + "_I\"" + GroupAttr + (Checked ? " checked=\"checked\"" : "") +
                (Enabled ? "" : " disabled=\"disabled\"") + " onclick=\"dxCheckClick('" + ClientID + "');" + A(PostBackScript) + "\" />" + H(Text) + "</label>");
        }
    }

    public partial class ASPxRadioButton : ASPxCheckBox
    {
        public string GroupName { get; set; }
        protected override string InputType { get { return "radio"; } }
        protected override string GetClientProperties() { return base.GetClientProperties() + ",group:" + Js(GroupName ?? ""); }
        protected override string GroupAttr { get { return " name=\"" + A(string.IsNullOrEmpty(GroupName) ? UniqueID + "_G" : GroupName) + "\""; } }
    }

    // Month calendar: drawn by the client script; the chosen date is posted in a hidden field.
    public partial class ASPxCalendar : ASPxEdit
    {
        public CalendarHeaderFooterStyle HeaderStyle { get; } = new CalendarHeaderFooterStyle();
        public CalendarHeaderFooterStyle FooterStyle { get; } = new CalendarHeaderFooterStyle();
        public Paddings MonthGridPaddings { get; } = new Paddings();
        public bool ShowClearButton { get; set; } = true;
        public bool ShowTodayButton { get; set; } = true;
        public DayNameFormat DayNameFormat { get; set; }
        public string ClearButtonText { get; set; }
        public string TodayButtonText { get; set; }
        public CalendarClientSideEvents ClientSideEvents { get; } = new CalendarClientSideEvents();
        protected override ClientSideEvents GetClientSideEvents() { return ClientSideEvents; }
        public event EventHandler SelectionChanged;
        public DateTime SelectedDate
        {
            get { return Value is DateTime ? (DateTime)Value : DateTime.MinValue; }
            set { Value = value; }
        }
        public DateTime VisibleDate { get; set; }
        protected override string ClientClassName { get { return "Calendar"; } }
        string DateText { get { return Value is DateTime ? ((DateTime)Value).ToString("yyyy-MM-dd") : ""; } }
        protected override string GetClientProperties()
        {
            DateTime v = VisibleDate != DateTime.MinValue ? VisibleDate : Value is DateTime ? SelectedDate : DateTime.Today;
            return base.GetClientProperties() + ",visible:" + Js(v.ToString("yyyy-MM-dd")) + ",today:" + Js(ShowTodayButton ? TodayButtonText ?? "Today" : "") +
                ",clear:" + Js(ShowClearButton ? ClearButtonText ?? "Clear" : "");
        }
        protected override bool LoadPostValue(string posted)
        {
            if (posted == DateText) return false;
            DateTime d;
            Value = DateTime.TryParse(posted, CultureInfo.InvariantCulture, DateTimeStyles.None, out d) ? (object)d : null;
            return true;
        }
        public override void RaisePostDataChangedEvent()
        {
            base.RaisePostDataChangedEvent();
            if (SelectionChanged != null) SelectionChanged(this, EventArgs.Empty);
        }
        protected override void RenderEditor(HtmlTextWriter writer)
        {
            // In this stub the server renders only a hidden field and an empty container, and
            // HeaderStyle, FooterStyle, MonthGridPaddings and DayNameFormat are never applied,
            // unlike DevExpress, whose calendar renders its month grid with those settings.
            writer.Write("<input type=\"hidden\" id=\"" + ClientID + "_I\" name=\"" + UniqueID + "\" value=\"" + DateText + "\" /><div id=\"" + ClientID + "_G\"></div>");
        }
    }

    public partial class ASPxLabel : ASPxStaticEdit
    {
        public string Text
        {
            get { return (string)ViewState["Text"] ?? ""; }
            set { ViewState["Text"] = value; }
        }
        public string AssociatedControlID { get; set; }
        public bool Wrap { get; set; } = true;
        protected override string ClientClassName { get { return "Label"; } }
        /// <summary>
        /// In this stub AssociatedControlID and Wrap are never read and the text always sits in the
        /// span, unlike DevExpress, which renders a label element tied to the associated control
        /// and applies Wrap.
        /// </summary>
        protected override void RenderContents(HtmlTextWriter writer) { writer.Write(EncodeHtml ? H(Text) : Text); }
    }

    public partial class ASPxHyperLink : ASPxStaticEdit
    {
        public string Text
        {
            get { return (string)ViewState["Text"] ?? ""; }
            set { ViewState["Text"] = value; }
        }
        public string NavigateUrl
        {
            get { return (string)ViewState["NavigateUrl"] ?? ""; }
            set { ViewState["NavigateUrl"] = value; }
        }
        public string Target { get; set; }
        public string ImageUrl { get; set; }
        public Unit ImageWidth { get; set; }
        public Unit ImageHeight { get; set; }
        protected override string ClientClassName { get { return "HyperLink"; } }
        protected override void RenderContents(HtmlTextWriter writer)
        {
            // In this stub ImageWidth and ImageHeight are never applied to the image, unlike
            // DevExpress, which sizes the link image with them.
            writer.Write("<a id=\"" + ClientID + "_A\"" + (NavigateUrl.Length > 0 ? " href=\"" + A(Url(NavigateUrl)) + "\"" : "") +
                (string.IsNullOrEmpty(Target) ? "" : " target=\"" + A(Target) + "\"") + (string.IsNullOrEmpty(ToolTip) ? "" : " title=\"" + A(ToolTip) + "\"") + ">" +
                (string.IsNullOrEmpty(ImageUrl) ? (EncodeHtml ? H(Text) : Text) : "<img src=\"" + A(Url(ImageUrl)) + "\" alt=\"" + A(Text) + "\" border=\"0\" />") + "</a>");
        }
    }

    public partial class ASPxImage : ASPxStaticEdit
    {
        public ASPxImage() { }
        public string ImageUrl
        {
            get { return (string)ViewState["ImageUrl"] ?? ""; }
            set { ViewState["ImageUrl"] = value; }
        }
        public string AlternateText { get; set; }
        protected override HtmlTextWriterTag TagKey { get { return HtmlTextWriterTag.Img; } }
        protected override string ClientClassName { get { return "Image"; } }
        protected override void AddAttributesToRender(HtmlTextWriter writer)
        {
            writer.AddAttribute(HtmlTextWriterAttribute.Src, Url(ImageUrl));
            writer.AddAttribute(HtmlTextWriterAttribute.Alt, AlternateText ?? "");
            base.AddAttributesToRender(writer);
        }
    }

    static class ListHelper
    {
        public static string ItemsJs(ListEditItemCollection items)
        {
            var sb = new System.Text.StringBuilder(",items:[");
            foreach (ListEditItem it in items)
                sb.Append(sb.Length > 8 ? "," : "").Append('[').Append(ValidationSettings.Q(it.Text)).Append(',').Append(ValidationSettings.Q(it.ValueString)).Append(']');
            return sb.Append(']').ToString();
        }
        public static object Convert(object value, Type type)
        {
            if (value == null || value == DBNull.Value || type == null || type.IsInstanceOfType(value)) return value == DBNull.Value ? null : value;
            string s = System.Convert.ToString(value, CultureInfo.InvariantCulture);
            try { return System.Convert.ChangeType(s, type, CultureInfo.InvariantCulture); }
            catch (FormatException) { return value; }
        }
        public static void Fill(ListEditItemCollection items, IEnumerable data, string textField, string valueField, Type valueType)
        {
            if (data == null) return;
            items.Clear();
            foreach (object row in data)
            {
                object text = string.IsNullOrEmpty(textField) ? row : DataBinder.GetPropertyValue(row, textField);
                object value = string.IsNullOrEmpty(valueField) ? text : DataBinder.GetPropertyValue(row, valueField);
                items.Add(System.Convert.ToString(text), Convert(value, valueType));
            }
        }
    }
}
