// Stand-in for the DevExpress ASPx v7.2 editors' settings (DevExpress.Web.ASPxEditors):
// validation settings, editor styles, client-side events, items and the editor property sets
// that grid columns and editors share.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;
using DevExpress.Web.ASPxClasses;

namespace DevExpress.Web.ASPxEditors
{
    public enum DropDownStyle { DropDown, DropDownList }
    public enum ErrorDisplayMode { ImageWithText, ImageWithTooltip, Text, None }
    public enum ErrorTextPosition { Right, Left, Top, Bottom }
    public enum ValidationGroupMode { Default }

    public partial class EditStyleBase : AppearanceStyleBase { }
    public partial class EditorStyle : AppearanceStyle { }
    public partial class ErrorFrameStyle : AppearanceStyleBase
    {
        public Paddings ErrorTextPaddings { get; } = new Paddings();
    }
    public partial class CalendarHeaderFooterStyle : AppearanceStyleBase { }

    public partial class ValidationPattern
    {
        public string ErrorText { get; set; }
    }
    public partial class RequiredFieldValidationPattern : ValidationPattern
    {
        public bool IsRequired { get; set; }
    }
    public partial class RegularExpressionValidationPattern : ValidationPattern
    {
        public string ValidationExpression { get; set; }
    }

    public partial class ValidationSettings
    {
        public RequiredFieldValidationPattern RequiredField { get; } = new RequiredFieldValidationPattern();
        public RegularExpressionValidationPattern RegularExpression { get; } = new RegularExpressionValidationPattern();
        public ErrorFrameStyle ErrorFrameStyle { get; } = new ErrorFrameStyle();
        public ImageProperties ErrorImage { get; } = new ImageProperties();
        public ErrorDisplayMode ErrorDisplayMode { get; set; }
        public ErrorTextPosition ErrorTextPosition { get; set; }
        public string ErrorText { get; set; } = "Invalid value";
        public bool SetFocusOnError { get; set; }
        public bool ValidateOnLeave { get; set; } = true;
        public bool EnableCustomValidation { get; set; }
        public bool CausesValidation { get; set; }
        public string ValidationGroup { get; set; }

        // Client object members for dx.js.
        internal string ToJs()
        {
            return "req:" + (RequiredField.IsRequired ? "1" : "0") + ",reqText:" + Q(RequiredField.ErrorText) +
                ",re:" + Q(RegularExpression.ValidationExpression) + ",reText:" + Q(RegularExpression.ErrorText) +
                ",errText:" + Q(ErrorText) + ",focusOnError:" + (SetFocusOnError ? "1" : "0") +
                ",onLeave:" + (ValidateOnLeave ? "1" : "0");
        }
        internal static string Q(string s)
        {
            return "'" + (s ?? "").Replace("\\", "\\\\").Replace("'", "\\'").Replace("\r", "\\r").Replace("\n", "\\n").Replace("</", "<\\/") + "'";
        }
    }

    public partial class EditClientSideEvents : ClientSideEvents
    {
        public string Validation { get { return Get("Validation"); } set { Set("Validation", value); } }
        public string ValueChanged { get { return Get("ValueChanged"); } set { Set("ValueChanged", value); } }
        public string GotFocus { get { return Get("GotFocus"); } set { Set("GotFocus", value); } }
        public string LostFocus { get { return Get("LostFocus"); } set { Set("LostFocus", value); } }
    }
    public partial class TextBoxClientSideEvents : EditClientSideEvents
    {
        public string TextChanged { get { return Get("TextChanged"); } set { Set("TextChanged", value); } }
        public string KeyPress { get { return Get("KeyPress"); } set { Set("KeyPress", value); } }
        public string KeyUp { get { return Get("KeyUp"); } set { Set("KeyUp", value); } }
    }
    public partial class ButtonEditClientSideEvents : TextBoxClientSideEvents
    {
        public string ButtonClick { get { return Get("ButtonClick"); } set { Set("ButtonClick", value); } }
    }
    public partial class ListEditClientSideEvents : EditClientSideEvents
    {
        public string SelectedIndexChanged { get { return Get("SelectedIndexChanged"); } set { Set("SelectedIndexChanged", value); } }
    }
    public partial class ComboBoxClientSideEvents : ListEditClientSideEvents
    {
        public string TextChanged { get { return Get("TextChanged"); } set { Set("TextChanged", value); } }
    }
    public partial class CheckBoxClientSideEvents : EditClientSideEvents
    {
        public string CheckedChanged { get { return Get("CheckedChanged"); } set { Set("CheckedChanged", value); } }
    }
    public partial class CalendarClientSideEvents : EditClientSideEvents
    {
        public string SelectionChanged { get { return Get("SelectionChanged"); } set { Set("SelectionChanged", value); } }
    }

    public partial class ListEditItem
    {
        public ListEditItem() { }
        public ListEditItem(string text) { Text = text; Value = text; }
        public ListEditItem(string text, object value) { Text = text; Value = value; }
        public string Text { get; set; }
        public object Value { get; set; }
        public string ImageUrl { get; set; }
        public int Index { get { return Collection == null ? -1 : Collection.IndexOf(this); } }
        /// <summary>
        /// In this stub Selected is a plain flag: setting it selects nothing, and the list editors
        /// never update it, unlike DevExpress, where it follows the editor's selection.
        /// </summary>
        public bool Selected { get; set; }
        internal ListEditItemCollection Collection;
        public string ValueString
        {
            get { return Value == null ? "" : Convert.ToString(Value, CultureInfo.InvariantCulture); }
            set { Value = value; }
        }
        public override string ToString() { return Text; }
    }

    public partial class ListEditItemCollection : System.Collections.ObjectModel.Collection<ListEditItem>
    {
        protected override void InsertItem(int index, ListEditItem item) { item.Collection = this; base.InsertItem(index, item); }
        public ListEditItem Add(string text) { var i = new ListEditItem(text); Add(i); return i; }
        public ListEditItem Add(string text, object value) { var i = new ListEditItem(text, value); Add(i); return i; }
        public ListEditItem FindByText(string text) { foreach (var i in this) if (i.Text == text) return i; return null; }
        public ListEditItem FindByValue(object value)
        {
            string v = value == null ? "" : Convert.ToString(value, CultureInfo.InvariantCulture);
            foreach (var i in this) if (i.ValueString == v) return i;
            return null;
        }
        internal object Save()
        {
            var a = new object[Count];
            for (int i = 0; i < a.Length; i++) a[i] = new Pair(this[i].Text, this[i].Value);
            return a;
        }
        internal void Load(object state)
        {
            Clear();
            foreach (Pair p in (object[])state) Add(new ListEditItem((string)p.First, p.Second));
        }
    }

    public partial class EditButton
    {
        public string Text { get; set; }
        public ImageProperties Image { get; } = new ImageProperties();
        public bool Visible { get; set; } = true;
    }
    public partial class EditButtonCollection : System.Collections.ObjectModel.Collection<EditButton> { }

    // Editor property sets (editors keep one; grid columns carry one for their cells and edit form).
    public partial class EditPropertiesBase
    {
        public string DisplayFormatString { get; set; }
        /// <summary>
        /// In this stub Style is kept on the property set, but no editor applies it when rendering,
        /// unlike DevExpress, where it styles the editor.
        /// </summary>
        public EditStyleBase Style { get; } = new EditStyleBase();
        public ValidationSettings ValidationSettings { get; } = new ValidationSettings();
        public string NullDisplayText { get; set; }
        public bool EncodeHtml { get; set; } = true;
        // Text shown for a value (DisplayFormatString applied).
        public virtual string GetDisplayText(object value)
        {
            if (value == null || value == DBNull.Value) return NullDisplayText ?? "";
            return string.IsNullOrEmpty(DisplayFormatString) ? Convert.ToString(value) : string.Format(DisplayFormatString, value);
        }
    }
    public partial class TextEditProperties : EditPropertiesBase
    {
        public int MaxLength { get; set; }
        public string NullText { get; set; }
        public bool ConvertEmptyStringToNull { get; set; } = true;
    }
    public partial class TextBoxProperties : TextEditProperties
    {
        public bool Password { get; set; }
        public TextBoxClientSideEvents ClientSideEvents { get; } = new TextBoxClientSideEvents();
    }
    public partial class MemoProperties : TextEditProperties
    {
        public int Rows { get; set; }
        public int Columns { get; set; }
    }
    public partial class ButtonEditProperties : TextBoxProperties
    {
        public EditButtonCollection Buttons { get; } = new EditButtonCollection();
    }
    public partial class ComboBoxProperties : ButtonEditProperties
    {
        public ListEditItemCollection Items { get; } = new ListEditItemCollection();
        public string DataSourceID { get; set; }
        public string TextField { get; set; }
        public string ValueField { get; set; }
        [System.ComponentModel.TypeConverter(typeof(ValueTypeConverter))]
        public Type ValueType { get; set; } = typeof(string);
        public DropDownStyle DropDownStyle { get; set; } = DropDownStyle.DropDownList;
        public override string GetDisplayText(object value)
        {
            var item = Items.FindByValue(value);
            return item != null ? item.Text : base.GetDisplayText(value);
        }
    }
    // Markup's ValueType="System.Int32": type name -> Type (as code: Type.GetType("...")).
    public class ValueTypeConverter : System.ComponentModel.TypeConverter
    {
        public override bool CanConvertFrom(System.ComponentModel.ITypeDescriptorContext c, Type t) { return t == typeof(string) || base.CanConvertFrom(c, t); }
        public override object ConvertFrom(System.ComponentModel.ITypeDescriptorContext c, CultureInfo culture, object value)
        {
            var s = value as string;
            return s == null ? base.ConvertFrom(c, culture, value) : Type.GetType(s.Contains(".") ? s : "System." + s, true, true);
        }
        public override bool CanConvertTo(System.ComponentModel.ITypeDescriptorContext c, Type t) { return t == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) || base.CanConvertTo(c, t); }
        public override object ConvertTo(System.ComponentModel.ITypeDescriptorContext c, CultureInfo culture, object value, Type t)
        {
            if (t == typeof(System.ComponentModel.Design.Serialization.InstanceDescriptor) && value is Type)
                return new System.ComponentModel.Design.Serialization.InstanceDescriptor(typeof(Type).GetMethod("GetType", new[] { typeof(string) }), new object[] { ((Type)value).FullName });
            if (t == typeof(string) && value is Type) return ((Type)value).FullName;
            return base.ConvertTo(c, culture, value, t);
        }
    }

    public partial class DateEditCalendarProperties
    {
        public string ClearButtonText { get; set; }
        public string TodayButtonText { get; set; }
        public bool ShowClearButton { get; set; } = true;
        public bool ShowTodayButton { get; set; } = true;
        public CalendarHeaderFooterStyle HeaderStyle { get; } = new CalendarHeaderFooterStyle();
        public CalendarHeaderFooterStyle FooterStyle { get; } = new CalendarHeaderFooterStyle();
        public Paddings MonthGridPaddings { get; } = new Paddings();
    }
    public partial class DateEditProperties : ButtonEditProperties
    {
        public DateEditCalendarProperties CalendarProperties { get; } = new DateEditCalendarProperties();
        public string EditFormatString { get; set; }
    }
    public partial class CheckBoxProperties : EditPropertiesBase { }
}
