// Stand-in for the Microsoft chart ActiveX control: a WinForms control holding one series of values by row, with a
// label per row and a value scale, drawn as bars.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace MSChart20Lib
{
    public enum VtChAxisId { VtChAxisIdY = 1 }

    public class ValueScale
    {
        internal readonly Control Owner;
        private double m_Maximum = 100, m_Minimum;
        internal ValueScale(Control Owner) { this.Owner = Owner; }
        public double Maximum { get => m_Maximum; set { m_Maximum = value; Owner.Invalidate(); } }
        public double Minimum { get => m_Minimum; set { m_Minimum = value; Owner.Invalidate(); } }
    }
    public class Axis
    {
        internal Axis(Control Owner) { ValueScale = new ValueScale(Owner); }
        public ValueScale ValueScale { get; }
    }
    public class Plot
    {
        private readonly Axis m_Y;
        internal Plot(Control Owner) { m_Y = new Axis(Owner); }
        public Axis Axis(VtChAxisId AxisId) => m_Y;
    }

    /// <summary>The chart's data rows (1-based): a value and a label each.</summary>
    public class DataGrid
    {
        internal readonly List<KeyValuePair<string, double?>> Rows = new List<KeyValuePair<string, double?>>();
        private readonly Control m_Owner;
        internal DataGrid(Control Owner, int RowCount)
        {
            m_Owner = Owner;
            InsertRows(1, (short)RowCount);
        }
        public void DeleteRows(short Row, short Count) { Rows.RemoveRange(Row - 1, Count); m_Owner.Invalidate(); }
        public void InsertRows(short Row, short Count)
        {
            for (int i = 0; i < Count; i++) Rows.Insert(Row - 1, new KeyValuePair<string, double?>("", null));
            m_Owner.Invalidate();
        }
    }
}

namespace AxMSChart20Lib
{
    using MSChart20Lib;

    public class AxMSChart : Control, ISupportInitialize
    {
        private short m_Row = 1;

        public AxMSChart()
        {
            DataGrid = new DataGrid(this, 10);
            Plot = new Plot(this);
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true);
            BackColor = Color.White;
        }

        // The form designer hands the ActiveX state blob of the original control: it is accepted and ignored.
        [Browsable(false)] public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        public new bool RightToLeft { get => base.RightToLeft == System.Windows.Forms.RightToLeft.Yes; set => base.RightToLeft = value ? System.Windows.Forms.RightToLeft.Yes : System.Windows.Forms.RightToLeft.No; }

        public DataGrid DataGrid { get; }
        public Plot Plot { get; }
        /// <summary>When set, writing Data moves on to the next row.</summary>
        public bool AutoIncrement { get; set; }
        /// <summary>
        /// Column is stored but never read: Data and RowLabel always use the single series of the
        /// current Row. This differs from the MSChart control, where Column picks one of several
        /// data series and the data grid has a column count.
        /// </summary>
        public short Column { get; set; } = 1;
        public short Row { get => m_Row; set => m_Row = value; }
        public short RowCount => (short)DataGrid.Rows.Count;

        public string Data
        {
            get { var v = DataGrid.Rows[m_Row - 1].Value; return v.HasValue ? v.Value.ToString(CultureInfo.CurrentCulture) : ""; }
            set
            {
                DataGrid.Rows[m_Row - 1] = new KeyValuePair<string, double?>(DataGrid.Rows[m_Row - 1].Key, double.Parse(value, CultureInfo.CurrentCulture));
                if (AutoIncrement && m_Row < RowCount) m_Row++;
                Invalidate();
            }
        }
        public string RowLabel
        {
            get => DataGrid.Rows[m_Row - 1].Key;
            set { DataGrid.Rows[m_Row - 1] = new KeyValuePair<string, double?>(value, DataGrid.Rows[m_Row - 1].Value); Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            ValueScale scale = Plot.Axis(VtChAxisId.VtChAxisIdY).ValueScale;
            int n = RowCount, lh = Font.Height + 4, lw = TextRenderer.MeasureText(scale.Maximum.ToString("0"), Font).Width + 4;
            var plot = new Rectangle(lw, 4, ClientSize.Width - lw - 4, ClientSize.Height - lh - 8);
            if (n == 0 || plot.Width <= 0 || plot.Height <= 0) return;
            double range = Math.Max(scale.Maximum - scale.Minimum, 1e-9);
            e.Graphics.DrawRectangle(Pens.Gray, plot);
            TextRenderer.DrawText(e.Graphics, scale.Maximum.ToString("0"), Font, new Point(0, plot.Top), ForeColor);
            TextRenderer.DrawText(e.Graphics, scale.Minimum.ToString("0"), Font, new Point(0, plot.Bottom - Font.Height), ForeColor);
            float w = (float)plot.Width / n;
            for (int i = 0; i < n; i++)
            {
                var row = DataGrid.Rows[i];
                var cell = new Rectangle((int)(plot.Left + i * w), plot.Bottom + 2, (int)w, lh);
                TextRenderer.DrawText(e.Graphics, row.Key, Font, cell, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.EndEllipsis);
                if (!row.Value.HasValue) continue;
                double f = Math.Max(0, Math.Min(1, (row.Value.Value - scale.Minimum) / range));
                int h = (int)(f * plot.Height);
                e.Graphics.FillRectangle(Brushes.SteelBlue, plot.Left + i * w + w * 0.15f, plot.Bottom - h, w * 0.7f, h);
            }
        }
    }
}
