// Stand-in for the recognition engine's image viewer ActiveX control (Galtarix.Memphis.Viewer): shows a page image
// with zoom and scrolling, draws selection zones on it, lets the user add, select, move, resize and delete zones,
// and raises the control's mouse, key and zone events.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Galtarix.Memphis.Viewer
{
    public enum MpsZoomMode { mpsZoomBestFit = 1, mpsZoomFitToWidth = 2, mpsFitWidth = 2 }

    public class _IMpsViewerEvents_KeyDownEvent : EventArgs
    {
        public short keyCode;
        public _IMpsViewerEvents_KeyDownEvent(short keyCode) { this.keyCode = keyCode; }
    }
    public class _IMpsViewerEvents_MouseDownEvent : EventArgs
    {
        public short button; public int x; public int y;
        public _IMpsViewerEvents_MouseDownEvent(short button, int x, int y) { this.button = button; this.x = x; this.y = y; }
    }
    public class _IMpsViewerEvents_MouseMoveEvent : EventArgs
    {
        public int x; public int y; public int zoneIndex;
        public _IMpsViewerEvents_MouseMoveEvent(int x, int y, int zoneIndex) { this.x = x; this.y = y; this.zoneIndex = zoneIndex; }
    }
    public class _IMpsViewerEvents_ZoneAddedEvent : EventArgs { public int zoneIndex; public _IMpsViewerEvents_ZoneAddedEvent(int zoneIndex) { this.zoneIndex = zoneIndex; } }
    public class _IMpsViewerEvents_ZoneDeletedEvent : EventArgs { public int zoneIndex; public _IMpsViewerEvents_ZoneDeletedEvent(int zoneIndex) { this.zoneIndex = zoneIndex; } }
    public class _IMpsViewerEvents_ZoneMovedEvent : EventArgs { public int zoneIndex; public _IMpsViewerEvents_ZoneMovedEvent(int zoneIndex) { this.zoneIndex = zoneIndex; } }
    public class _IMpsViewerEvents_ZoneResizedEvent : EventArgs { public int zoneIndex; public _IMpsViewerEvents_ZoneResizedEvent(int zoneIndex) { this.zoneIndex = zoneIndex; } }
    public class _IMpsViewerEvents_ZoneSelectionChangedEvent : EventArgs
    {
        public int zoneIndex; public bool bSelected;
        public _IMpsViewerEvents_ZoneSelectionChangedEvent(int zoneIndex, bool bSelected) { this.zoneIndex = zoneIndex; this.bSelected = bSelected; }
    }

    /// <summary>A rectangle on the page in image pixels; colours are OLE colours (0x00BBGGRR).</summary>
    public class MpsSelectionZone
    {
        internal readonly AxMpsViewer Owner;
        internal Rectangle Bounds;
        internal MpsSelectionZone(AxMpsViewer Owner, Rectangle Bounds) { this.Owner = Owner; this.Bounds = Bounds; }
        private T Changed<T>(T Value) { Owner.Invalidate(); return Value; }
        private uint m_BackgroundColor = 0xFFFF00, m_BorderColor = 0xFF0000, m_TextBackColor = 0xFFFFFF;
        private bool m_BorderVisible = true, m_TextVisible = true, m_Transparent = true;
        private int m_BorderWidth = 1; private string m_Text = "";
        public uint BackgroundColor { get => m_BackgroundColor; set => m_BackgroundColor = Changed(value); }
        public uint BorderColor { get => m_BorderColor; set => m_BorderColor = Changed(value); }
        public uint TextBackColor { get => m_TextBackColor; set => m_TextBackColor = Changed(value); }
        public bool BorderVisible { get => m_BorderVisible; set => m_BorderVisible = Changed(value); }
        public bool TextVisible { get => m_TextVisible; set => m_TextVisible = Changed(value); }
        public bool Transparent { get => m_Transparent; set => m_Transparent = Changed(value); }
        public int BorderWidth { get => m_BorderWidth; set => m_BorderWidth = Changed(value); }
        public string Text { get => m_Text; set => m_Text = Changed(value); }
        public string StringTag { get; set; }
    }

    public interface IMpsSelectionZones
    {
        int Count { get; }
        MpsSelectionZone this[int Index] { get; }
        MpsSelectionZone Append(int Left, int Top, int Width, int Height, string Text);
        void Clear();
    }

    internal class MpsSelectionZones : List<MpsSelectionZone>, IMpsSelectionZones
    {
        private readonly AxMpsViewer m_Owner;
        internal MpsSelectionZones(AxMpsViewer Owner) { m_Owner = Owner; }
        public MpsSelectionZone Append(int Left, int Top, int Width, int Height, string Text)
        {
            var z = new MpsSelectionZone(m_Owner, new Rectangle(Left, Top, Width, Height)) { Text = Text ?? "" };
            Add(z);
            m_Owner.OnZoneAdded(Count - 1);
            return z;
        }
        public new void Clear() { base.Clear(); m_Owner.Invalidate(); }
    }

    /// <summary>Resolution of the shown image in dots per inch.</summary>
    public class MpsDocProps
    {
        private readonly AxMpsViewer m_Owner;
        internal MpsDocProps(AxMpsViewer Owner) { m_Owner = Owner; }
        public int XRes => (int)Math.Round(m_Owner.Image?.HorizontalResolution ?? 0);
        public int YRes => (int)Math.Round(m_Owner.Image?.VerticalResolution ?? 0);
    }

    public class AxMpsViewer : ScrollableControl, ISupportInitialize
    {
        private object m_Document;
        private int m_DisplayPage;
        private float m_Zoom = 1;
        private MpsZoomMode? m_ZoomMode = MpsZoomMode.mpsZoomBestFit;
        private readonly MpsSelectionZones m_Zones;
        private int m_Selected = -1, m_Drag = -1;
        private Point m_DragStart; private Rectangle m_DragOrigin; private bool m_Resize, m_Inserting;
        internal Image Image;

        public event EventHandler<_IMpsViewerEvents_KeyDownEvent> KeyDownEvent;
        public event EventHandler<_IMpsViewerEvents_MouseDownEvent> MouseDownEvent;
        public event EventHandler<_IMpsViewerEvents_MouseMoveEvent> MouseMoveEvent;
        public event EventHandler<_IMpsViewerEvents_ZoneAddedEvent> ZoneAdded;
        public event EventHandler<_IMpsViewerEvents_ZoneDeletedEvent> ZoneDeleted;
        public event EventHandler<_IMpsViewerEvents_ZoneMovedEvent> ZoneMoved;
        public event EventHandler<_IMpsViewerEvents_ZoneResizedEvent> ZoneResized;
        public event EventHandler<_IMpsViewerEvents_ZoneSelectionChangedEvent> ZoneSelectionChanged;

        public AxMpsViewer()
        {
            m_Zones = new MpsSelectionZones(this);
            DocProps = new MpsDocProps(this);
            AutoScroll = true;
            BackColor = SystemColors.AppWorkspace;
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.Selectable, true);
        }

        internal void OnZone<T>(EventHandler<T> Handler, T Args) { Invalidate(); Handler?.Invoke(this, Args); }
        internal void OnZoneAdded(int Index) => OnZone(ZoneAdded, new _IMpsViewerEvents_ZoneAddedEvent(Index));

        // The form designer hands the ActiveX state blob of the original control: it is accepted and ignored.
        [Browsable(false)] public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        public new bool RightToLeft { get => base.RightToLeft == System.Windows.Forms.RightToLeft.Yes; set => base.RightToLeft = value ? System.Windows.Forms.RightToLeft.Yes : System.Windows.Forms.RightToLeft.No; }

        public bool AllowInsert { get; set; }
        public bool AllowDeletion { get; set; }
        public bool AllowMove { get; set; }
        public bool AllowResize { get; set; }
        public bool AllowSelection { get; set; }
        public MpsDocProps DocProps { get; }
        public IMpsSelectionZones Zones => m_Zones;

        /// <summary>An image, an image file name, or an engine object holding its image or naming its image file (Filename).</summary>
        public object Document
        {
            get => m_Document;
            set { m_Document = value; m_DisplayPage = 0; LoadImage(); }
        }
        public int DisplayPage { get => m_DisplayPage; set { m_DisplayPage = value; LoadImage(); } }

        private void LoadImage()
        {
            const System.Reflection.BindingFlags Flags = System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.IgnoreCase;
            var props = m_Document?.GetType().GetProperties(Flags);
            Image = m_Document as Image ?? props?.FirstOrDefault(p => typeof(Image).IsAssignableFrom(p.PropertyType) && p.GetIndexParameters().Length == 0)?.GetValue(m_Document) as Image;
            if (Image == null && m_Document != null)
            {
                string file = m_Document as string ?? m_Document.GetType().GetProperty("Filename", Flags)?.GetValue(m_Document) as string;
                // A document the viewer cannot draw (such as a PDF) shows an empty page.
                try { if (File.Exists(file)) Image = Image.FromStream(new MemoryStream(File.ReadAllBytes(file))); } catch (ArgumentException) { }
            }
            if (Image != null && m_DisplayPage > 0 && m_DisplayPage < Image.GetFrameCount(FrameDimension.Page)) Image.SelectActiveFrame(FrameDimension.Page, m_DisplayPage);
            m_Selected = -1;
            Relayout();
        }

        public void Clear() { m_Document = null; Image = null; m_Zones.Clear(); m_Selected = -1; Relayout(); }

        public MpsZoomMode ZoomMode { get => m_ZoomMode ?? MpsZoomMode.mpsZoomBestFit; set { m_ZoomMode = value; Relayout(); } }
        public void ZoomIn() { m_Zoom *= 1.25f; m_ZoomMode = null; Relayout(); }
        public void ZoomOut() { m_Zoom /= 1.25f; m_ZoomMode = null; Relayout(); }

        private void Relayout()
        {
            if (Image != null && m_ZoomMode != null)
            {
                float w = (float)ClientSize.Width / Image.Width, h = (float)ClientSize.Height / Image.Height;
                m_Zoom = Math.Max(0.01f, m_ZoomMode == MpsZoomMode.mpsZoomBestFit ? Math.Min(w, h) : w);
            }
            AutoScrollMinSize = Image == null ? Size.Empty : new Size((int)(Image.Width * m_Zoom), (int)(Image.Height * m_Zoom));
            Invalidate();
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (m_ZoomMode != null) Relayout(); }

        public int ScrollOffsetX => -AutoScrollPosition.X;
        public int ScrollOffsetY => -AutoScrollPosition.Y;
        public void ScrollTo(int X, int Y) => AutoScrollPosition = new Point(X, Y);

        /// <summary>Scrolls so that the page rectangle and the margin around it (in pixels of the page) are in view.</summary>
        public void MakeRectangleVisible(int Left, int Top, int Width, int Height, int Margin)
        {
            Rectangle r = ToClient(Rectangle.Inflate(new Rectangle(Left, Top, Width, Height), Margin, Margin));
            int x = ScrollOffsetX, y = ScrollOffsetY;
            if (r.Right > ClientSize.Width) x += r.Right - ClientSize.Width;
            if (r.Left < 0 || r.Width > ClientSize.Width) x = ScrollOffsetX + r.Left;
            if (r.Bottom > ClientSize.Height) y += r.Bottom - ClientSize.Height;
            if (r.Top < 0 || r.Height > ClientSize.Height) y = ScrollOffsetY + r.Top;
            ScrollTo(x, y);
        }

        /// <summary>Turns a point of the control into a point of the page image.</summary>
        public void Client2Doc(ref int X, ref int Y)
        {
            X = (int)((X - AutoScrollPosition.X) / m_Zoom);
            Y = (int)((Y - AutoScrollPosition.Y) / m_Zoom);
        }
        private Rectangle ToClient(Rectangle r) =>
            new Rectangle((int)(r.X * m_Zoom) + AutoScrollPosition.X, (int)(r.Y * m_Zoom) + AutoScrollPosition.Y, (int)(r.Width * m_Zoom), (int)(r.Height * m_Zoom));
        private int ZoneAt(Point p)
        {
            for (int i = m_Zones.Count - 1; i >= 0; i--) if (ToClient(m_Zones[i].Bounds).Contains(p)) return i;
            return -1;
        }
        private void Select(int Index)
        {
            if (Index == m_Selected) return;
            int old = m_Selected;
            m_Selected = Index;
            if (old >= 0) OnZone(ZoneSelectionChanged, new _IMpsViewerEvents_ZoneSelectionChangedEvent(old, false));
            if (Index >= 0) OnZone(ZoneSelectionChanged, new _IMpsViewerEvents_ZoneSelectionChangedEvent(Index, true));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (Image == null) return;
            e.Graphics.DrawImage(Image, new Rectangle(AutoScrollPosition, AutoScrollMinSize));
            for (int i = 0; i < m_Zones.Count; i++)
            {
                MpsSelectionZone z = m_Zones[i];
                Rectangle r = ToClient(z.Bounds);
                using (var b = new SolidBrush(Color.FromArgb(z.Transparent ? 96 : 255, ColorTranslator.FromOle((int)z.BackgroundColor))))
                    e.Graphics.FillRectangle(b, r);
                if (z.BorderVisible || i == m_Selected)
                    using (var p = new Pen(ColorTranslator.FromOle((int)z.BorderColor), Math.Max(1, z.BorderWidth)) { DashStyle = i == m_Selected ? DashStyle.Dash : DashStyle.Solid })
                        e.Graphics.DrawRectangle(p, r);
                if (z.TextVisible && z.Text.Length > 0)
                {
                    Size s = TextRenderer.MeasureText(z.Text, Font);
                    TextRenderer.DrawText(e.Graphics, z.Text, Font, new Point(r.Left, r.Top - s.Height), Color.Black, ColorTranslator.FromOle((int)z.TextBackColor));
                }
            }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            KeyDownEvent?.Invoke(this, new _IMpsViewerEvents_KeyDownEvent((short)e.KeyValue));
            if (e.KeyCode == Keys.Delete && AllowDeletion && m_Selected >= 0)
            {
                int i = m_Selected;
                m_Selected = -1;
                m_Zones.RemoveAt(i);
                OnZone(ZoneDeleted, new _IMpsViewerEvents_ZoneDeletedEvent(i));
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            MouseDownEvent?.Invoke(this, new _IMpsViewerEvents_MouseDownEvent((short)(e.Button == MouseButtons.Left ? 1 : e.Button == MouseButtons.Right ? 2 : 4), e.X, e.Y));
            if (e.Button != MouseButtons.Left) return;
            int i = ZoneAt(e.Location);
            if (AllowSelection) Select(i);
            m_DragStart = e.Location;
            m_Drag = i;
            m_Inserting = i < 0 && AllowInsert && Image != null;
            if (i >= 0)
            {
                m_DragOrigin = m_Zones[i].Bounds;
                Rectangle r = ToClient(m_DragOrigin);
                m_Resize = AllowResize && Math.Abs(e.X - r.Right) < 6 && Math.Abs(e.Y - r.Bottom) < 6;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            MouseMoveEvent?.Invoke(this, new _IMpsViewerEvents_MouseMoveEvent(e.X, e.Y, ZoneAt(e.Location)));
            if (m_Drag < 0 || e.Button != MouseButtons.Left) return;
            int dx = (int)((e.X - m_DragStart.X) / m_Zoom), dy = (int)((e.Y - m_DragStart.Y) / m_Zoom);
            if (m_Resize) m_Zones[m_Drag].Bounds.Size = new Size(Math.Max(1, m_DragOrigin.Width + dx), Math.Max(1, m_DragOrigin.Height + dy));
            else if (AllowMove) m_Zones[m_Drag].Bounds.Location = new Point(m_DragOrigin.X + dx, m_DragOrigin.Y + dy);
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (m_Inserting && e.Location != m_DragStart)
            {
                int x0 = m_DragStart.X, y0 = m_DragStart.Y, x1 = e.X, y1 = e.Y;
                Client2Doc(ref x0, ref y0); Client2Doc(ref x1, ref y1);
                m_Zones.Append(Math.Min(x0, x1), Math.Min(y0, y1), Math.Abs(x1 - x0), Math.Abs(y1 - y0), "");
            }
            else if (m_Drag >= 0 && m_Zones[m_Drag].Bounds != m_DragOrigin)
            {
                if (m_Resize) OnZone(ZoneResized, new _IMpsViewerEvents_ZoneResizedEvent(m_Drag));
                else OnZone(ZoneMoved, new _IMpsViewerEvents_ZoneMovedEvent(m_Drag));
            }
            m_Drag = -1; m_Inserting = false;
        }
    }
}
