// Stand-in for the Infragistics controls: the grid (Infragistics.Win.UltraWinGrid) on a DataGridView, with its layout, band,
// column, row and cell objects mapped onto the DataGridView's columns, rows and cells.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public enum Activation { AllowEdit, ActivateOnly, NoEdit, Disabled }
    public enum AllowColMoving { Default, NotAllowed, WithinBand }
    public enum AllowColSwapping { Default, NotAllowed, WithinBand }
    public enum AllowGroupMoving { Default, NotAllowed, WithinBand }
    public enum AllowGroupSwapping { Default, NotAllowed, WithinBand }
    public enum AutoFitStyle { None, ResizeAllColumns, ExtendLastColumn }
    public enum ButtonDisplayStyle { Always, OnMouseEnter, OnCellActivate, OnRowActivate }
    public enum CellClickAction { Default, Edit, RowSelect, CellSelect, EditAndSelectText }
    public enum CellDisplayStyle { Default, FullEditorDisplay, FormattedText, PlainText }
    public enum ColumnStyle { Default, Edit, DropDownList, Button }
    public enum FixedHeaderIndicator { Default, Button, None }
    public enum HeaderClickAction { Default, Select, SortSingle, SortMulti }
    public enum PerformAutoSizeType { None, VisibleRows, AllRowsInBand }
    public enum RefreshRow { RefreshDisplay, FireInitializeRow, ReloadData }
    public enum RowSelectorHeaderStyle { Default, None, SeparateElement, ExtendFirstColumn }
    public enum ScrollBounds { ScrollToLastItem, ScrollToFill }
    public enum ScrollStyle { Deferred, Immediate }
    public enum Scrollbars { Default, None, Horizontal, Vertical, Both, Automatic }
    public enum SelectType { Default, None, Single, Extended }
    public enum SortComparisonType { Default, CaseSensitive, CaseInsensitive }
    public enum SortIndicator { Default, None, Ascending, Descending, Disabled }
    public enum TipStyle { Default, Show, Hide }
    public enum UltraGridAction { EnterEditMode, ExitEditMode, NextCell }
    public enum UpdateMode { OnCellChangeOrLostFocus, OnCellChange, OnRowChange, OnUpdate }
    public enum ViewStyle { SingleBand, MultiBand }

    public class UltraGridOverride
    {
        public AllowColMoving AllowColMoving { get; set; }
        public AllowColSwapping AllowColSwapping { get; set; }
        public DefaultableBoolean AllowDelete { get; set; }
        public DefaultableBoolean AllowGroupBy { get; set; }
        public AllowGroupMoving AllowGroupMoving { get; set; }
        public AllowGroupSwapping AllowGroupSwapping { get; set; }
        public DefaultableBoolean AllowUpdate { get; set; }
        public UIElementBorderStyle BorderStyleCell { get; set; }
        public UIElementBorderStyle BorderStyleRow { get; set; }
        public UIElementButtonStyle ButtonStyle { get; set; }
        public Appearance CardAreaAppearance { get; set; }
        public Appearance CellAppearance { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public Appearance FixedCellAppearance { get; set; }
        public Appearance FixedHeaderAppearance { get; set; }
        public FixedHeaderIndicator FixedHeaderIndicator { get; set; }
        public Appearance HeaderAppearance { get; set; }
        public HeaderClickAction HeaderClickAction { get; set; }
        public Appearance RowAlternateAppearance { get; set; }
        public Appearance RowSelectorAppearance { get; set; }
        public Appearance RowSelectorHeaderAppearance { get; set; }
        public RowSelectorHeaderStyle RowSelectorHeaderStyle { get; set; }
        public DefaultableBoolean RowSelectors { get; set; }
        public SelectType SelectTypeCell { get; set; }
        public SelectType SelectTypeCol { get; set; }
        public SelectType SelectTypeRow { get; set; }
        public Appearance SelectedCellAppearance { get; set; }
        public Appearance SelectedRowAppearance { get; set; }
        public TipStyle TipStyleCell { get; set; }
        public TipStyle TipStyleHeader { get; set; }
        public DefaultableBoolean WrapHeaderText { get; set; }
        public UltraGridOverride() { CellAppearance = new Appearance(); SelectedCellAppearance = new Appearance(); }
    }

    public class ColScrollRegion
    {
        public ColScrollRegion(int extent) { Extent = extent; }
        public int Extent { get; private set; }
    }
    public class ColScrollRegionsCollection : List<ColScrollRegion> { }

    public class UltraGridLayout
    {
        internal readonly UltraGrid Grid;
        readonly BandsCollection bands;
        readonly UltraGridOverride over = new UltraGridOverride();
        readonly ColScrollRegionsCollection colScrollRegions = new ColScrollRegionsCollection();
        readonly UltraGridUIElement uiElement;
        internal UltraGridLayout(UltraGrid grid) { Grid = grid; bands = new BandsCollection(this); uiElement = new UltraGridUIElement(grid); Appearance = new Appearance(); }
        public Appearance Appearance { get; set; }
        public AutoFitStyle AutoFitStyle { get; set; }
        public BandsCollection Bands { get { return bands; } }
        public BandsCollection BandsSerializer { get { return bands; } }
        public ColScrollRegionsCollection ColScrollRegions { get { return colScrollRegions; } }
        public int MaxColScrollRegions { get; set; }
        public int MaxRowScrollRegions { get; set; }
        public UltraGridOverride Override { get { return over; } }
        public ScrollBounds ScrollBounds { get; set; }
        public ScrollStyle ScrollStyle { get; set; }
        public Scrollbars Scrollbars { get; set; }
        public UltraGridUIElement UIElement { get { return uiElement; } }
        public ViewStyle ViewStyle { get; set; }
        public bool UseFixedHeaders { get; set; }
    }

    public class BandsCollection : IEnumerable
    {
        readonly List<UltraGridBand> list = new List<UltraGridBand>();
        readonly UltraGridLayout layout;
        internal BandsCollection(UltraGridLayout layout) { this.layout = layout; Add(new UltraGridBand("Band 0", -1)); }
        public int Count { get { return list.Count; } }
        public UltraGridBand this[int index] { get { return list[index]; } }
        /// <summary>The designer hands in band 0 with its columns: it takes the place of the default band.</summary>
        public void Add(UltraGridBand band)
        {
            band.Layout = layout;
            if (list.Count > 0 && list[0].Columns.Count == 0) list[0] = band; else list.Add(band);
        }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class UltraGridBand
    {
        readonly ColumnsCollection columns;
        readonly SortedColumnsCollection sorted;
        readonly UltraGridOverride over = new UltraGridOverride();
        public UltraGridBand(string key, int parentIndex) { Key = key; columns = new ColumnsCollection(this); sorted = new SortedColumnsCollection(this); }
        /// <summary>
        /// The parentIndex argument is ignored here, so a band records no parent. In Infragistics
        /// it names the parent band of a child band.
        /// </summary>
        public string Key { get; private set; }
        public ColumnsCollection Columns { get { return columns; } }
        public SortedColumnsCollection SortedColumns { get { return sorted; } }
        public UltraGridOverride Override { get { return over; } }
        public bool UseRowLayout { get; set; }
        public UltraGridLayout Layout { get; internal set; }
        internal UltraGrid Grid { get { return Layout == null ? null : Layout.Grid; } }
    }

    public class ColumnsCollection : IEnumerable
    {
        readonly List<UltraGridColumn> list = new List<UltraGridColumn>();
        readonly UltraGridBand band;
        internal ColumnsCollection(UltraGridBand band) { this.band = band; }
        public int Count { get { return list.Count; } }
        public UltraGridColumn this[int index] { get { return list[index]; } }
        public UltraGridColumn this[string key] { get { UltraGridColumn c = Find(key); if (c == null) throw new ArgumentException("Key not found: " + key); return c; } }
        public bool Exists(string key) { return Find(key) != null; }
        /// <summary>Adds an unbound column.</summary>
        public UltraGridColumn Add()
        {
            UltraGridColumn c = new UltraGridColumn("Column " + list.Count) { Unbound = true };
            Attach(c);
            if (band.Grid != null) band.Grid.AddUnbound(c);
            return c;
        }
        public void AddRange(object[] columns) { foreach (UltraGridColumn c in columns) Attach(c); }
        internal void Attach(UltraGridColumn c) { c.Band = band; c.index = list.Count; list.Add(c); }
        internal UltraGridColumn Find(string key) { return list.Find(c => string.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase)); }
        /// <summary>A new data source drops the columns that code added: its InitializeLayout adds them again.</summary>
        internal void RemoveAdded()
        {
            foreach (UltraGridColumn c in list.FindAll(x => x.Unbound)) { if (c.Col != null && c.Col.DataGridView != null) c.Col.DataGridView.Columns.Remove(c.Col); list.Remove(c); }
            for (int i = 0; i < list.Count; i++) list[i].index = i;
        }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class SortedColumnsCollection : IEnumerable
    {
        internal readonly List<UltraGridColumn> List = new List<UltraGridColumn>();
        readonly UltraGridBand band;
        internal SortedColumnsCollection(UltraGridBand band) { this.band = band; }
        public int Count { get { return List.Count; } }
        public UltraGridColumn this[int index] { get { return List[index]; } }
        /// <summary>
        /// The regroup argument is ignored in this stub. In Infragistics it decides whether
        /// group-by rows are rebuilt after the sort.
        /// </summary>
        public void RefreshSort(bool regroup) { if (band.Grid != null) band.Grid.ApplySort(); }
        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class RowLayoutColumnInfo
    {
        public Size PreferredCellSize { get; set; }
        public Size PreferredLabelSize { get; set; }
    }

    public class ColumnHeader
    {
        readonly UltraGridColumn column;
        readonly Appearance appearance = new Appearance();
        int visiblePosition = -1;
        internal ColumnHeader(UltraGridColumn column) { this.column = column; Enabled = true; }
        public UltraGridColumn Column { get { return column; } }
        public Appearance Appearance { get { return appearance; } }
        string caption;
        public string Caption { get { return caption ?? column.Key; } set { caption = value; column.Apply(); } }
        public string ToolTipText { get { return column.Col == null ? null : column.Col.ToolTipText; } set { tip = value; column.Apply(); } }
        internal string tip;
        public bool Enabled { get; set; }
        bool isFixed;
        public bool Fixed { get { return isFixed; } set { isFixed = value; column.Apply(); } }
        public int VisiblePosition
        {
            get { return column.Col != null && column.Col.DataGridView != null ? column.Col.DisplayIndex : visiblePosition; }
            set { visiblePosition = value; column.Apply(); }
        }
        internal int StoredPosition { get { return visiblePosition; } }
    }

    /// <summary>A column of the grid; its settings are kept here and written onto the DataGridView column of the same key.</summary>
    public class UltraGridColumn
    {
        readonly ColumnHeader header;
        readonly RowLayoutColumnInfo rowLayoutColumnInfo = new RowLayoutColumnInfo();
        internal DataGridViewColumn Col;
        internal int index;
        bool hidden;
        int width, minWidth;
        Activation activation;
        string format;
        DefaultableBoolean multiLine;
        SortIndicator sortIndicator;
        public UltraGridColumn(string key) { Key = key; header = new ColumnHeader(this); CellButtonAppearance = new Appearance(); }
        /// <summary>
        /// The index and sortIndex arguments are ignored. Index becomes the column's position when
        /// it is attached, and the column is not put into SortedColumns even when sortIndicator is
        /// Ascending or Descending, since the field is set without going through the SortIndicator
        /// setter.
        /// </summary>
        public UltraGridColumn(string key, int index, object valueList, int sortIndex, SortIndicator sortIndicator, bool hidden) : this(key)
        {
            ValueList = valueList as ValueList; this.sortIndicator = sortIndicator; this.hidden = hidden;
        }
        internal UltraGridBand Band;
        internal bool Unbound;
        string key;
        public string Key { get { return key; } set { key = value; Apply(); } }
        public int Index { get { return index; } }
        public ColumnHeader Header { get { return header; } }
        public RowLayoutColumnInfo RowLayoutColumnInfo { get { return rowLayoutColumnInfo; } }
        public AutoCompleteMode AutoCompleteMode { get; set; }
        public ButtonDisplayStyle ButtonDisplayStyle { get; set; }
        public Appearance CellButtonAppearance { get; set; }
        public CellClickAction CellClickAction { get; set; }
        public CellDisplayStyle CellDisplayStyle { get; set; }
        public object DefaultCellValue { get; set; }
        public Control EditorControl { get; set; }
        public IComparer SortComparer { get; set; }
        public SortComparisonType SortComparisonType { get; set; }
        ColumnStyle style;
        public ColumnStyle Style { get { return style; } set { style = value; Apply(); } }
        public ValueList ValueList { get; set; }
        Type dataType;
        public Type DataType { get { return dataType; } set { dataType = value; Apply(); } }
        public bool Hidden { get { return hidden; } set { hidden = value; Apply(); } }
        public int Width { get { return Col != null ? Col.Width : width; } set { width = value; Apply(); } }
        public int MinWidth { get { return minWidth; } set { minWidth = value; Apply(); } }
        public Activation CellActivation { get { return activation; } set { activation = value; Apply(); } }
        public string Format { get { return format; } set { format = value; Apply(); } }
        public DefaultableBoolean CellMultiLine { get { return multiLine; } set { multiLine = value; Apply(); } }
        public SortIndicator SortIndicator
        {
            get { return sortIndicator; }
            set
            {
                sortIndicator = value;
                if (Band == null) return;
                Band.SortedColumns.List.Remove(this);
                if (value == SortIndicator.Ascending || value == SortIndicator.Descending) Band.SortedColumns.List.Insert(0, this);
                if (Band.Grid != null) Band.Grid.ApplySort();
            }
        }
        /// <summary>
        /// The size type is ignored, so every call sizes the column to all its cells. In
        /// Infragistics, VisibleRows measures only the rows on screen.
        /// </summary>
        public void PerformAutoResize(PerformAutoSizeType type) { if (Col != null && Col.DataGridView != null) Col.DataGridView.AutoResizeColumn(Col.Index, DataGridViewAutoSizeColumnMode.AllCells); }

        internal void Apply()
        {
            if (Col == null) return;
            Col.Name = Key;
            Col.HeaderText = header.Caption;
            Col.ToolTipText = header.tip ?? Col.ToolTipText;
            Col.Visible = !hidden;
            if (minWidth > 0) Col.MinimumWidth = Math.Max(2, minWidth);
            if (width > 0) { Col.Width = Math.Max(Col.MinimumWidth, width); Col.FillWeight = width; }
            DataGridView g = Col.DataGridView;
            // Any activation other than AllowEdit only makes the column read-only here.
            // Infragistics also keeps Disabled cells from being activated and draws them disabled,
            // which this stub does not.
            if (activation != Activation.AllowEdit || Style == ColumnStyle.DropDownList) Col.ReadOnly = true;
            else if (g == null || !g.ReadOnly) Col.ReadOnly = false;
            if (format != null) Col.DefaultCellStyle.Format = format;
            if (multiLine == DefaultableBoolean.True) Col.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            if (dataType != null && Col.DataPropertyName.Length == 0) Col.ValueType = dataType;
            Col.SortMode = DataGridViewColumnSortMode.Programmatic;
            if (g != null && header.StoredPosition >= 0 && header.StoredPosition < g.Columns.Count) Col.DisplayIndex = header.StoredPosition;
            if (g != null && header.Fixed && Band != null && Band.Layout != null && Band.Layout.UseFixedHeaders) Col.Frozen = true;
        }
    }

    public class UltraGridRow
    {
        readonly UltraGrid grid;
        internal readonly DataGridViewRow Row;
        readonly Dictionary<DataGridViewColumn, UltraGridCell> cells = new Dictionary<DataGridViewColumn, UltraGridCell>();
        readonly Appearance appearance = new Appearance();
        internal UltraGridRow(UltraGrid grid, DataGridViewRow row) { this.grid = grid; Row = row; }
        public int Index { get { return Row.Index; } }
        public object ListObject { get { return Row.DataBoundItem; } }
        public Appearance Appearance { get { return appearance; } }
        public CellsCollection Cells { get { return new CellsCollection(this); } }
        public bool Hidden { get { return !Row.Visible; } set { grid.SetRowVisible(Row, !value); } }
        public bool Activated
        {
            get { return grid.CurrentRow == Row; }
            set { if (value) grid.ActivateRow(Row); else if (grid.CurrentRow == Row) grid.CurrentCell = null; }
        }
        public bool Selected { get { return Row.Selected; } set { Row.Selected = value; } }
        public bool Activate() { grid.ActivateRow(Row); return true; }
        /// <summary>
        /// Update only ends the grid's current edit and always reports true. Infragistics commits
        /// the row's pending changes to its data source and can return false when that fails.
        /// </summary>
        public bool Update() { grid.EndEdit(); return true; }
        public void Refresh(RefreshRow action) { if (action == RefreshRow.FireInitializeRow) grid.FireInitializeRow(this); grid.InvalidateRow(Row.Index); }
        internal UltraGridCell Cell(DataGridViewColumn col)
        {
            UltraGridCell c;
            if (!cells.TryGetValue(col, out c)) cells[col] = c = new UltraGridCell(grid, this, col);
            return c;
        }
    }

    public class CellsCollection : IEnumerable
    {
        readonly UltraGridRow row;
        internal CellsCollection(UltraGridRow row) { this.row = row; }
        public int Count { get { return row.Row.Cells.Count; } }
        public UltraGridCell this[int index] { get { return row.Cell(row.Row.DataGridView.Columns[index]); } }
        public UltraGridCell this[string key] { get { return row.Cell(row.Row.DataGridView.Columns[key]); } }
        public IEnumerator GetEnumerator() { foreach (DataGridViewColumn c in row.Row.DataGridView.Columns) yield return row.Cell(c); }
    }

    public class UltraGridCell
    {
        readonly UltraGrid grid;
        readonly UltraGridRow row;
        readonly DataGridViewColumn col;
        readonly Appearance appearance = new Appearance(), buttonAppearance = new Appearance();
        Activation? activation;
        internal UltraGridCell(UltraGrid grid, UltraGridRow row, DataGridViewColumn col) { this.grid = grid; this.row = row; this.col = col; }
        internal DataGridViewCell Inner { get { return row.Row.Cells[col.Index]; } }
        public UltraGridRow Row { get { return row; } }
        public UltraGridColumn Column { get { return grid.ColumnOf(col); } }
        public Appearance Appearance { get { return appearance; } }
        public Appearance ButtonAppearance { get { return buttonAppearance; } }
        public object Tag { get; set; }
        public string ToolTipText { get { return Inner.ToolTipText; } set { Inner.ToolTipText = value; } }
        internal string ListText;
        ValueList valueList;
        public ValueList ValueList { get { return valueList ?? Column.ValueList; } set { valueList = value; grid.InvalidateCell(Inner); } }
        public object Value
        {
            get { object v = Inner.Value; return v == DBNull.Value && !(row.ListObject is System.Data.DataRowView) ? null : v; }
            set { Inner.Value = value ?? (row.ListObject is System.Data.DataRowView ? (object)DBNull.Value : null); }
        }
        public string Text
        {
            get
            {
                if (ListText != null) return ListText;
                if (IsInEditMode && grid.EditingControl != null) return grid.EditingControl.Text;
                object v = Inner.Value;
                if (v == null || v == DBNull.Value) return "";
                return ValueList != null ? ValueList.TextOf(v) : Convert.ToString(Inner.FormattedValue);
            }
        }
        public Activation Activation
        {
            get { return activation ?? Column.CellActivation; }
            set
            {
                activation = value;
                // As with columns, Disabled, NoEdit and ActivateOnly all just make the cell
                // read-only in this stub, with no disabled look and no block on activation.
                if (value != Activation.AllowEdit || Column.Style == ColumnStyle.DropDownList) Inner.ReadOnly = true;
                else if (!grid.ReadOnly && !col.ReadOnly) Inner.ReadOnly = false;
            }
        }
        public bool Activated
        {
            get { return grid.CurrentCell == Inner; }
            set { if (value) Activate(); else if (grid.CurrentCell == Inner) grid.CurrentCell = null; }
        }
        public bool Selected { get { return Inner.Selected; } set { Inner.Selected = value; } }
        public bool IsInEditMode { get { return Activated && grid.IsCurrentCellInEditMode; } }
        /// <summary>
        /// Setting false does nothing here, so an open list stays open. In Infragistics, false
        /// closes the drop-down.
        /// </summary>
        public bool DroppedDown { get { return ValueList != null && ValueList.IsDroppedDown; } set { if (value) grid.DropDownList(this); } }
        public bool Activate() { grid.CurrentCell = Inner; return grid.CurrentCell == Inner; }
        internal bool IsDropDown { get { return ValueList != null && Column.Style == ColumnStyle.DropDownList; } }
    }

    public class RowsCollection : IEnumerable
    {
        readonly UltraGrid grid;
        internal RowsCollection(UltraGrid grid) { this.grid = grid; }
        public int Count { get { return grid.DataRowCount; } }
        public UltraGridRow this[int index] { get { return grid.RowOf(grid.BaseRows[index]); } }
        public void Refresh(RefreshRow action)
        {
            grid.SyncRows();
            if (action == RefreshRow.FireInitializeRow) for (int i = 0; i < Count; i++) grid.FireInitializeRow(this[i]);
            grid.Invalidate();
        }
        public IEnumerator GetEnumerator() { for (int i = 0; i < Count; i++) yield return this[i]; }
    }

    // UI elements of the grid: what the hit test, the creation filter and the draw filter see.
    public class UltraGridUIElement : UIElement
    {
        readonly UltraGrid grid;
        internal UltraGridUIElement(UltraGrid grid) : base(null) { this.grid = grid; Context = grid; }
        public UIElement LastElementEntered { get; internal set; }
        public UIElement ElementFromPoint(Point point) { return grid.ElementAt(point); }
    }
    public class CellUIElement : UIElement
    {
        internal CellUIElement(UIElement parent, UltraGridCell cell) : base(parent) { Cell = cell; Context = cell; }
        public UltraGridCell Cell { get; private set; }
    }
    public class HeaderUIElement : UIElement
    {
        internal HeaderUIElement(UIElement parent, ColumnHeader header) : base(parent) { Header = header; Context = header; }
        public ColumnHeader Header { get; private set; }
    }
    public class RowSelectorUIElement : UIElement
    {
        internal RowSelectorUIElement(UIElement parent, UltraGridRow row) : base(parent) { Row = row; Context = row; }
        public UltraGridRow Row { get; private set; }
    }
    public class RowSelectorHeaderUIElement : UIElement
    {
        internal RowSelectorHeaderUIElement(UIElement parent) : base(parent) { }
    }

    public class InitializeLayoutEventArgs : EventArgs
    {
        public InitializeLayoutEventArgs(UltraGridLayout layout) { Layout = layout; }
        public UltraGridLayout Layout { get; private set; }
    }
    public class InitializeRowEventArgs : EventArgs
    {
        public InitializeRowEventArgs(UltraGridRow row, bool reInitialize) { Row = row; ReInitialize = reInitialize; }
        public UltraGridRow Row { get; private set; }
        public bool ReInitialize { get; private set; }
    }
    public class CellEventArgs : EventArgs
    {
        public CellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; private set; }
    }
    public class CancelableCellEventArgs : CancelEventArgs
    {
        public CancelableCellEventArgs(UltraGridCell cell) { Cell = cell; }
        public UltraGridCell Cell { get; private set; }
    }
    public class BeforeExitEditModeEventArgs : CancelEventArgs
    {
        public BeforeExitEditModeEventArgs(bool cancellingEditOperation) { CancellingEditOperation = cancellingEditOperation; }
        public bool CancellingEditOperation { get; private set; }
    }
    public class BandEventArgs : EventArgs
    {
        public BandEventArgs(UltraGridBand band) { Band = band; }
        public UltraGridBand Band { get; private set; }
    }
    public class BeforeSortChangeEventArgs : CancelEventArgs
    {
        public BeforeSortChangeEventArgs(UltraGridBand band, SortedColumnsCollection sortedColumns) { Band = band; SortedColumns = sortedColumns; }
        public UltraGridBand Band { get; private set; }
        public SortedColumnsCollection SortedColumns { get; private set; }
    }
    public class BeforeColPosChangedEventArgs : CancelEventArgs
    {
        public BeforeColPosChangedEventArgs(ColumnHeader[] columnHeaders) { ColumnHeaders = columnHeaders; }
        public ColumnHeader[] ColumnHeaders { get; private set; }
    }
    public class DoubleClickRowEventArgs : EventArgs
    {
        public DoubleClickRowEventArgs(UltraGridRow row) { Row = row; }
        public UltraGridRow Row { get; private set; }
    }

    public delegate void InitializeLayoutEventHandler(object sender, InitializeLayoutEventArgs e);
    public delegate void InitializeRowEventHandler(object sender, InitializeRowEventArgs e);
    public delegate void CellEventHandler(object sender, CellEventArgs e);
    public delegate void CancelableCellEventHandler(object sender, CancelableCellEventArgs e);
    public delegate void BeforeExitEditModeEventHandler(object sender, BeforeExitEditModeEventArgs e);
    public delegate void BandEventHandler(object sender, BandEventArgs e);
    public delegate void BeforeSortChangeEventHandler(object sender, BeforeSortChangeEventArgs e);
    public delegate void BeforeColPosChangedEventHandler(object sender, BeforeColPosChangedEventArgs e);
    public delegate void DoubleClickRowEventHandler(object sender, DoubleClickRowEventArgs e);
}
