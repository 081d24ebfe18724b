// Stand-in for the Infragistics controls: the editors (Infragistics.Win.UltraWinEditors) on TextBox, ComboBox, CheckBox, NumericUpDown and radio buttons.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinEditors
{
    public class UltraTextEditor : TextBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        Appearance appearance;
        public UltraTextEditor() { Multiline = false; }
        public Appearance Appearance { get { return appearance; } set { appearance = value; if (value != null) value.ApplyTo(this); } }
        public ScrollBars Scrollbars { get { return ScrollBars; } set { ScrollBars = value; if (value != ScrollBars.None) Multiline = true; } }
        public object Value { get { return Text; } set { Text = value == null ? "" : value.ToString(); } }
        public event EventHandler ValueChanged;
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); if (ValueChanged != null) ValueChanged(this, e); }
    }

    public class UltraCheckEditor : CheckBox
    {
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
    }

    /// <summary>A combo box whose items are value list items: the list shows DisplayText, Value is the DataValue.</summary>
    public class UltraComboEditor : ComboBox, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        readonly ValueList valueList = new ValueList();
        Appearance appearance;
        bool filling;
        public UltraComboEditor()
        {
            base.DropDownStyle = ComboBoxStyle.DropDown;
            valueList.ValueListItems.Changed += delegate { Fill(); };
        }
        public Appearance Appearance { get { return appearance; } set { appearance = value; if (value != null) value.ApplyTo(this); } }
        public new ValueListItemsCollection Items { get { return valueList.ValueListItems; } }
        public new DropDownStyle DropDownStyle
        {
            get { return base.DropDownStyle == ComboBoxStyle.DropDownList ? DropDownStyle.DropDownList : DropDownStyle.DropDown; }
            set { base.DropDownStyle = value == DropDownStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }
        public ValueListSortStyle SortStyle { get { return Sorted ? ValueListSortStyle.Ascending : ValueListSortStyle.None; } set { Sorted = value != ValueListSortStyle.None; } }
        /// <summary>
        /// ShowOverflowIndicator is only stored in this stub and never changes how the text is
        /// drawn.
        /// </summary>
        public bool ShowOverflowIndicator { get; set; }
        public new ValueListItem SelectedItem { get { return base.SelectedItem as ValueListItem; } set { base.SelectedItem = value; } }
        public object Value
        {
            get { ValueListItem i = SelectedItem; return i != null ? i.DataValue : (Text.Length > 0 ? Text : null); }
            set
            {
                ValueListItem i = valueList.FindByDataValue(value);
                if (i != null) SelectedItem = i;
                else { SelectedIndex = -1; if (base.DropDownStyle != ComboBoxStyle.DropDownList) Text = value == null ? "" : value.ToString(); }
            }
        }
        public event EventHandler AfterCloseUp;
        public event CancelEventHandler BeforeDropDown;
        public event EventHandler SelectionChanged;
        public event EventHandler ValueChanged;

        void Fill()
        {
            object sel = base.SelectedItem;
            filling = true;
            BeginUpdate();
            base.Items.Clear();
            foreach (ValueListItem i in valueList.ValueListItems) base.Items.Add(i);
            EndUpdate();
            filling = false;
            if (sel != null && base.Items.Contains(sel)) base.SelectedItem = sel;
            else if (sel != null) OnSelectedIndexChanged(EventArgs.Empty);
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (filling) return;
            if (SelectionChanged != null) SelectionChanged(this, e);
            if (ValueChanged != null) ValueChanged(this, e);
        }
        protected override void OnTextUpdate(EventArgs e) { base.OnTextUpdate(e); if (ValueChanged != null) ValueChanged(this, e); }
        protected override void OnDropDown(EventArgs e)
        {
            CancelEventArgs c = new CancelEventArgs();
            if (BeforeDropDown != null) BeforeDropDown(this, c);
            if (c.Cancel) { DroppedDown = false; return; }
            base.OnDropDown(e);
        }
        protected override void OnDropDownClosed(EventArgs e) { base.OnDropDownClosed(e); if (AfterCloseUp != null) AfterCloseUp(this, e); }
    }

    public class UltraNumericEditor : NumericUpDown
    {
        string maskInput;
        /// <summary>A mask of n digits allows values up to n nines.</summary>
        public string MaskInput { get { return maskInput; } set { maskInput = value; if (!string.IsNullOrEmpty(value)) Maximum = (decimal)Math.Pow(10, value.Length) - 1; } }
        public object MaxValue { get { return Maximum; } set { Maximum = Convert.ToDecimal(value); } }
        public object MinValue { get { return Minimum; } set { Minimum = Convert.ToDecimal(value); } }
        /// <summary>
        /// PromptChar and SpinButtonDisplayStyle are only stored here and change nothing on screen.
        /// </summary>
        public char PromptChar { get; set; }
        public ButtonDisplayStyle SpinButtonDisplayStyle { get; set; }
        /// <summary>
        /// The getter casts to int, so any fraction is dropped and the result is always a boxed
        /// int, whatever numeric type Infragistics would give. The setter clamps into
        /// Minimum..Maximum, so 150 with a maximum of 99 gives 99.
        /// </summary>
        public new object Value { get { return (int)base.Value; } set { base.Value = Math.Max(Minimum, Math.Min(Maximum, Convert.ToDecimal(value))); } }
    }

    /// <summary>A set of radio buttons, one for each value list item; Value is the DataValue of the checked one.</summary>
    public class UltraOptionSet : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        readonly ValueList valueList = new ValueList();
        int checkedIndex = -1;
        bool filling;
        Point itemOrigin;
        public UltraOptionSet() { valueList.ValueListItems.Changed += delegate { Fill(); }; }
        public ValueList ValueList { get { return valueList; } }
        public ValueListItemsCollection Items { get { return valueList.ValueListItems; } }
        public Appearance ItemAppearance { get; set; }
        public Point ItemOrigin { get { return itemOrigin; } set { itemOrigin = value; Fill(); } }
        public int ItemSpacingVertical { get; set; }
        /// <summary>
        /// TextIndentation, UseFlatMode and BorderStyle are only stored in this stub and do not
        /// change the drawn radio buttons.
        /// </summary>
        public int TextIndentation { get; set; }
        public DefaultableBoolean UseFlatMode { get; set; }
        public Color BackColorInternal { get { return BackColor; } set { BackColor = value; } }
        public new UIElementBorderStyle BorderStyle { get; set; }
        public event EventHandler ValueChanged;

        public int CheckedIndex
        {
            get { return checkedIndex; }
            set
            {
                if (value == checkedIndex) return;
                ValueListItem old = CheckedItem;
                checkedIndex = value;
                filling = true;
                for (int i = 0; i < Controls.Count; i++) ((RadioButton)Controls[i]).Checked = i == value;
                filling = false;
                if (CheckedItem != old && ValueChanged != null) ValueChanged(this, EventArgs.Empty);
            }
        }
        public ValueListItem CheckedItem
        {
            get { return checkedIndex >= 0 && checkedIndex < Items.Count ? Items[checkedIndex] : null; }
            set { CheckedIndex = Items.IndexOf(value); }
        }
        public object Value
        {
            get { ValueListItem i = CheckedItem; return i == null ? null : i.DataValue; }
            set { CheckedItem = valueList.FindByDataValue(value); }
        }

        void Fill()
        {
            filling = true;
            SuspendLayout();
            Controls.Clear();
            int y = itemOrigin.Y;
            for (int n = 0; n < Items.Count; n++)
            {
                RadioButton rb = new RadioButton { Text = Items[n].DisplayText, AutoSize = true, Location = new Point(itemOrigin.X, y), Checked = n == checkedIndex, Tag = n };
                if (ItemAppearance != null) ItemAppearance.ApplyTo(rb);
                rb.CheckedChanged += delegate(object s, EventArgs e) { RadioButton r = (RadioButton)s; if (!filling && r.Checked) CheckedIndex = (int)r.Tag; };
                Controls.Add(rb);
                y += rb.PreferredSize.Height + ItemSpacingVertical;
            }
            ResumeLayout();
            filling = false;
        }
    }
}
