// Stand-in for the Infragistics controls: the shared Infragistics.Win types (appearances, value lists, UI elements, enums).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public enum DefaultableBoolean { Default, True, False }
    public enum Alpha { Default, Opaque, Transparent }
    public enum AutoCompleteMode { Default, None, Append, Suggest, SuggestAppend }
    public enum ButtonDisplayStyle { Always, OnMouseEnter, OnFocus, Never }
    public enum DrawPhase { None = 0, BeforeDrawElement = 1, AfterDrawElement = 2, BeforeDrawFocus = 4 }
    public enum DropDownStyle { Default, DropDown, DropDownList }
    public enum GradientStyle { Default, None, Vertical, Horizontal }
    public enum HAlign { Default, Left, Center, Right }
    public enum ImageBackgroundStyle { Default, Centered, Stretched, Tiled }
    public enum TextTrimming { Default, None, EllipsisCharacter, EllipsisCharacterWithLineLimit, EllipsisPath }
    public enum ToolTipDisplayStyle { Default, Standard, Office2007 }
    public enum ToolTipImage { Default, None, Info, Warning, Error }
    public enum UIElementBorderStyle { Default, None, Dotted, Etched, Solid }
    public enum UIElementButtonStyle { Default, Office2003ToolbarButton }
    public enum ValueListSortStyle { None, Ascending, Descending }

    internal static class Util
    {
        public static bool? Bool(DefaultableBoolean b) { return b == DefaultableBoolean.Default ? (bool?)null : b == DefaultableBoolean.True; }
    }

    public class FontData
    {
        public DefaultableBoolean Bold { get; set; }
        public DefaultableBoolean Italic { get; set; }
        public DefaultableBoolean Underline { get; set; }
        public DefaultableBoolean Strikeout { get; set; }
        public string Name { get; set; }
        public float SizeInPoints { get; set; }
        public string BoldAsString { get { return Bold.ToString(); } set { Bold = Parse(value); } }
        public string ItalicAsString { get { return Italic.ToString(); } set { Italic = Parse(value); } }
        public string UnderlineAsString { get { return Underline.ToString(); } set { Underline = Parse(value); } }
        public string StrikeoutAsString { get { return Strikeout.ToString(); } set { Strikeout = Parse(value); } }
        static DefaultableBoolean Parse(string s) { return string.IsNullOrEmpty(s) ? DefaultableBoolean.Default : (DefaultableBoolean)Enum.Parse(typeof(DefaultableBoolean), s, true); }

        internal Font Apply(Font font)
        {
            if (font == null) return null;
            FontStyle st = font.Style;
            st = Set(st, FontStyle.Bold, Bold); st = Set(st, FontStyle.Italic, Italic);
            st = Set(st, FontStyle.Underline, Underline); st = Set(st, FontStyle.Strikeout, Strikeout);
            string name = string.IsNullOrEmpty(Name) ? font.FontFamily.Name : Name;
            float size = SizeInPoints > 0 ? SizeInPoints : font.SizeInPoints;
            return st == font.Style && name == font.FontFamily.Name && size == font.SizeInPoints ? font : new Font(name, size, st);
        }
        static FontStyle Set(FontStyle st, FontStyle flag, DefaultableBoolean b)
        {
            return b == DefaultableBoolean.True ? st | flag : b == DefaultableBoolean.False ? st & ~flag : st;
        }
    }

    /// <summary>The look of an element: colours, font and image, applied to the WinForms control or cell style that shows it.</summary>
    public class Appearance
    {
        readonly FontData fontData = new FontData();
        public Appearance() { }
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public GradientStyle BackGradientStyle { get; set; }
        public Color BorderColor { get; set; }
        public Color BorderColor2 { get; set; }
        public Color BorderColor3DBase { get; set; }
        public Cursor Cursor { get; set; }
        public FontData FontData { get { return fontData; } }
        public string ForceApplyResources { get; set; }
        public Color ForeColor { get; set; }
        object image;
        public object Image { get { return image; } set { image = value; if (ImageChanged != null) ImageChanged(this, EventArgs.Empty); } }
        internal event EventHandler ImageChanged;
        public Image ImageBackground { get; set; }
        public ImageBackgroundStyle ImageBackgroundStyle { get; set; }
        public HAlign ImageHAlign { get; set; }
        public HAlign TextHAlign { get; set; }
        public TextTrimming TextTrimming { get; set; }
        public Alpha ThemedElementAlpha { get; set; }

        /// <summary>
        /// Only the back and fore colours, the cursor, the background image, the font, a button or
        /// label image and the text alignment reach the control. BackColor2, BackGradientStyle and
        /// the border colours are stored but never drawn, unlike Infragistics, which paints
        /// gradients and borders from them.
        /// </summary>
        internal void ApplyTo(Control c)
        {
            if (c == null) return;
            if (!BackColor.IsEmpty) c.BackColor = BackColor;
            if (!ForeColor.IsEmpty) c.ForeColor = ForeColor;
            if (Cursor != null) c.Cursor = Cursor;
            // Only Stretched stretches the image; Tiled and every other style centre it, where
            // Infragistics tiles a Tiled background.
            if (ImageBackground != null) { c.BackgroundImage = ImageBackground; c.BackgroundImageLayout = ImageBackgroundStyle == ImageBackgroundStyle.Stretched ? ImageLayout.Stretch : ImageLayout.Center; }
            c.Font = fontData.Apply(c.Font);
            Image img = Image as Image;
            if (img != null && c is ButtonBase) ((ButtonBase)c).Image = img;
            if (img != null && c is Label) ((Label)c).Image = img;
            if (TextHAlign != HAlign.Default && c is TextBox) ((TextBox)c).TextAlign = TextHAlign == HAlign.Center ? HorizontalAlignment.Center : TextHAlign == HAlign.Right ? HorizontalAlignment.Right : HorizontalAlignment.Left;
            if (TextHAlign != HAlign.Default && c is Label) ((Label)c).TextAlign = TextHAlign == HAlign.Center ? ContentAlignment.MiddleCenter : TextHAlign == HAlign.Right ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft;
        }

        internal void ApplyTo(DataGridViewCellStyle s, Font baseFont)
        {
            if (!BackColor.IsEmpty) s.BackColor = BackColor;
            if (!ForeColor.IsEmpty) s.ForeColor = ForeColor;
            // The cell font changes only when bold, underline or italic is set. Strikeout, Name or
            // SizeInPoints set alone leave the cell font as it was, unlike the Infragistics grid,
            // which applies each font setting.
            if (fontData.Bold != DefaultableBoolean.Default || fontData.Underline != DefaultableBoolean.Default || fontData.Italic != DefaultableBoolean.Default)
                s.Font = fontData.Apply(s.Font ?? baseFont);
            if (TextHAlign != HAlign.Default)
                s.Alignment = TextHAlign == HAlign.Center ? DataGridViewContentAlignment.MiddleCenter : TextHAlign == HAlign.Right ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
        }
    }

    /// <summary>One entry of a value list: the value kept and the text shown.</summary>
    public class ValueListItem
    {
        readonly Appearance appearance = new Appearance();
        public ValueListItem() { }
        public ValueListItem(object dataValue, string displayText) { DataValue = dataValue; DisplayText = displayText; }
        public object DataValue { get; set; }
        string displayText;
        public string DisplayText { get { return displayText ?? (DataValue == null ? "" : DataValue.ToString()); } set { displayText = value; if (Changed != null) Changed(this, EventArgs.Empty); } }
        internal event EventHandler Changed;
        public object Tag { get; set; }
        public Appearance Appearance { get { return appearance; } }
        public string ForceApplyResources { get; set; }
        public override string ToString() { return DisplayText; }
    }

    public class ValueListItemsCollection : IEnumerable
    {
        readonly List<ValueListItem> items = new List<ValueListItem>();
        readonly ValueList owner;
        internal event EventHandler Changed;
        internal ValueListItemsCollection(ValueList owner) { this.owner = owner; }
        public ValueList ValueList { get { return owner; } }
        public int Count { get { return items.Count; } }
        public ValueListItem this[int index] { get { return items[index]; } }
        public ValueListItem Add(ValueListItem item) { items.Add(item); item.Changed += ItemChanged; OnChanged(); return item; }
        public ValueListItem Add(object dataValue) { return Add(new ValueListItem { DataValue = dataValue }); }
        public ValueListItem Add(object dataValue, string displayText) { return Add(new ValueListItem(dataValue, displayText)); }
        public void AddRange(ValueListItem[] range) { foreach (ValueListItem i in range) i.Changed += ItemChanged; items.AddRange(range); OnChanged(); }
        public void Insert(int index, ValueListItem item) { items.Insert(index, item); item.Changed += ItemChanged; OnChanged(); }
        public void Remove(ValueListItem item) { if (items.Remove(item)) OnChanged(); }
        public void Clear() { items.Clear(); OnChanged(); }
        public bool Contains(ValueListItem item) { return item != null && items.Contains(item); }
        public int IndexOf(ValueListItem item) { return items.IndexOf(item); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
        void ItemChanged(object sender, EventArgs e) { OnChanged(); }
        void OnChanged() { if (Changed != null) Changed(this, EventArgs.Empty); }
    }

    /// <summary>A list of value/text pairs, shown by combos, option sets and grid cells.</summary>
    public class ValueList
    {
        readonly ValueListItemsCollection items;
        public ValueList() { items = new ValueListItemsCollection(this); SelectedItemIndex = -1; }
        public ValueListItemsCollection ValueListItems { get { return items; } }
        public int ItemCount { get { return items.Count; } }
        public int SelectedItemIndex { get; set; }
        public bool IsDroppedDown { get; internal set; }
        public ValueListItem FindByDataValue(object dataValue)
        {
            foreach (ValueListItem i in items) if (Equals(i.DataValue, dataValue) || (i.DataValue != null && dataValue != null && (i.DataValue.ToString() == dataValue.ToString() || Number(i.DataValue) == Number(dataValue)))) return i;
            return null;
        }
        /// <summary>An enum value also matches its number (a cell of an integer column).</summary>
        static string Number(object v) { return v is Enum ? Convert.ToInt64(v).ToString() : v.ToString(); }
        /// <summary>The data value of the item that shows the text; index is set to that item's position (-1 when none).</summary>
        public object GetValue(string text, ref int index)
        {
            for (int i = 0; i < items.Count; i++) if (items[i].DisplayText == text) { index = i; return items[i].DataValue; }
            index = -1;
            return null;
        }
        public ValueList Clone()
        {
            ValueList c = new ValueList();
            foreach (ValueListItem i in items) c.items.Add(new ValueListItem(i.DataValue, i.DisplayText) { Tag = i.Tag });
            return c;
        }
        internal string TextOf(object value) { ValueListItem i = FindByDataValue(value); return i == null ? (value == null ? "" : value.ToString()) : i.DisplayText; }
    }

    public class UIElementsCollection : List<UIElement> { }

    /// <summary>A visible part of a control (cell, header, button), as far as the grid's hit test and filters use it.</summary>
    public class UIElement
    {
        readonly UIElementsCollection children = new UIElementsCollection();
        protected UIElement(UIElement parent) { Parent = parent; }
        public UIElement Parent { get; private set; }
        public UIElementsCollection ChildElements { get { return children; } }
        public Rectangle Rect { get; set; }
        /// <summary>
        /// The inner rectangle always lies one pixel inside Rect on every side, whatever border the
        /// element has, where Infragistics takes the element's actual borders into account.
        /// </summary>
        public virtual Rectangle RectInsideBorders { get { Rectangle r = Rect; r.Inflate(-1, -1); return r; } }
        internal object Context { get; set; }
        public UIElement GetAncestor(Type type)
        {
            for (UIElement e = this; e != null; e = e.Parent) if (type.IsInstanceOfType(e)) return e;
            return null;
        }
        public UIElement GetDescendant(Type type)
        {
            foreach (UIElement c in children) { if (type.IsInstanceOfType(c)) return c; UIElement d = c.GetDescendant(type); if (d != null) return d; }
            return null;
        }
        public object GetContext(Type type)
        {
            for (UIElement e = this; e != null; e = e.Parent) if (e.Context != null && type.IsInstanceOfType(e.Context)) return e.Context;
            return null;
        }
    }

    public class ButtonUIElement : UIElement
    {
        public ButtonUIElement(UIElement parent) : base(parent) { }
        public Appearance Appearance { get; set; }
        public event UIElementEventHandler ElementClick;
        internal void PerformClick() { if (ElementClick != null) ElementClick(this, new UIElementEventArgs(this)); }
    }

    public class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element) { Element = element; }
        public UIElement Element { get; private set; }
    }
    public delegate void UIElementEventHandler(object sender, UIElementEventArgs e);

    public struct UIElementDrawParams
    {
        internal Graphics Graphics;
        public UIElement Element { get; internal set; }
        public void DrawBorders(UIElementBorderStyle style, Border3DSide sides, Rectangle rect)
        {
            // Without a Graphics, or for style None, nothing is drawn. Otherwise each requested
            // side gets a gray line, dotted for Dotted and solid for every other style, Etched
            // included. Infragistics draws borders in the appearance's border colours instead.
            if (Graphics == null || style == UIElementBorderStyle.None) return;
            using (Pen p = new Pen(Color.Gray) { DashStyle = style == UIElementBorderStyle.Dotted ? System.Drawing.Drawing2D.DashStyle.Dot : System.Drawing.Drawing2D.DashStyle.Solid })
            {
                if ((sides & Border3DSide.Left) != 0) Graphics.DrawLine(p, rect.Left, rect.Top, rect.Left, rect.Bottom - 1);
                if ((sides & Border3DSide.Right) != 0) Graphics.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1);
                if ((sides & Border3DSide.Top) != 0) Graphics.DrawLine(p, rect.Left, rect.Top, rect.Right - 1, rect.Top);
                if ((sides & Border3DSide.Bottom) != 0) Graphics.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1);
            }
        }
    }

    public interface IUIElementDrawFilter
    {
        DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams);
        bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams);
    }

    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);
        bool BeforeCreateChildElements(UIElement parent);
    }
}
