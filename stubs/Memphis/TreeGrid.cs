// Stand-in for the recognition engine's tree grid ActiveX control (Galtarix.Memphis.TreeGrid): a WinForms grid of
// rows and columns with cell texts, colours and pictures, sorting and in-place editing, raising the control's events.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Galtarix.Memphis.TreeGrid
{
    public enum SortTypeConstants { invStringAsc = 1, invStringDesc = 2, mpsSortCaseInsensitive = 4, mpsSortNumeric = 8 }
    public enum ButtonConstants { mpsLeftButton = 1, invMpsLeftButton = 1 }
    public enum HeaderAppearanceConstants { mpsHeaderAppFlat = 0, mpsHeader3D = 1 }
    public enum RowHeaderAppearanceConstants { None = 0, mpsRowHeaderAppVisible = 1, AlwaysHide = 2 }
    public enum DropHighlightStyleConstants { mpsDropHighlightItem = 1 }
    public enum OLEDropModeConstants { mpsOLEDropManual = 1 }
    public enum ConstDragOverEffectsConstants { mpsConstDropEffectNone = 0, mpsConstDropEffectCopy = 1 }

    public class _IMpsTreeGridEvents_ItemClickEvent : EventArgs
    {
        public short button; public short colNum; public int index;
        public _IMpsTreeGridEvents_ItemClickEvent(short button, short colNum, int index) { this.button = button; this.colNum = colNum; this.index = index; }
    }
    public class _IMpsTreeGridEvents_ItemClickAgainEvent : EventArgs
    {
        public short colNum; public int index;
        public _IMpsTreeGridEvents_ItemClickAgainEvent(short colNum, int index) { this.colNum = colNum; this.index = index; }
    }
    public class _IMpsTreeGridEvents_ItemDblClickEvent : EventArgs
    {
        public short colNum; public int index;
        public _IMpsTreeGridEvents_ItemDblClickEvent(short colNum, int index) { this.colNum = colNum; this.index = index; }
    }
    public class _IMpsTreeGridEvents_CaretChangeEvent : EventArgs
    {
        public int index;
        public _IMpsTreeGridEvents_CaretChangeEvent(int index) { this.index = index; }
    }
    public class _IMpsTreeGridEvents_AfterEditEvent : EventArgs
    {
        public int index; public short colNum; public string newString;
        public _IMpsTreeGridEvents_AfterEditEvent(int index, short colNum, string newString) { this.index = index; this.colNum = colNum; this.newString = newString; }
    }
    public class _IMpsTreeGridEvents_PostEditEvent : EventArgs { }
    public class _IMpsTreeGridEvents_KeyDownEvent : EventArgs
    {
        public short keyCode;
        public _IMpsTreeGridEvents_KeyDownEvent(short keyCode) { this.keyCode = keyCode; }
    }
    public class _IMpsTreeGridEvents_KeyUpEvent : EventArgs { }
    public class _IMpsTreeGridEvents_KeyPressEvent : EventArgs
    {
        public short keyAscii;
        public _IMpsTreeGridEvents_KeyPressEvent(short keyAscii) { this.keyAscii = keyAscii; }
    }
    public class _IMpsTreeGridEvents_SortCompareEvent : EventArgs
    {
        public string stringVal1; public string stringVal2; public int retVal;
        public _IMpsTreeGridEvents_SortCompareEvent(string stringVal1, string stringVal2) { this.stringVal1 = stringVal1; this.stringVal2 = stringVal2; }
    }
    public class _IMpsTreeGridEvents_OLEDragOverEvent : EventArgs
    {
        public MpsDataObject pData; public ConstDragOverEffectsConstants effect;
        public _IMpsTreeGridEvents_OLEDragOverEvent(MpsDataObject pData) { this.pData = pData; }
    }
    public class _IMpsTreeGridEvents_OLEDragDropEvent : _IMpsTreeGridEvents_OLEDragOverEvent
    {
        public _IMpsTreeGridEvents_OLEDragDropEvent(MpsDataObject pData) : base(pData) { }
    }

    /// <summary>Dragged data, asked for by clipboard format number (1 = text).</summary>
    public class MpsDataObject
    {
        private readonly IDataObject m_Data;
        internal MpsDataObject(IDataObject Data) { m_Data = Data; }
        private static string Format(short Fmt) => Fmt == 1 ? DataFormats.Text : DataFormats.GetFormat(Fmt).Name;
        public bool GetFormat(short Fmt) => m_Data.GetDataPresent(Format(Fmt));
        public object GetData(short Fmt) => m_Data.GetData(Format(Fmt));
    }

    /// <summary>A property read and written by one index, e.g. ItemData(row).</summary>
    public sealed class MpsIndexed<T>
    {
        private readonly Func<int, T> m_Get; private readonly Action<int, T> m_Set;
        internal MpsIndexed(Func<int, T> Get, Action<int, T> Set) { m_Get = Get; m_Set = Set; }
        public T this[int Index] { get => m_Get(Index); set => m_Set(Index, value); }
    }
    /// <summary>A cell property read and written by row and column, e.g. CellText(row, col).</summary>
    public sealed class MpsCellIndexed<T>
    {
        private readonly Func<DataGridViewCell, T> m_Get; private readonly Action<DataGridViewCell, T> m_Set;
        private readonly DataGridView m_Grid;
        internal MpsCellIndexed(DataGridView Grid, Func<DataGridViewCell, T> Get, Action<DataGridViewCell, T> Set) { m_Grid = Grid; m_Get = Get; m_Set = Set; }
        public T this[int Row, int Col] { get => m_Get(m_Grid.Rows[Row].Cells[Col]); set => m_Set(m_Grid.Rows[Row].Cells[Col], value); }
    }

    public interface MpsTreeGrid
    {
        short Columns { get; set; }
        MpsIndexed<int> ColumnWidth { get; }
        int HorizontalExtent { get; set; }
    }

    public class AxMpsTreeGrid : UserControl, ISupportInitialize, MpsTreeGrid
    {
        /// <summary>Leaves Enter outside an edit to the key events, as the original grid did, instead of moving a row down.</summary>
        private sealed class Grid : DataGridView
        {
            protected override bool ProcessDialogKey(Keys keyData) => (keyData & Keys.KeyCode) == Keys.Enter && !IsCurrentCellInEditMode ? false : base.ProcessDialogKey(keyData);
            protected override bool ProcessDataGridViewKey(KeyEventArgs e) => e.KeyCode == Keys.Enter && !IsCurrentCellInEditMode ? false : base.ProcessDataGridViewKey(e);
        }
        private readonly DataGridView g = new Grid
        {
            Dock = DockStyle.Fill, AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
            MultiSelect = false, EditMode = DataGridViewEditMode.EditProgrammatically, SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            RowHeadersWidth = 24, BackgroundColor = SystemColors.Window,
        };
        private bool m_CurrentChanged, m_Editing, m_Clearing;
        private int m_EditStart, m_EditEnd = -1;

        public event EventHandler<_IMpsTreeGridEvents_ItemClickEvent> ItemClick;
        public event EventHandler<_IMpsTreeGridEvents_ItemClickAgainEvent> ItemClickAgain;
        public event EventHandler<_IMpsTreeGridEvents_ItemDblClickEvent> ItemDblClick;
        public event EventHandler<_IMpsTreeGridEvents_CaretChangeEvent> CaretChange;
        public event EventHandler<_IMpsTreeGridEvents_AfterEditEvent> AfterEdit;
        public event EventHandler<_IMpsTreeGridEvents_PostEditEvent> PostEdit;
        public event EventHandler<_IMpsTreeGridEvents_KeyDownEvent> KeyDownEvent;
        public event EventHandler<_IMpsTreeGridEvents_KeyUpEvent> KeyUpEvent;
        public event EventHandler<_IMpsTreeGridEvents_KeyPressEvent> KeyPressEvent;
        public event EventHandler<_IMpsTreeGridEvents_SortCompareEvent> SortCompare;
        public event EventHandler<_IMpsTreeGridEvents_OLEDragOverEvent> OLEDragOver;
        public event EventHandler<_IMpsTreeGridEvents_OLEDragDropEvent> OLEDragDrop;
        public event EventHandler ColumnSize;
        public event EventHandler SelectionChanged;

        public AxMpsTreeGrid()
        {
            Controls.Add(g);
            ItemData = new MpsIndexed<int>(r => Data(r).Item1, (r, v) => g.Rows[r].Tag = Tuple.Create(v, Data(r).Item2));
            ItemDataString = new MpsIndexed<string>(r => Data(r).Item2, (r, v) => g.Rows[r].Tag = Tuple.Create(Data(r).Item1, v));
            ColumnText = new MpsIndexed<string>(c => g.Columns[c].HeaderText, (c, v) => g.Columns[c].HeaderText = v);
            ColumnWidth = new MpsIndexed<int>(c => g.Columns[c].Visible ? g.Columns[c].Width : 0,
                (c, v) => { g.Columns[c].Visible = v > 0; if (v > 0) g.Columns[c].Width = Math.Max(v, g.Columns[c].MinimumWidth); });
            Selected = new MpsIndexed<bool>(r => g.Rows[r].Selected || g.Rows[r].Cells.Cast<DataGridViewCell>().Any(c => c.Selected),
                (r, v) => { if (v) ListIndex = r; else { g.Rows[r].Selected = false; foreach (DataGridViewCell c in g.Rows[r].Cells) c.Selected = false; } });
            CellText = new MpsCellIndexed<string>(g, c => Convert.ToString(c.Value), (c, v) => c.Value = v);
            CellBackColor = new MpsCellIndexed<int>(g, c => ColorTranslator.ToOle(c.Style.BackColor), (c, v) => c.Style.BackColor = ColorTranslator.FromOle(v));
            CellForeColor = new MpsCellIndexed<int>(g, c => ColorTranslator.ToOle(c.Style.ForeColor), (c, v) => c.Style.ForeColor = ColorTranslator.FromOle(v));
            CellPicture = new MpsCellIndexed<Image>(g, c => c.Tag as Image, (c, v) => { c.Tag = v; g.InvalidateCell(c); });

            g.CurrentCellChanged += (s, e) => { m_CurrentChanged = true; if (!m_Clearing && ListIndex >= 0) CaretChange?.Invoke(this, new _IMpsTreeGridEvents_CaretChangeEvent(ListIndex)); };
            g.SelectionChanged += (s, e) => SelectionChanged?.Invoke(this, e);
            g.ColumnWidthChanged += (s, e) => ColumnSize?.Invoke(this, EventArgs.Empty);
            g.CellMouseClick += (s, e) =>
            {
                short button = (short)(e.Button == MouseButtons.Left ? 1 : e.Button == MouseButtons.Right ? 2 : 4);
                bool again = !m_CurrentChanged && e.RowIndex >= 0 && g.CurrentCell != null && g.CurrentCell.RowIndex == e.RowIndex && g.CurrentCell.ColumnIndex == e.ColumnIndex;
                m_CurrentChanged = false;
                ItemClick?.Invoke(this, new _IMpsTreeGridEvents_ItemClickEvent(button, (short)e.ColumnIndex, e.RowIndex));
                if (again) ItemClickAgain?.Invoke(this, new _IMpsTreeGridEvents_ItemClickAgainEvent((short)e.ColumnIndex, e.RowIndex));
            };
            g.CellMouseDoubleClick += (s, e) => ItemDblClick?.Invoke(this, new _IMpsTreeGridEvents_ItemDblClickEvent((short)e.ColumnIndex, e.RowIndex));
            g.KeyDown += (s, e) => KeyDownEvent?.Invoke(this, new _IMpsTreeGridEvents_KeyDownEvent((short)e.KeyValue));
            g.KeyUp += (s, e) => KeyUpEvent?.Invoke(this, new _IMpsTreeGridEvents_KeyUpEvent());
            g.KeyPress += (s, e) =>
            {
                var a = new _IMpsTreeGridEvents_KeyPressEvent((short)e.KeyChar);
                KeyPressEvent?.Invoke(this, a);
                if (a.keyAscii == 0) e.Handled = true; else e.KeyChar = (char)a.keyAscii;
            };
            // The edit is told before the cell takes the new text, so handlers still read the old one.
            g.CellValidating += (s, e) =>
            {
                if (m_Editing && g.IsCurrentCellInEditMode)
                    AfterEdit?.Invoke(this, new _IMpsTreeGridEvents_AfterEditEvent(e.RowIndex, (short)e.ColumnIndex, Convert.ToString(e.FormattedValue)));
            };
            g.CellEndEdit += (s, e) => { if (m_Editing) { m_Editing = false; PostEdit?.Invoke(this, new _IMpsTreeGridEvents_PostEditEvent()); } };
            g.CellPainting += (s, e) =>
            {
                if (e.RowIndex < 0 || e.ColumnIndex < 0 || !(g.Rows[e.RowIndex].Cells[e.ColumnIndex].Tag is Image img)) return;
                e.Paint(e.CellBounds, DataGridViewPaintParts.All & ~DataGridViewPaintParts.ContentForeground);
                e.Graphics.DrawImage(img, e.CellBounds.Left + 2, e.CellBounds.Top + (e.CellBounds.Height - img.Height) / 2, img.Width, img.Height);
                var r = new Rectangle(e.CellBounds.Left + img.Width + 4, e.CellBounds.Top, Math.Max(0, e.CellBounds.Width - img.Width - 4), e.CellBounds.Height);
                TextRenderer.DrawText(e.Graphics, Convert.ToString(e.Value), e.CellStyle.Font, r, e.CellStyle.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
                e.Handled = true;
            };
            g.DragOver += (s, e) =>
            {
                var a = new _IMpsTreeGridEvents_OLEDragOverEvent(new MpsDataObject(e.Data));
                OLEDragOver?.Invoke(this, a);
                e.Effect = (DragDropEffects)a.effect;
            };
            g.DragDrop += (s, e) => OLEDragDrop?.Invoke(this, new _IMpsTreeGridEvents_OLEDragDropEvent(new MpsDataObject(e.Data)));
        }

        private Tuple<int, string> Data(int Row) => g.Rows[Row].Tag as Tuple<int, string> ?? Tuple.Create(0, "");

        // The form designer hands the ActiveX state blob of the original control: it is accepted and ignored.
        [Browsable(false)] public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        public new bool RightToLeft { get => base.RightToLeft == System.Windows.Forms.RightToLeft.Yes; set => base.RightToLeft = value ? System.Windows.Forms.RightToLeft.Yes : System.Windows.Forms.RightToLeft.No; }

        public MpsIndexed<int> ItemData { get; }
        public MpsIndexed<string> ItemDataString { get; }
        public MpsIndexed<string> ColumnText { get; }
        public MpsIndexed<int> ColumnWidth { get; }
        public MpsIndexed<bool> Selected { get; }
        public MpsCellIndexed<string> CellText { get; }
        public MpsCellIndexed<int> CellBackColor { get; }
        public MpsCellIndexed<int> CellForeColor { get; }
        public MpsCellIndexed<Image> CellPicture { get; }

        public short Columns
        {
            get => (short)g.ColumnCount;
            set
            {
                while (g.ColumnCount > value) g.Columns.RemoveAt(g.ColumnCount - 1);
                while (g.ColumnCount < value) g.Columns.Add(new DataGridViewTextBoxColumn { SortMode = DataGridViewColumnSortMode.NotSortable });
            }
        }
        public int ListCount => g.RowCount;
        public int ListIndex
        {
            get => g.CurrentCell?.RowIndex ?? -1;
            set
            {
                if (value < 0 || value >= g.RowCount) { g.CurrentCell = null; return; }
                int col = g.CurrentCell?.ColumnIndex ?? -1;
                if (col < 0 || !g.Columns[col].Visible) col = g.Columns.Cast<DataGridViewColumn>().First(c => c.Visible).Index;
                g.CurrentCell = g.Rows[value].Cells[col];
                if (g.SelectionMode == DataGridViewSelectionMode.FullRowSelect) g.Rows[value].Selected = true;
            }
        }
        public int SelCount => g.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex).Distinct().Count();
        /// <summary>0 selects whole rows, 2 single cells.</summary>
        public int SelectStyle
        {
            get => g.SelectionMode == DataGridViewSelectionMode.CellSelect ? 2 : 0;
            set => g.SelectionMode = value == 2 ? DataGridViewSelectionMode.CellSelect : DataGridViewSelectionMode.FullRowSelect;
        }
        public bool BulkUpdate { get; set; }
        public bool OpenEnded { get; set; }
        public int HorizontalExtent { get; set; }
        public int HorizontalOffset { get => g.HorizontalScrollingOffset; set => g.HorizontalScrollingOffset = value; }
        public bool CellEventHandling { get; set; }
        public int TreeLineStyle { get; set; }
        public int NoFocusStyle { get; set; }
        public DropHighlightStyleConstants DropHighlightStyle { get; set; }
        public int GridStyle { get => g.CellBorderStyle == DataGridViewCellBorderStyle.None ? 0 : 1; set => g.CellBorderStyle = value == 0 ? DataGridViewCellBorderStyle.None : DataGridViewCellBorderStyle.Single; }
        public HeaderAppearanceConstants ColHeaderAppearance
        {
            get => g.ColumnHeadersBorderStyle == DataGridViewHeaderBorderStyle.Raised ? HeaderAppearanceConstants.mpsHeader3D : HeaderAppearanceConstants.mpsHeaderAppFlat;
            set => g.ColumnHeadersBorderStyle = value == HeaderAppearanceConstants.mpsHeader3D ? DataGridViewHeaderBorderStyle.Raised : DataGridViewHeaderBorderStyle.Single;
        }
        public RowHeaderAppearanceConstants RowHeaderAppearance
        {
            get => g.RowHeadersVisible ? RowHeaderAppearanceConstants.mpsRowHeaderAppVisible : RowHeaderAppearanceConstants.AlwaysHide;
            set => g.RowHeadersVisible = value == RowHeaderAppearanceConstants.mpsRowHeaderAppVisible;
        }
        public bool RowHeaderEnabled { get => g.RowHeadersVisible; set => g.RowHeadersVisible = value; }
        public bool RowColHeaderEnabled { get; set; }
        public string RowColText { get => Convert.ToString(g.TopLeftHeaderCell.Value); set => g.TopLeftHeaderCell.Value = value; }
        public OLEDropModeConstants OLEDropMode { get => g.AllowDrop ? OLEDropModeConstants.mpsOLEDropManual : 0; set => g.AllowDrop = value == OLEDropModeConstants.mpsOLEDropManual; }

        public new bool Focus() => g.Focus();
        /// <summary>Empties the grid; the caret leaves the rows without a CaretChange.</summary>
        public void Clear() { m_Clearing = true; try { g.Rows.Clear(); } finally { m_Clearing = false; } }
        public int AddItem(string Text) => InsertItem(g.RowCount, Text);
        public int InsertItem(int Index, string Text)
        {
            if (g.ColumnCount == 0) Columns = 1;
            g.Rows.Insert(Index, 1);
            g.Rows[Index].Cells[0].Value = Text;
            return Index;
        }
        public void RemoveItem(int Index) => g.Rows.RemoveAt(Index);
        public int FindItemData(int Start, int Data)
        {
            for (int r = Math.Max(Start, 0); r < g.RowCount; r++) if (ItemData[r] == Data) return r;
            return -1;
        }

        /// <summary>Opens the cell's editor; a negative column edits the first one.</summary>
        public void StartEdit(int Row, int Col)
        {
            g.CurrentCell = g.Rows[Row].Cells[Math.Max(Col, 0)];
            m_Editing = g.BeginEdit(m_EditEnd < 0);
            if (g.EditingControl is TextBox t && m_EditEnd >= 0)
            {
                t.SelectionStart = Math.Min(m_EditStart, t.TextLength);
                t.SelectionLength = Math.Max(0, Math.Min(m_EditEnd, t.TextLength) - t.SelectionStart);
            }
            m_EditEnd = -1;
        }
        public void SetCellEditSelection(int Start, int End) { m_EditStart = Start; m_EditEnd = End; }
        public void MakeCellVisible(int Row, int Col)
        {
            if (Row >= 0 && Row < g.RowCount && !g.Rows[Row].Displayed) g.FirstDisplayedScrollingRowIndex = Row;
            if (Col >= 0 && Col < g.ColumnCount && g.Columns[Col].Visible && !g.Columns[Col].Displayed) g.FirstDisplayedScrollingColumnIndex = Col;
        }
        public int CalcOptimalColumnWidth(int Col) => g.Columns[Col].GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, true);
        public void MakeColumnOptimal(int Col) => ColumnWidth[Col] = CalcOptimalColumnWidth(Col);
        public void MakeRowHeaderOptimal() { if (g.RowHeadersVisible) g.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders); }

        /// <summary>
        /// Sorts the rows by one column, stable. Numeric sorting lets a SortCompare handler compare the two texts,
        /// else compares them as numbers; descending reverses the order.
        /// </summary>
        public void SortDependents(int Parent, int Col, SortTypeConstants SortType)
        {
            Comparison<string> cmp;
            if ((SortType & SortTypeConstants.mpsSortNumeric) != 0)
                cmp = (a, b) =>
                {
                    if (SortCompare == null) return Number(a).CompareTo(Number(b));
                    var e = new _IMpsTreeGridEvents_SortCompareEvent(a, b);
                    SortCompare(this, e);
                    return e.retVal;
                };
            else if ((SortType & SortTypeConstants.mpsSortCaseInsensitive) != 0) cmp = StringComparer.CurrentCultureIgnoreCase.Compare;
            else cmp = StringComparer.CurrentCulture.Compare;
            int sign = (SortType & SortTypeConstants.invStringDesc) != 0 ? -1 : 1;
            var rows = g.Rows.Cast<DataGridViewRow>().OrderBy(r => Convert.ToString(r.Cells[Col].Value), Comparer<string>.Create((a, b) => sign * cmp(a, b))).ToArray();
            g.Rows.Clear();
            g.Rows.AddRange(rows);
        }
        private static double Number(string s) => double.TryParse(s, out var d) ? d : 0;
    }
}
