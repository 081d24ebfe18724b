// Stand-in for the Infragistics controls: explorer bar, tab control, status bar, progress bar, tool tips, data source,
// formatted text editor and the scroll bar enum, each on the nearest WinForms control.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinScrollBar
{
    public enum ScrollBarDisplayStyle { Always, WhenNeeded, Never }
}

namespace Infragistics.Win.FormattedLinkLabel
{
    /// <summary>Shows its value, text with markup such as &lt;b&gt; and &amp;nbsp;, as plain read-only text.</summary>
    public class UltraFormattedTextEditor : TextBox
    {
        object value;
        public UltraFormattedTextEditor() { ReadOnly = true; Multiline = true; BorderStyle = BorderStyle.None; }
        /// <summary>
        /// Only plain text is shown here: tags are dropped and entities decoded, so the bold, links
        /// and other formatting that Infragistics renders are lost.
        /// </summary>
        public object Value { get { return value; } set { this.value = value; Text = PlainText(value); } }
        internal static string PlainText(object markup)
        {
            if (markup == null || markup == DBNull.Value) return "";
            string s = System.Text.RegularExpressions.Regex.Replace(markup.ToString(), "<br\\s*/?>", Environment.NewLine, System.Text.RegularExpressions.RegexOptions.IgnoreCase);
            return System.Net.WebUtility.HtmlDecode(System.Text.RegularExpressions.Regex.Replace(s, "<[^>]*>", ""));
        }
        public UltraWinScrollBar.ScrollBarDisplayStyle ScrollBarDisplayStyle
        {
            // Always and WhenNeeded both give a vertical bar here and read back as WhenNeeded,
            // unlike Infragistics, which keeps the two apart.
            get { return ScrollBars == ScrollBars.None ? UltraWinScrollBar.ScrollBarDisplayStyle.Never : UltraWinScrollBar.ScrollBarDisplayStyle.WhenNeeded; }
            set { ScrollBars = value == UltraWinScrollBar.ScrollBarDisplayStyle.Never ? ScrollBars.None : ScrollBars.Vertical; }
        }
    }
}

namespace Infragistics.Win.UltraWinProgressBar
{
    public class UltraProgressBar : ProgressBar
    {
        /// <summary>
        /// The appearance is only stored and changes nothing drawn, unlike Infragistics, which
        /// applies it to the bar.
        /// </summary>
        public Appearance Appearance { get; set; }
    }
}

namespace Infragistics.Win.UltraWinStatusBar
{
    public enum PanelSizingMode { Fixed, Automatic, Spring, Adjustable }

    public class UltraStatusPanel : ToolStripStatusLabel
    {
        PanelSizingMode sizingMode;
        public string Key { get; set; }
        public PanelSizingMode SizingMode
        {
            get { return sizingMode; }
            set { sizingMode = value; Spring = value == PanelSizingMode.Spring; AutoSize = value != PanelSizingMode.Fixed; TextAlign = ContentAlignment.MiddleLeft; }
        }
    }

    public class UltraStatusPanelsCollection : IEnumerable
    {
        readonly ToolStripItemCollection items;
        internal UltraStatusPanelsCollection(ToolStripItemCollection items) { this.items = items; }
        public int Count { get { return items.Count; } }
        public UltraStatusPanel this[int index] { get { return (UltraStatusPanel)items[index]; } }
        public UltraStatusPanel this[string key] { get { foreach (UltraStatusPanel p in items) if (p.Key == key) return p; throw new ArgumentException("Key not found: " + key); } }
        public void AddRange(UltraStatusPanel[] panels) { items.RemoveByKey(UltraStatusBar.TextKey); items.AddRange(panels); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class UltraStatusBar : StatusStrip
    {
        internal const string TextKey = "\0text";
        public UltraStatusBar() { SizingGrip = false; }
        public UltraStatusPanelsCollection Panels { get { return new UltraStatusPanelsCollection(Items); } }
        /// <summary>A bar without panels shows its Text.</summary>
        public override string Text
        {
            get { return base.Text; }
            set
            {
                base.Text = value;
                if (Items.Count > 0 && !Items.ContainsKey(TextKey)) return;
                if (!Items.ContainsKey(TextKey)) Items.Add(new ToolStripStatusLabel { Name = TextKey, Spring = true, TextAlign = ContentAlignment.MiddleLeft });
                Items[TextKey].Text = value;
            }
        }
    }
}

namespace Infragistics.Win.UltraWinToolTip
{
    public class UltraToolTipInfo
    {
        public string ToolTipText { get; set; }
        public string ToolTipTitle { get; set; }
        public ToolTipImage ToolTipImage { get; set; }
    }

    /// <summary>Tool tips with title and icon, shown by a WinForms ToolTip.</summary>
    public class UltraToolTipManager : Component
    {
        readonly ToolTip tip = new ToolTip();
        readonly Dictionary<Control, UltraToolTipInfo> infos = new Dictionary<Control, UltraToolTipInfo>();
        Control shown;
        public UltraToolTipManager() { }
        public UltraToolTipManager(IContainer container) { if (container != null) container.Add(this); }
        public int AutoPopDelay { get { return tip.AutoPopDelay; } set { tip.AutoPopDelay = value; } }
        public int InitialDelay { get { return tip.InitialDelay; } set { tip.InitialDelay = value; } }
        /// <summary>
        /// ContainingControl and DisplayStyle are only stored, so the tip looks the same whatever
        /// style is set, unlike Infragistics, where the style sets its look.
        /// </summary>
        public Control ContainingControl { get; set; }
        public ToolTipDisplayStyle DisplayStyle { get; set; }
        public void SetUltraToolTip(Control control, UltraToolTipInfo info)
        {
            infos[control] = info;
            tip.SetToolTip(control, info == null ? null : info.ToolTipText);
        }
        public void ShowToolTip(Control control)
        {
            UltraToolTipInfo info;
            if (!infos.TryGetValue(control, out info) || info == null) return;
            tip.ToolTipTitle = info.ToolTipTitle ?? "";
            tip.ToolTipIcon = info.ToolTipImage == ToolTipImage.Info ? ToolTipIcon.Info : info.ToolTipImage == ToolTipImage.Warning ? ToolTipIcon.Warning : info.ToolTipImage == ToolTipImage.Error ? ToolTipIcon.Error : ToolTipIcon.None;
            tip.Show(info.ToolTipText ?? "", control, 0, control.Height, AutoPopDelay > 0 ? AutoPopDelay : 5000);
            shown = control;
        }
        public void HideToolTip() { if (shown != null) tip.Hide(shown); shown = null; }
        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }
}

namespace Infragistics.Win.UltraWinDataSource
{
    public class UltraDataColumn
    {
        public UltraDataColumn(string key) { Key = key; DataType = typeof(string); }
        public string Key { get; private set; }
        public Type DataType { get; set; }
        public DefaultableBoolean ReadOnly { get; set; }
    }

    public class UltraDataColumnsCollection : IEnumerable
    {
        readonly UltraDataSource owner;
        internal readonly List<UltraDataColumn> List = new List<UltraDataColumn>();
        internal UltraDataColumnsCollection(UltraDataSource owner) { this.owner = owner; }
        public int Count { get { return List.Count; } }
        public void AddRange(object[] columns) { foreach (UltraDataColumn c in columns) List.Add(c); owner.Rebuild(); }
        public IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }

    public class UltraDataBand
    {
        readonly UltraDataColumnsCollection columns;
        internal UltraDataBand(UltraDataSource owner) { columns = new UltraDataColumnsCollection(owner); }
        public UltraDataColumnsCollection Columns { get { return columns; } }
    }

    public class UltraDataRowsCollection
    {
        readonly UltraDataSource owner;
        internal UltraDataRowsCollection(UltraDataSource owner) { this.owner = owner; }
        public int Count { get { return owner.Table.Rows.Count; } }
        /// <summary>
        /// Rows here are DataRow objects of an inner DataTable, unlike Infragistics, whose Rows.Add
        /// returns its own data row type.
        /// </summary>
        public DataRow Add(object[] values) { return owner.Table.Rows.Add(values); }
        public void Clear() { owner.Table.Rows.Clear(); }
    }

    /// <summary>An in-memory table of the band's columns, bound through IListSource.</summary>
    public class UltraDataSource : Component, IListSource, ISupportInitialize
    {
        internal readonly DataTable Table = new DataTable("Band 0");
        readonly UltraDataBand band;
        readonly UltraDataRowsCollection rows;
        public UltraDataSource() { band = new UltraDataBand(this); rows = new UltraDataRowsCollection(this); }
        public UltraDataSource(IContainer container) : this() { if (container != null) container.Add(this); }
        public UltraDataBand Band { get { return band; } }
        public UltraDataRowsCollection Rows { get { return rows; } }
        internal void Rebuild()
        {
            foreach (UltraDataColumn c in band.Columns)
                if (!Table.Columns.Contains(c.Key)) Table.Columns.Add(c.Key, c.DataType ?? typeof(string)).ReadOnly = c.ReadOnly == DefaultableBoolean.True;
        }
        public bool ContainsListCollection { get { return false; } }
        public IList GetList() { return Table.DefaultView; }
        public void BeginInit() { }
        public void EndInit() { Rebuild(); }
    }
}

namespace Infragistics.Win.UltraWinTabControl
{
    public enum ViewStyle { Default, Standard, Office2003 }

    public class UltraTabPageControl : TabPage { }

    /// <summary>Controls shown on every tab; it is not a tab itself.</summary>
    public class UltraTabSharedControlsPage : UltraTabPageControl { }

    public class UltraTab
    {
        UltraTabPageControl page;
        string text;
        bool enabled = true;
        public UltraTab() { }
        /// <summary>
        /// The argument is ignored and no page is made, so TabPage stays null until set, unlike
        /// Infragistics, where true allocates a page.
        /// </summary>
        public UltraTab(bool allocatePage) { }
        internal UltraTabControl Owner;
        public string ForceApplyResources { get; set; }
        public UltraTabPageControl TabPage { get { return page; } set { page = value; if (page != null && text != null) page.Text = text; } }
        public string Text { get { return page != null ? page.Text : text; } set { text = value; if (page != null) page.Text = value; } }
        public bool Enabled { get { return enabled; } set { enabled = value; if (page != null) page.Enabled = value; } }
        public int Index { get { return Owner == null ? -1 : Owner.Tabs.IndexOf(this); } }
        public bool Selected { get { return Owner != null && Owner.SelectedTab == this; } set { if (value && Owner != null) Owner.SelectedTab = this; } }
    }

    public class UltraTabsCollection : IEnumerable
    {
        readonly UltraTabControl owner;
        readonly List<UltraTab> list = new List<UltraTab>();
        internal UltraTabsCollection(UltraTabControl owner) { this.owner = owner; }
        public int Count { get { return list.Count; } }
        public UltraTab this[int index] { get { return list[index]; } }
        /// <summary>
        /// Tabs are only recorded, and their pages get no header unless they are added to the
        /// control's Controls, whereas Infragistics shows each added tab.
        /// </summary>
        public void AddRange(UltraTab[] tabs) { foreach (UltraTab t in tabs) { t.Owner = owner; list.Add(t); } }
        public int IndexOf(UltraTab tab) { return list.IndexOf(tab); }
        internal UltraTab ForPage(TabPage page) { return list.Find(t => t.TabPage == page); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class SelectedTabChangedEventArgs : EventArgs
    {
        public SelectedTabChangedEventArgs(UltraTab tab) { Tab = tab; }
        public UltraTab Tab { get; private set; }
    }
    public delegate void SelectedTabChangedEventHandler(object sender, SelectedTabChangedEventArgs e);

    public class UltraTabControl : TabControl, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        readonly UltraTabsCollection tabs;
        public UltraTabControl() { tabs = new UltraTabsCollection(this); }
        public UltraTabsCollection Tabs { get { return tabs; } }
        public UltraTabSharedControlsPage SharedControlsPage { get; set; }
        /// <summary>
        /// ShowTabListButton and ViewStyle are only stored and change nothing drawn.
        /// </summary>
        public DefaultableBoolean ShowTabListButton { get; set; }
        public ViewStyle ViewStyle { get; set; }
        public new UltraTab SelectedTab
        {
            get { return base.SelectedTab == null ? null : tabs.ForPage(base.SelectedTab); }
            set { if (value != null && value.TabPage != null) base.SelectedTab = value.TabPage; }
        }
        public event SelectedTabChangedEventHandler SelectedTabChanged;
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            UltraTab t = e.TabPage == null ? null : tabs.ForPage(e.TabPage);
            if (t != null && !t.Enabled) e.Cancel = true;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedTabChanged != null) SelectedTabChanged(this, new SelectedTabChangedEventArgs(SelectedTab));
        }
        protected override Control.ControlCollection CreateControlsInstance() { return new TabControls(this); }
        class TabControls : TabControl.ControlCollection
        {
            public TabControls(TabControl owner) : base(owner) { }
            /// <summary>
            /// The shared controls page is dropped when added, so its controls never show, unlike
            /// Infragistics, which shows them on every tab.
            /// </summary>
            public override void Add(Control value) { if (!(value is UltraTabSharedControlsPage)) base.Add(value); }
        }
    }
}

namespace Infragistics.Win.UltraWinExplorerBar
{
    public enum ItemDragStyle { Default, None, Show }
    public enum ItemStyle { Default, Button, Label, SeparatorWithText }

    public class ItemSettings
    {
        readonly UltraWinToolbars.AppearanceHolder appearancesSmall = new UltraWinToolbars.AppearanceHolder();
        /// <summary>
        /// Drag, edit, hot tracking, indent and default image settings are only stored, so items
        /// cannot be dragged or edited here.
        /// </summary>
        public ItemDragStyle AllowDragCopy { get; set; }
        public ItemDragStyle AllowDragMove { get; set; }
        public DefaultableBoolean AllowEdit { get; set; }
        public UltraWinToolbars.AppearanceHolder AppearancesSmall { get { return appearancesSmall; } }
        DefaultableBoolean enabled;
        internal Control Owner;
        /// <summary>
        /// Only an item's own settings reach its link, because Enabled set on a group's or the
        /// bar's item settings has no Owner and changes nothing, unlike Infragistics, where an
        /// item's Default values come from its group and then the bar.
        /// </summary>
        public DefaultableBoolean Enabled { get { return enabled; } set { enabled = value; if (Owner != null) Owner.Enabled = value != DefaultableBoolean.False; } }
        public DefaultableBoolean HotTracking { get; set; }
        public int Indent { get; set; }
        public ItemStyle Style { get; set; }
        public DefaultableBoolean UseDefaultImage { get; set; }
    }

    public class GroupSettings
    {
        public DefaultableBoolean AllowDrag { get; set; }
        public DefaultableBoolean AllowItemDrop { get; set; }
    }

    /// <summary>An item: a link in its group's panel.</summary>
    public class UltraExplorerBarItem
    {
        readonly ItemSettings settings = new ItemSettings();
        internal readonly LinkLabel Link = new LinkLabel { AutoSize = true, LinkBehavior = LinkBehavior.HoverUnderline, ImageAlign = ContentAlignment.MiddleLeft, TextAlign = ContentAlignment.MiddleLeft };
        bool visible = true;
        public UltraExplorerBarItem() { settings.Owner = Link; }
        internal UltraExplorerBarGroup Group;
        public string Key { get; set; }
        public string Text { get { return Link.Text; } set { Link.Text = value; } }
        public bool Visible { get { return visible; } set { visible = value; Link.Visible = value; } }
        public ItemSettings Settings { get { return settings; } }
    }

    public class UltraExplorerBarItemsCollection : IEnumerable
    {
        readonly List<UltraExplorerBarItem> list = new List<UltraExplorerBarItem>();
        readonly UltraExplorerBarGroup group;
        internal UltraExplorerBarItemsCollection(UltraExplorerBarGroup group) { this.group = group; }
        public int Count { get { return list.Count; } }
        public UltraExplorerBarItem this[int index] { get { return list[index]; } }
        public UltraExplorerBarItem this[string key] { get { return list.Find(i => i.Key == key); } }
        public void AddRange(UltraExplorerBarItem[] items) { foreach (UltraExplorerBarItem i in items) { i.Group = group; list.Add(i); } group.Rebuild(); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    /// <summary>A group: a caption over a panel of its items.</summary>
    public class UltraExplorerBarGroup
    {
        readonly UltraExplorerBarItemsCollection items;
        readonly ItemSettings itemSettings = new ItemSettings();
        readonly GroupSettings settings = new GroupSettings();
        /// <summary>
        /// Clicking a caption does nothing, so groups cannot be collapsed, unlike Infragistics,
        /// where a group header expands and collapses its group.
        /// </summary>
        internal readonly Label Caption = new Label { Dock = DockStyle.Top, Font = new Font(Control.DefaultFont, FontStyle.Bold), Height = 22, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
        internal readonly FlowLayoutPanel Panel = new FlowLayoutPanel { Dock = DockStyle.Top, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, Padding = new Padding(6, 4, 4, 8) };
        public UltraExplorerBarGroup() { items = new UltraExplorerBarItemsCollection(this); }
        internal UltraExplorerBar Bar;
        public string Key { get; set; }
        public string Text { get { return Caption.Text; } set { Caption.Text = value; } }
        bool visible = true;
        public bool Visible { get { return visible; } set { visible = value; Caption.Visible = value; Panel.Visible = value; } }
        public UltraExplorerBarItemsCollection Items { get { return items; } }
        public ItemSettings ItemSettings { get { return itemSettings; } }
        public GroupSettings Settings { get { return settings; } }
        internal void Rebuild() { if (Bar != null) Bar.Rebuild(); }
    }

    public class UltraExplorerBarGroupsCollection : IEnumerable
    {
        readonly List<UltraExplorerBarGroup> list = new List<UltraExplorerBarGroup>();
        readonly UltraExplorerBar bar;
        internal UltraExplorerBarGroupsCollection(UltraExplorerBar bar) { this.bar = bar; }
        public int Count { get { return list.Count; } }
        public UltraExplorerBarGroup this[int index] { get { return list[index]; } }
        public UltraExplorerBarGroup this[string key] { get { return list.Find(g => g.Key == key); } }
        public void AddRange(UltraExplorerBarGroup[] groups) { foreach (UltraExplorerBarGroup g in groups) { g.Bar = bar; list.Add(g); } bar.Rebuild(); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class ItemEventArgs : EventArgs
    {
        public ItemEventArgs(UltraExplorerBarItem item) { Item = item; }
        public UltraExplorerBarItem Item { get; private set; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemEventArgs e);

    /// <summary>A panel of groups, each a caption over a column of item links; clicking a link raises ItemClick.</summary>
    public class UltraExplorerBar : Panel, ISupportInitialize
    {
        readonly UltraExplorerBarGroupsCollection groups;
        readonly ItemSettings itemSettings = new ItemSettings();
        readonly GroupSettings groupSettings = new GroupSettings();
        public UltraExplorerBar() { groups = new UltraExplorerBarGroupsCollection(this); AutoScroll = true; BackColor = SystemColors.Window; }
        public UltraExplorerBarGroupsCollection Groups { get { return groups; } }
        public ItemSettings ItemSettings { get { return itemSettings; } }
        public GroupSettings GroupSettings { get { return groupSettings; } }
        public ImageList ImageListLarge { get; set; }
        public ImageList ImageListSmall { get; set; }
        /// <summary>
        /// Large images, group reordering and the default context menu are only stored and have no
        /// effect.
        /// </summary>
        public bool NavigationAllowGroupReorder { get; set; }
        public bool ShowDefaultContextMenu { get; set; }
        public event ItemClickEventHandler ItemClick;
        public void BeginInit() { }
        public void EndInit() { Rebuild(); }

        internal void Rebuild()
        {
            SuspendLayout();
            Controls.Clear();
            for (int n = groups.Count - 1; n >= 0; n--)
            {
                UltraExplorerBarGroup g = groups[n];
                g.Panel.Controls.Clear();
                foreach (UltraExplorerBarItem item in g.Items)
                {
                    UltraExplorerBarItem it = item;
                    item.Link.Image = ImageOf(item);
                    item.Link.Padding = new Padding(item.Link.Image == null ? 0 : item.Link.Image.Width + 2, 2, 0, 2);
                    bool separator = item.Settings.Style == ItemStyle.SeparatorWithText;
                    item.Link.LinkArea = separator ? new LinkArea(0, 0) : new LinkArea(0, int.MaxValue);
                    item.Link.Enabled = item.Settings.Enabled != DefaultableBoolean.False;
                    item.Link.Visible = item.Visible;
                    if (item.Link.Links.Count > 0) item.Link.Links[0].Enabled = !separator;
                    item.Link.Click -= LinkClick;
                    item.Link.Click += LinkClick;
                    g.Panel.Controls.Add(item.Link);
                }
                Controls.Add(g.Panel);
                Controls.Add(g.Caption);
            }
            ResumeLayout();
        }

        void LinkClick(object sender, EventArgs e)
        {
            foreach (UltraExplorerBarGroup g in groups)
                foreach (UltraExplorerBarItem i in g.Items)
                    if (i.Link == sender && i.Settings.Style != ItemStyle.SeparatorWithText && i.Settings.Enabled != DefaultableBoolean.False && ItemClick != null) ItemClick(this, new ItemEventArgs(i));
        }

        Image ImageOf(UltraExplorerBarItem item)
        {
            // The image falls back from the item to its group only, never to the bar's item
            // settings.
            object img = item.Settings.AppearancesSmall.Appearance.Image ?? (item.Group == null ? null : item.Group.ItemSettings.AppearancesSmall.Appearance.Image);
            if (img is Image) return (Image)img;
            if (img is int && ImageListSmall != null && (int)img >= 0 && (int)img < ImageListSmall.Images.Count) return ImageListSmall.Images[(int)img];
            return null;
        }
    }
}
