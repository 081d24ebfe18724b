// Stand-in for the maker's document engine (Galtarix.Cascade.Stat): the error matrix control, a WinForms control
// that counts reference class against result class over the documents of a set, draws the matrix and raises
// its box events.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Galtarix.Cascade.Project;

namespace Galtarix.Cascade.Stat
{
    public interface ICscProject { }
    public interface ICscDocNode { }

    public class _ICscErrorMatrixEvents_BoxClickedEvent
    {
        public int srcClassId, clsClassId, mouseButton;
        public _ICscErrorMatrixEvents_BoxClickedEvent(int srcClassId, int clsClassId, int mouseButton) { this.srcClassId = srcClassId; this.clsClassId = clsClassId; this.mouseButton = mouseButton; }
    }
    public class _ICscErrorMatrixEvents_BoxDblClickedEvent
    {
        public int srcClassId, clsClassId, mouseButton;
        public _ICscErrorMatrixEvents_BoxDblClickedEvent(int srcClassId, int clsClassId, int mouseButton) { this.srcClassId = srcClassId; this.clsClassId = clsClassId; this.mouseButton = mouseButton; }
    }
    public delegate void _ICscErrorMatrixEvents_BoxClickedEventHandler(object sender, _ICscErrorMatrixEvents_BoxClickedEvent e);
    public delegate void _ICscErrorMatrixEvents_BoxDblClickedEventHandler(object sender, _ICscErrorMatrixEvents_BoxDblClickedEvent e);

    /// <summary>Rows: reference class (the class a document is filed under); columns: result class (its first final
    /// class, 0 for none) in the project's result, or with ViewIndex 1 to n in that view's result. Precision = correct /
    /// documents with a result, Recall = correct / all documents, BetaValue = their harmonic mean.</summary>
    public class AxCscErrorMatrix : UserControl, ISupportInitialize
    {
        public event _ICscErrorMatrixEvents_BoxClickedEventHandler BoxClicked;
        public event _ICscErrorMatrixEvents_BoxDblClickedEventHandler BoxDblClicked;
        readonly Dictionary<Tuple<int, int>, int> m_Count = new Dictionary<Tuple<int, int>, int>();
        List<int> m_Ids = new List<int>();
        const int Head = 60;

        public AxCscErrorMatrix() { DoubleBuffered = true; BackColor = Color.White; }
        public void BeginInit() { }
        public void EndInit() { }
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }
        public bool UseHierarchicalClassification { get; set; }
        public int ViewIndex { get; set; }
        public double RelativeThreshold { get; set; }
        public double AbsoluteThreshold { get; set; }
        public double Precision { get; private set; }
        public double Recall { get; private set; }
        public double BetaValue { get; private set; }

        public void Clear() { m_Count.Clear(); m_Ids.Clear(); Precision = Recall = BetaValue = 0; Invalidate(); }

        /// <summary>Counts the documents below RootDoc by reference and result class.</summary>
        public void Calculate(CscProject Project, CscDocNode RootDoc)
        {
            m_Count.Clear();
            int total = 0, classified = 0, correct = 0;
            string tag = ViewIndex == 0 ? Project.ClsResultRepTag : Project.Views.ItemByIndex(ViewIndex).ClsResultRepTag;
            foreach (var doc in RootDoc.Leaves().Where(n => n != RootDoc))
            {
                var r = doc.GetResult(tag);
                int src = Top(Project, doc.ClsClassID), cls = Top(Project, r != null && r.FinalClassCount > 0 ? r.FinalClassId(0) : 0);
                var k = Tuple.Create(src, cls);
                int n; m_Count.TryGetValue(k, out n); m_Count[k] = n + 1;
                total++;
                if (cls != 0) classified++;
                if (cls != 0 && cls == src) correct++;
            }
            m_Ids = m_Count.Keys.SelectMany(k => new[] { k.Item1, k.Item2 }).Distinct().OrderBy(i => i).ToList();
            Precision = classified == 0 ? 0 : (double)correct / classified;
            Recall = total == 0 ? 0 : (double)correct / total;
            BetaValue = Precision + Recall == 0 ? 0 : 2 * Precision * Recall / (Precision + Recall);
        }

        /// <summary>With hierarchical classification a class counts as its base class.</summary>
        int Top(CscProject p, int id)
        {
            if (!UseHierarchicalClassification || id == 0) return id;
            var c = p.ClassByID(id);
            while (c.ParentClass != null) c = c.ParentClass;
            return c.ClassID;
        }

        public void Display(ICscProject Project, ICscDocNode RootDoc)
        {
            Calculate((CscProject)Project, (CscDocNode)RootDoc);
            Invalidate();
        }

        /// <summary>Documents of reference class SrcClassId that got result class ClsClassId.</summary>
        public int GetDocumentCount(int ClsClassId, int SrcClassId)
        {
            int n; m_Count.TryGetValue(Tuple.Create(SrcClassId, ClsClassId), out n); return n;
        }
        public int RefDocCount(int ClassId) { return m_Count.Where(k => k.Key.Item1 == ClassId).Sum(k => k.Value); }

        Size Cell { get { int n = Math.Max(1, m_Ids.Count); return new Size(Math.Max(20, (Width - Head) / n), Math.Max(16, (Height - Head) / n)); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var c = Cell;
            for (int i = 0; i < m_Ids.Count; i++)
            {
                e.Graphics.DrawString(m_Ids[i].ToString(), Font, Brushes.Black, Head + i * c.Width + 2, Head - Font.Height - 2);
                e.Graphics.DrawString(m_Ids[i].ToString(), Font, Brushes.Black, 2, Head + i * c.Height + 2);
                for (int j = 0; j < m_Ids.Count; j++)
                {
                    var r = new Rectangle(Head + j * c.Width, Head + i * c.Height, c.Width, c.Height);
                    int n = GetDocumentCount(m_Ids[j], m_Ids[i]);
                    if (n > 0) e.Graphics.FillRectangle(i == j ? Brushes.LightGreen : Brushes.LightSalmon, r);
                    e.Graphics.DrawRectangle(Pens.Gray, r);
                    if (n > 0) e.Graphics.DrawString(n.ToString(), Font, Brushes.Black, r.X + 2, r.Y + 2);
                }
            }
        }

        bool Hit(Point p, out int src, out int cls)
        {
            var c = Cell;
            int col = (p.X - Head) / c.Width, row = (p.Y - Head) / c.Height;
            bool ok = p.X >= Head && p.Y >= Head && col < m_Ids.Count && row < m_Ids.Count;
            src = ok ? m_Ids[row] : 0; cls = ok ? m_Ids[col] : 0;
            return ok;
        }
        static int Button(MouseButtons b) { return b == MouseButtons.Right ? 2 : b == MouseButtons.Middle ? 4 : 1; }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            int s, c;
            if (Hit(e.Location, out s, out c)) BoxClicked?.Invoke(this, new _ICscErrorMatrixEvents_BoxClickedEvent(s, c, Button(e.Button)));
        }
        protected override void OnMouseDoubleClick(MouseEventArgs e)
        {
            base.OnMouseDoubleClick(e);
            int s, c;
            if (Hit(e.Location, out s, out c)) BoxDblClicked?.Invoke(this, new _ICscErrorMatrixEvents_BoxDblClickedEvent(s, c, Button(e.Button)));
        }
    }
}
