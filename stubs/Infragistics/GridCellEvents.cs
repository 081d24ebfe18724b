// Stand-in for the Infragistics controls: the UltraGrid events BeforeCellActivate (a click is about to make a cell
// the active one; cancelling keeps the cell inactive) and ClickCellButton (a click on a cell of a button column); a bound
// list without change notification that has grown or shrunk gets its rows again when they are refreshed.
using System.Collections;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
    public partial class UltraGrid
    {
        public event CancelableCellEventHandler BeforeCellActivate;
        public event CellEventHandler ClickCellButton;

        internal void SyncRows()
        {
            IList list = ListBindingHelper.GetList(source) as IList;
            if (list == null || list.Count == DataRowCount) return;
            base.DataSource = null;
            base.DataSource = source;
            ApplySort();
        }

        protected override void OnCellMouseDown(DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && BeforeCellActivate != null)
            {
                CancelableCellEventArgs ce = new CancelableCellEventArgs(RowOf(base.Rows[e.RowIndex]).Cell(Columns[e.ColumnIndex]));
                BeforeCellActivate(this, ce);
                if (ce.Cancel) return;
            }
            base.OnCellMouseDown(e);
        }

        protected override void OnCellClick(DataGridViewCellEventArgs e)
        {
            base.OnCellClick(e);
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || ClickCellButton == null) return;
            UltraGridCell cell = RowOf(base.Rows[e.RowIndex]).Cell(Columns[e.ColumnIndex]);
            if (cell.Column.Style == ColumnStyle.Button) ClickCellButton(this, new CellEventArgs(cell));
        }
    }
}
