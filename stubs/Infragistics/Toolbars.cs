// Stand-in for the Infragistics controls: the toolbars manager (Infragistics.Win.UltraWinToolbars), which builds a MenuStrip or
// ToolStrips on its dock areas and context menus from its tools, and raises ToolClick when the user picks a tool.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinToolbars
{
    /// <summary>
    /// Tools are held by key in the manager's Tools, and each instance of a tool placed on a
    /// toolbar or popup menu is bound to that root tool. As a result, caption, enabled state, image
    /// and checked state set through any instance reach every WinForms item built for that key.
    /// EndInit, or setting DockWithinContainer outside initialization, disposes the previous strips
    /// and rebuilds them from the toolbars sorted by row and column; nothing is built while no
    /// container is set. Registered context menus are then rebuilt from their popup tools. A
    /// mouse-down or a matching shortcut key on the form raises BeforeToolActivate first; a click
    /// acts on its answer, toggling a state button within its option set or raising ToolClick.
    /// </summary>
    public enum DockedPosition { Top, Bottom, Left, Right, Floating }
    public enum DropDownArrowStyle { Standard, Segmented, SegmentedStateButton, None }
    public enum GrabHandleStyle { Default, None, Office2000 }
    public enum StateButtonMenuDisplayStyle { Default, DisplayCheckmark, DisplayToolImage }
    public enum ToolDisplayStyle { Default, ImageOnlyOnToolbars, TextOnlyAlways, ImageAndText }
    public enum ToolbarStyle { Default, OfficeXP, Office2003 }

    public class AppearanceHolder
    {
        Appearance appearance;
        internal event EventHandler Changed;
        public AppearanceHolder() { Appearance = new Appearance(); }
        public Appearance Appearance
        {
            get { return appearance; }
            set
            {
                if (appearance != null) appearance.ImageChanged -= OnChanged;
                appearance = value ?? new Appearance();
                appearance.ImageChanged += OnChanged;
                OnChanged(this, EventArgs.Empty);
            }
        }
        void OnChanged(object sender, EventArgs e) { if (Changed != null) Changed(this, e); }
    }

    /// <summary>What all instances of one tool (same key) share; each change shows on every item built for it.</summary>
    public class SharedProps
    {
        internal readonly List<ToolStripItem> Items = new List<ToolStripItem>();
        readonly AppearanceHolder small = new AppearanceHolder(), large = new AppearanceHolder();
        public SharedProps()
        {
            EventHandler showImage = delegate { foreach (ToolStripItem i in Items) i.Image = Image; };
            small.Changed += showImage; large.Changed += showImage;
        }
        string caption, toolTipText;
        bool enabled = true, visible = true;
        Shortcut shortcut;
        public AppearanceHolder AppearancesSmall { get { return small; } }
        public AppearanceHolder AppearancesLarge { get { return large; } }
        public string Category { get; set; }
        public string Caption { get { return caption; } set { caption = value; foreach (ToolStripItem i in Items) i.Text = value; } }
        public string ToolTipText { get { return toolTipText; } set { toolTipText = value; foreach (ToolStripItem i in Items) i.ToolTipText = value; } }
        public bool Enabled { get { return enabled; } set { enabled = value; foreach (ToolStripItem i in Items) i.Enabled = value; } }
        public bool Visible { get { return visible; } set { visible = value; foreach (ToolStripItem i in Items) i.Visible = value; } }
        public Shortcut Shortcut
        {
            get { return shortcut; }
            set { shortcut = value; foreach (ToolStripItem i in Items) if (i is ToolStripMenuItem) ((ToolStripMenuItem)i).ShortcutKeyDisplayString = ShortcutText; }
        }
        internal string ShortcutText { get { return shortcut == Shortcut.None ? null : new KeysConverter().ConvertToString((Keys)shortcut); } }
        internal Image Image { get { return (small.Appearance.Image ?? large.Appearance.Image) as Image; } }
    }

    public class InstanceProps
    {
        public bool IsFirstInGroup { get; set; }
    }

    /// <summary>A tool. The tool in the manager's Tools with the same key is the root: its SharedProps, Checked and Tools serve all instances.</summary>
    public abstract class ToolBase
    {
        readonly SharedProps sharedProps = new SharedProps();
        readonly InstanceProps instanceProps = new InstanceProps();
        internal ToolBase Root;
        internal UltraToolbarsManager Manager;
        protected ToolBase(string key) { Key = key; }
        public string Key { get; private set; }
        public SharedProps SharedProps { get { return Root != null && Root != this ? Root.SharedProps : sharedProps; } }
        public InstanceProps InstanceProps { get { return instanceProps; } }
        public string ForceApplyResources { get; set; }
        internal ToolBase RootOrSelf { get { return Root ?? this; } }
    }

    public class ButtonTool : ToolBase
    {
        public ButtonTool(string key) : base(key) { }
    }

    public class StateButtonTool : ToolBase
    {
        bool isChecked;
        public StateButtonTool(string key, string optionSetKey) : base(key) { OptionSetKey = optionSetKey; }
        public string OptionSetKey { get; set; }
        public StateButtonMenuDisplayStyle MenuDisplayStyle { get; set; }
        public bool Checked
        {
            get { return Root != null && Root != this ? ((StateButtonTool)Root).Checked : isChecked; }
            set { SetChecked(value, true); }
        }
        void SetChecked(bool value, bool click)
        {
            if (Root != null && Root != this) { ((StateButtonTool)Root).SetChecked(value, click); return; }
            bool changed = isChecked != value;
            isChecked = value;
            foreach (ToolStripItem i in SharedProps.Items)
            {
                if (i is ToolStripMenuItem) ((ToolStripMenuItem)i).Checked = value;
                else if (i is ToolStripButton) ((ToolStripButton)i).Checked = value;
            }
            if (value && !string.IsNullOrEmpty(OptionSetKey) && Manager != null)
                foreach (ToolBase t in Manager.Tools)
                    if (t != this && t is StateButtonTool && ((StateButtonTool)t).OptionSetKey == OptionSetKey) ((StateButtonTool)t).SetChecked(false, false);
            // As with the control, a change of the tool's state, by the user or in code, is a click on it.
            if (click && changed && Manager != null) Manager.OnToolClick(this);
        }
    }

    public class PopupMenuTool : ToolBase
    {
        readonly ToolsCollection tools = new ToolsCollection();
        public PopupMenuTool(string key) : base(key) { }
        public ToolsCollection Tools { get { return Root != null && Root != this ? ((PopupMenuTool)Root).Tools : tools; } }
        bool isChecked;
        public bool Checked
        {
            get { return Root != null && Root != this ? ((PopupMenuTool)Root).Checked : isChecked; }
            set
            {
                if (Root != null && Root != this) { ((PopupMenuTool)Root).Checked = value; return; }
                bool changed = isChecked != value;
                isChecked = value;
                if (changed && Manager != null) Manager.OnToolClick(this);
            }
        }
        public DropDownArrowStyle DropDownArrowStyle { get; set; }
    }

    public class ToolsCollection : IEnumerable
    {
        readonly List<ToolBase> list = new List<ToolBase>();
        internal event EventHandler Added;
        public int Count { get { return list.Count; } }
        public ToolBase this[int index] { get { return list[index]; } }
        public ToolBase this[string key] { get { ToolBase t = Find(key); if (t == null) throw new KeyNotFoundException(key); return t; } }
        public void AddRange(ToolBase[] tools) { list.AddRange(tools); if (Added != null) Added(this, EventArgs.Empty); }
        internal ToolBase Find(string key) { return list.Find(t => t.Key == key); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
    }

    public class OptionSet
    {
        public OptionSet(string key) { Key = key; }
        public string Key { get; private set; }
        public bool AllowAllUp { get; set; }
    }

    public class OptionSetCollection : List<OptionSet>
    {
        internal OptionSet Find(string key) { return Find(o => o.Key == key); }
    }

    /// <summary>
    /// Only GrabHandleStyle and ToolDisplayStyle are read in this stub. The docking, floating,
    /// hiding, customizing, border and fill-row settings are stored and ignored, unlike
    /// Infragistics, which applies them to the toolbar.
    /// </summary>
    public class ToolbarSettings
    {
        public DefaultableBoolean AllowCustomize { get; set; }
        public DefaultableBoolean AllowDockBottom { get; set; }
        public DefaultableBoolean AllowDockLeft { get; set; }
        public DefaultableBoolean AllowDockRight { get; set; }
        public DefaultableBoolean AllowDockTop { get; set; }
        public DefaultableBoolean AllowFloating { get; set; }
        public DefaultableBoolean AllowHiding { get; set; }
        public UIElementBorderStyle BorderStyleDocked { get; set; }
        public DefaultableBoolean FillEntireRow { get; set; }
        public GrabHandleStyle GrabHandleStyle { get; set; }
        public ToolDisplayStyle ToolDisplayStyle { get; set; }
    }

    public class UltraToolbar
    {
        readonly ToolsCollection tools = new ToolsCollection();
        readonly ToolbarSettings settings = new ToolbarSettings();
        public UltraToolbar(string key) { Key = key; }
        public string Key { get; private set; }
        public int DockedColumn { get; set; }
        public int DockedRow { get; set; }
        public DockedPosition DockedPosition { get; set; }
        public bool IsMainMenuBar { get; set; }
        public string KeyTip { get; set; }
        public string Text { get; set; }
        public ToolsCollection NonInheritedTools { get { return tools; } }
        public ToolbarSettings Settings { get { return settings; } }
    }

    public class UltraToolbarsCollection : List<UltraToolbar> { }

    /// <summary>The panel at one edge of the form that holds the toolbars docked there.</summary>
    public class UltraToolbarsDockArea : Panel
    {
        DockedPosition dockedPosition;
        UltraToolbarsManager manager;
        public UltraToolbarsDockArea() { AutoSize = true; AutoSizeMode = AutoSizeMode.GrowAndShrink; }
        public DockedPosition DockedPosition
        {
            get { return dockedPosition; }
            set { dockedPosition = value; Dock = value == DockedPosition.Top ? DockStyle.Top : value == DockedPosition.Bottom ? DockStyle.Bottom : value == DockedPosition.Left ? DockStyle.Left : DockStyle.Right; }
        }
        public UltraToolbarsManager ToolbarsManager
        {
            get { return manager; }
            set { manager = value; if (value != null && !value.DockAreas.Contains(this)) value.DockAreas.Add(this); }
        }
    }

    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(ToolBase tool) { Tool = tool; }
        public ToolBase Tool { get; private set; }
    }
    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

    public class CancelableToolEventArgs : CancelEventArgs
    {
        public CancelableToolEventArgs(ToolBase tool) { Tool = tool; }
        public ToolBase Tool { get; private set; }
    }
    public delegate void CancelableToolEventHandler(object sender, CancelableToolEventArgs e);

    public class BeforeDisplayCustomizeDialogEventArgs : CancelEventArgs { }
    public delegate void BeforeDisplayCustomizeDialogEventHandler(object sender, BeforeDisplayCustomizeDialogEventArgs e);
    public class BeforeToolbarListDropdownEventArgs : CancelEventArgs { }
    public delegate void BeforeToolbarListDropdownEventHandler(object sender, BeforeToolbarListDropdownEventArgs e);

    /// <summary>Holds the tools and toolbars of a form; at EndInit it builds them as WinForms strips and menus.</summary>
    public class UltraToolbarsManager : Component, ISupportInitialize
    {
        readonly ToolsCollection tools = new ToolsCollection();
        readonly UltraToolbarsCollection toolbars = new UltraToolbarsCollection();
        readonly OptionSetCollection optionSets = new OptionSetCollection();
        readonly Dictionary<Control, string> contextMenus = new Dictionary<Control, string>();
        readonly List<ToolStrip> strips = new List<ToolStrip>();
        internal readonly List<UltraToolbarsDockArea> DockAreas = new List<UltraToolbarsDockArea>();
        bool initializing, built, enabled = true;
        Control container;

        public UltraToolbarsManager() { tools.Added += delegate { BindRoots(); }; }
        public UltraToolbarsManager(IContainer container) : this() { if (container != null) container.Add(this); }

        public ToolsCollection Tools { get { return tools; } }
        public UltraToolbarsCollection Toolbars { get { return toolbars; } }
        public OptionSetCollection OptionSets { get { return optionSets; } }
        public int DesignerFlags { get; set; }
        public Type DockWithinContainerBaseType { get; set; }
        public int ShowFullMenusDelay { get; set; }
        /// <summary>
        /// In this stub Style is stored but has no effect on the built strips, unlike Infragistics,
        /// which draws its toolbars in the chosen style.
        /// </summary>
        public ToolbarStyle Style { get; set; }
        public Control DockWithinContainer
        {
            get { return container; }
            set
            {
                if (container is Form) ((Form)container).KeyDown -= ContainerKeyDown;
                container = value;
                if (container is Form) { ((Form)container).KeyPreview = true; ((Form)container).KeyDown += ContainerKeyDown; }
                if (!initializing) Build();
            }
        }
        public bool Enabled { get { return enabled; } set { enabled = value; foreach (ToolStrip s in strips) s.Enabled = value; } }

        public event ToolClickEventHandler ToolClick;
        public event CancelableToolEventHandler BeforeToolActivate;
        /// <summary>
        /// This stub never raises these two events, since it shows no customize dialog or toolbar
        /// list, unlike Infragistics, which raises them before showing those.
        /// </summary>
        public event BeforeDisplayCustomizeDialogEventHandler BeforeDisplayCustomizeDialog;
        public event BeforeToolbarListDropdownEventHandler BeforeToolbarListDropdown;

        public void BeginInit() { initializing = true; }
        public void EndInit() { initializing = false; Build(); }

        public void SetContextMenuUltra(Control control, string key)
        {
            contextMenus[control] = key;
            if (built) control.ContextMenuStrip = BuildContextMenu(key);
        }

        public void ShowPopup(string key) { ShowPopup(key, Control.MousePosition); }
        public void ShowPopup(string key, Point screenLocation)
        {
            ContextMenuStrip menu = BuildContextMenu(key);
            if (menu != null) menu.Show(screenLocation);
        }

        /// <summary>Gives each tool the root tool of its key: the one in Tools.</summary>
        void BindRoots()
        {
            foreach (ToolBase t in tools) { t.Root = null; t.Manager = this; }
            foreach (UltraToolbar tb in toolbars) Bind(tb.NonInheritedTools);
            foreach (ToolBase t in tools) if (t is PopupMenuTool) Bind(((PopupMenuTool)t).Tools);
        }
        void Bind(ToolsCollection instances)
        {
            foreach (ToolBase t in instances) { ToolBase root = tools.Find(t.Key); t.Root = root == t ? null : root; t.Manager = this; }
        }

        void Build()
        {
            if (container == null || initializing) return;
            BindRoots();
            foreach (ToolStrip s in strips) { if (s.Parent != null) s.Parent.Controls.Remove(s); s.Dispose(); }
            strips.Clear();
            foreach (ToolBase t in tools) t.SharedProps.Items.Clear();
            List<UltraToolbar> ordered = new List<UltraToolbar>(toolbars);
            ordered.Sort((a, b) => b.DockedRow != a.DockedRow ? b.DockedRow.CompareTo(a.DockedRow) : b.DockedColumn.CompareTo(a.DockedColumn));
            foreach (UltraToolbar tb in ordered)
            {
                ToolStrip strip = tb.IsMainMenuBar ? new MenuStrip() : new ToolStrip();
                strip.Text = tb.Text;
                strip.Enabled = enabled;
                strip.GripStyle = tb.Settings.GrabHandleStyle == GrabHandleStyle.None ? ToolStripGripStyle.Hidden : ToolStripGripStyle.Visible;
                AddItems(strip.Items, tb.NonInheritedTools, !tb.IsMainMenuBar, tb.Settings.ToolDisplayStyle);
                UltraToolbarsDockArea area = DockAreas.Find(a => a.DockedPosition == tb.DockedPosition);
                Control host = area ?? container;
                // A toolbar whose position is Floating is docked at the top in this stub, unlike
                // Infragistics, which shows it in a floating window.
                strip.Dock = tb.DockedPosition == DockedPosition.Bottom ? DockStyle.Bottom : tb.DockedPosition == DockedPosition.Left ? DockStyle.Left : tb.DockedPosition == DockedPosition.Right ? DockStyle.Right : DockStyle.Top;
                if (strip.Dock == DockStyle.Left || strip.Dock == DockStyle.Right) strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                host.Controls.Add(strip);
                if (tb.IsMainMenuBar && container is Form) ((Form)container).MainMenuStrip = (MenuStrip)strip;
                strips.Add(strip);
            }
            built = true;
            foreach (KeyValuePair<Control, string> cm in contextMenus) cm.Key.ContextMenuStrip = BuildContextMenu(cm.Value);
        }

        ContextMenuStrip BuildContextMenu(string key)
        {
            PopupMenuTool popup = tools.Find(key) as PopupMenuTool;
            if (popup == null) return null;
            BindRoots();
            ContextMenuStrip menu = new ContextMenuStrip();
            AddItems(menu.Items, popup.Tools, false, ToolDisplayStyle.Default);
            return menu;
        }

        void AddItems(ToolStripItemCollection items, ToolsCollection instances, bool onToolbar, ToolDisplayStyle style)
        {
            foreach (ToolBase instance in instances)
            {
                ToolBase tool = instance.RootOrSelf;
                if (instance.InstanceProps.IsFirstInGroup && items.Count > 0) items.Add(new ToolStripSeparator());
                ToolStripItem item;
                if (tool is PopupMenuTool)
                {
                    DropDownArrowStyle arrow = ((PopupMenuTool)instance).DropDownArrowStyle != DropDownArrowStyle.Standard ? ((PopupMenuTool)instance).DropDownArrowStyle : ((PopupMenuTool)tool).DropDownArrowStyle;
                    bool segmented = onToolbar && (arrow == DropDownArrowStyle.Segmented || arrow == DropDownArrowStyle.SegmentedStateButton);
                    ToolStripDropDownItem dd = segmented ? new ToolStripSplitButton() : onToolbar ? (ToolStripDropDownItem)new ToolStripDropDownButton() : new ToolStripMenuItem();
                    ToolBase popup = tool;
                    if (segmented) ((ToolStripSplitButton)dd).ButtonClick += delegate { PerformClick(popup); };
                    AddItems(dd.DropDownItems, ((PopupMenuTool)tool).Tools, false, style);
                    item = dd;
                }
                else if (onToolbar) item = new ToolStripButton { CheckOnClick = false };
                else item = new ToolStripMenuItem { ShortcutKeyDisplayString = tool.SharedProps.ShortcutText };
                SharedProps sp = tool.SharedProps;
                item.Text = sp.Caption ?? tool.Key;
                item.ToolTipText = sp.ToolTipText;
                item.Enabled = sp.Enabled;
                item.Visible = sp.Visible;
                item.Image = sp.Image;
                if (onToolbar) item.DisplayStyle = item.Image == null || style == ToolDisplayStyle.TextOnlyAlways ? ToolStripItemDisplayStyle.Text : style == ToolDisplayStyle.ImageAndText ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
                if (tool is StateButtonTool)
                {
                    bool c = ((StateButtonTool)tool).Checked;
                    if (item is ToolStripButton) ((ToolStripButton)item).Checked = c; else ((ToolStripMenuItem)item).Checked = c;
                }
                sp.Items.Add(item);
                ToolBase clicked = tool;
                bool? allowed = null;
                item.MouseDown += delegate { allowed = RaiseBeforeToolActivate(clicked); };
                if (!(tool is PopupMenuTool)) item.Click += delegate { if (allowed ?? RaiseBeforeToolActivate(clicked)) PerformClick(clicked); allowed = null; };
                items.Add(item);
            }
        }

        bool RaiseBeforeToolActivate(ToolBase tool)
        {
            CancelableToolEventArgs e = new CancelableToolEventArgs(tool);
            if (BeforeToolActivate != null) BeforeToolActivate(this, e);
            return !e.Cancel;
        }

        /// <summary>What a user's click on a tool does: a state button toggles (within its option set), then ToolClick.</summary>
        internal void PerformClick(ToolBase tool)
        {
            if (!enabled || !tool.SharedProps.Enabled) return;
            StateButtonTool state = tool as StateButtonTool;
            if (state != null)
            {
                OptionSet set = string.IsNullOrEmpty(state.OptionSetKey) ? null : optionSets.Find(state.OptionSetKey);
                if (!(state.Checked && set != null && !set.AllowAllUp)) { state.Checked = !state.Checked; return; }
            }
            OnToolClick(tool);
        }

        internal void OnToolClick(ToolBase tool) { if (ToolClick != null) ToolClick(this, new ToolClickEventArgs(tool)); }

        void ContainerKeyDown(object sender, KeyEventArgs e)
        {
            if (!enabled || e.KeyData == Keys.None) return;
            foreach (ToolBase t in tools)
                if (t.SharedProps.Shortcut != Shortcut.None && (Keys)t.SharedProps.Shortcut == e.KeyData && t.SharedProps.Enabled && !(t is PopupMenuTool))
                {
                    if (RaiseBeforeToolActivate(t)) PerformClick(t);
                    e.Handled = true;
                    return;
                }
        }
    }
}
