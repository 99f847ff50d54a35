// Stand-in for the commercial Windows Forms control library (docking manager, status bar, task bar and
// task pane, wizard, panels, group view, drop-down combos), built on plain Windows Forms controls from
// what the program calls; it is not the real library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syncfusion.Drawing;
using Syncfusion.Windows.Forms.Tools.XPMenus;

namespace Syncfusion.Windows.Forms.Tools
{
    /// <summary>
    /// Docking is imitated with tab pages in panels docked to the form. Each DockControl call
    /// either adds a tab to the target's panel (for Tabbed or Fill) or makes a new panel with a
    /// splitter, and Unlink and Prune remove panels that have emptied, working upward. Unlike the
    /// library, there are no floating windows, captions or auto-hide. Many appearance properties
    /// are only stored, and the status bar, task pane, wizard and combo controls are built on
    /// standard Windows Forms controls.
    /// </summary>
    public enum DockingStyle { Top, Bottom, Left, Right, Fill, Tabbed }
    public enum HorzFlowAlign { Left, Center, Right, Justify }
    public enum FlowAlignment { Near, Center, Far, Justify }

    public class DockVisibilityChangedEventArgs : EventArgs
    {
        public DockVisibilityChangedEventArgs(Control c) { Control = c; }
        public Control Control { get; }
    }
    public class DockActivationChangedEventArgs : EventArgs
    {
        public DockActivationChangedEventArgs(Control c) { Control = c; }
        public Control Control { get; }
    }
    public class DockStateChangeEventArgs : EventArgs
    {
        public DockStateChangeEventArgs(Control c) { Control = c; }
        public Control Control { get; }
    }
    public class DockContextMenuEventArgs : EventArgs
    {
        public DockContextMenuEventArgs(Control owner, PopupMenu menu) { Owner = owner; ContextMenu = menu; }
        public Control Owner { get; }
        public PopupMenu ContextMenu { get; set; }
    }
    public class DragAllowEventArgs : CancelEventArgs { }
    public class DockAllowEventArgs : CancelEventArgs { }
    public delegate void DockVisibilityChangedEventHandler(object sender, DockVisibilityChangedEventArgs e);
    public delegate void DockActivationChangedEventHandler(object sender, DockActivationChangedEventArgs e);
    public delegate void DockStateChangeEventHandler(object sender, DockStateChangeEventArgs e);
    public delegate void DockContextMenuEventHandler(object sender, DockContextMenuEventArgs e);
    public delegate void DragAllowEventHandler(object sender, DragAllowEventArgs e);
    public delegate void DockAllowEventHandler(object sender, DockAllowEventArgs e);

    /// Places each docked control on a tab page of a panel docked to a side of the host form (or of the
    /// panel of the control it is docked against); controls docked "Tabbed" or "Fill" share that panel.
    public class DockHost : Panel { }

    public class DockingManager : Component, ISupportInitialize
    {
        class Host : DockHost
        {
            public readonly TabControl Tabs = new TabControl { Dock = DockStyle.Fill };
            public Splitter Splitter;
            public Host()
            {
                Controls.Add(Tabs);
                // Mono sizes a tab page only after showing it: a docked control loads at its panel's size, not the page's default.
                Tabs.Resize += (s, e) => { foreach (TabPage p in Tabs.TabPages) p.Bounds = Tabs.DisplayRectangle; };
            }
        }
        class Entry { public Host Host; public TabPage Page; public bool Visible = true, CloseButton = true, Enabled = true; }
        readonly Dictionary<Control, Entry> entries = new Dictionary<Control, Entry>();
        ImageList images;

        public DockingManager() { }
        public DockingManager(IContainer container) { container?.Add(this); }
        public Control HostForm { get; set; }
        public bool DockToFill { get; set; }
        /// <summary>
        /// ShowToolTips through VisualStyle are only stored and nothing here reads them, whereas
        /// the library uses such settings to change tab height, theming, auto-hide, state
        /// persistence and caption drawing.
        /// </summary>
        public bool ShowToolTips { get; set; }
        public int DockTabHeight { get; set; }
        public bool ThemesEnabled { get; set; }
        public bool AutoHideEnabled { get; set; }
        public bool PersistState { get; set; }
        public bool ShowCaptionImages { get; set; }
        public bool MenuButtonEnabled { get; set; }
        public VisualStyle VisualStyle { get; set; }
        public ImageList ImageList { get => images; set { images = value; foreach (var e in entries.Values) e.Host.Tabs.ImageList = value; } }

        public event DockVisibilityChangedEventHandler DockVisibilityChanged;
        public event DockActivationChangedEventHandler DockControlActivated;
        public event DockStateChangeEventHandler DockStateChanged;
        public event DockContextMenuEventHandler DockContextMenu;
        public event DragAllowEventHandler DragAllow;
        public event DockAllowEventHandler DockAllow;

        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>
        /// Only the form's layout is suspended here, while the library also stops the host form
        /// from repainting until UnlockHostFormUpdate.
        /// </summary>
        public void LockHostFormUpdate() => HostForm?.SuspendLayout();
        public void UnlockHostFormUpdate() { HostForm?.ResumeLayout(true); }

        public void DockControl(Control c, Control target, DockingStyle style, int size)
        {
            Unlink(c);
            Host host;
            if ((style == DockingStyle.Tabbed || style == DockingStyle.Fill) && target != null && entries.TryGetValue(target, out var t))
                host = t.Host;
            else
            {
                Control parent = target != null && entries.TryGetValue(target, out var p) ? p.Host : HostForm ?? c.Parent;
                host = new Host { Dock = style == DockingStyle.Top ? DockStyle.Top : style == DockingStyle.Bottom ? DockStyle.Bottom : style == DockingStyle.Right ? DockStyle.Right : style == DockingStyle.Left ? DockStyle.Left : DockStyle.Fill };
                // DockToFill: the first panel docked to the host form takes the room the others leave.
                if (DockToFill && parent == HostForm && !FillHost(parent)) host.Dock = DockStyle.Fill;
                if (host.Dock == DockStyle.Left || host.Dock == DockStyle.Right) host.Width = size; else host.Height = size;
                host.Tabs.ImageList = images;
                host.Tabs.MouseUp += (s, e) => { if (e.Button == MouseButtons.Right) ShowMenu(host, e.Location); };
                host.Tabs.SelectedIndexChanged += (s, e) => { if (host.Tabs.SelectedTab != null) DockControlActivated?.Invoke(this, new DockActivationChangedEventArgs(Owner(host.Tabs.SelectedTab))); };
                parent.Controls.Add(host);
                host.BringToFront();
                if (host.Dock != DockStyle.Fill)
                {
                    host.Splitter = new Splitter { Dock = host.Dock };
                    parent.Controls.Add(host.Splitter);
                    host.Splitter.BringToFront();
                }
                if (parent is Host ph) ph.Tabs.BringToFront();
                else foreach (Control f in new ArrayList(parent.Controls)) if (f.Dock == DockStyle.Fill) f.BringToFront();
            }
            var page = new TabPage(c.Text) { Tag = c };
            c.Dock = DockStyle.Fill;
            c.Visible = true;
            page.Controls.Add(c);
            entries[c] = new Entry { Host = host, Page = page };
            host.Tabs.TabPages.Add(page);
            DockStateChanged?.Invoke(this, new DockStateChangeEventArgs(c));
        }

        Control Owner(TabPage p) => p.Tag as Control;
        static bool FillHost(Control parent) { foreach (Control f in parent.Controls) if (f is Host && f.Dock == DockStyle.Fill) return true; return false; }
        void Unlink(Control c)
        {
            if (!entries.TryGetValue(c, out var e)) return;
            e.Host.Tabs.TabPages.Remove(e.Page);
            e.Page.Controls.Remove(c);
            entries.Remove(c);
            Prune(e.Host);
        }
        /// Removes a panel that holds no docked control and no inner panel any more.
        void Prune(Host host)
        {
            foreach (var e in entries.Values) if (e.Host == host) return;
            foreach (Control child in host.Controls) if (child is Host) return;
            var parent = host.Parent;
            parent?.Controls.Remove(host);
            if (host.Splitter != null) { parent?.Controls.Remove(host.Splitter); host.Splitter.Dispose(); }
            host.Dispose();
            if (parent is Host p) Prune(p);
        }
        void ShowMenu(Host host, Point at)
        {
            var c = host.Tabs.SelectedTab == null ? null : Owner(host.Tabs.SelectedTab);
            if (c == null) return;
            var hide = new BarItem("&Hide");
            hide.Click += (s, e) => SetDockVisibility(c, false);
            var menu = new PopupMenu { ParentBarItem = new ParentBarItem() };
            if (entries[c].CloseButton) menu.ParentBarItem.Items.Add(hide);
            var args = new DockContextMenuEventArgs(c, menu);
            DockContextMenu?.Invoke(this, args);
            args.ContextMenu?.Show(host.Tabs, at);
        }
        void Refresh(Host host)
        {
            bool any = host.Tabs.TabPages.Count > 0;
            host.Visible = any;
            if (host.Splitter != null) host.Splitter.Visible = any;
        }

        public void SetDockVisibility(Control c, bool visible)
        {
            if (!entries.TryGetValue(c, out var e) || e.Visible == visible) return;
            e.Visible = visible;
            c.Visible = visible;
            if (visible) { e.Host.Tabs.TabPages.Add(e.Page); e.Host.Tabs.SelectedTab = e.Page; }
            else
            {
                var tabs = e.Host.Tabs;
                if (tabs.SelectedTab == e.Page && tabs.TabCount > 1) tabs.SelectedIndex = tabs.SelectedIndex == 0 ? 1 : 0;
                tabs.TabPages.Remove(e.Page);
            }
            Refresh(e.Host);
            DockVisibilityChanged?.Invoke(this, new DockVisibilityChangedEventArgs(c));
        }
        public bool GetDockVisibility(Control c) => entries.TryGetValue(c, out var e) ? e.Visible : c.Visible;
        public void SetCloseButtonVisibility(Control c, bool visible) { if (entries.TryGetValue(c, out var e)) e.CloseButton = visible; }
        public bool GetCloseButtonVisibility(Control c) => entries.TryGetValue(c, out var e) && e.CloseButton;
        /// <summary>
        /// Always false because this stub has no auto-hide, whereas the library reports whether the
        /// control is currently auto-hidden.
        /// </summary>
        public bool GetAutoHideMode(Control c) => false;
        public void SetEnableDocking(Control c, bool enable)
        {
            if (enable || !entries.ContainsKey(c)) return;
            SetDockVisibility(c, false);
            Unlink(c);
        }
        public void SetDockLabel(Control c, string label) { if (entries.TryGetValue(c, out var e)) e.Page.Text = label; }
        public void SetDockIcon(Control c, int index) { if (entries.TryGetValue(c, out var e)) e.Page.ImageIndex = index; }
        public void SetControlMinimumSize(Control c, Size size) { c.MinimumSize = size; }
        public void ActivateControl(Control c)
        {
            if (!entries.TryGetValue(c, out var e)) return;
            if (!e.Visible) SetDockVisibility(c, true);
            e.Host.Tabs.SelectedTab = e.Page;
            c.Focus();
            DockControlActivated?.Invoke(this, new DockActivationChangedEventArgs(c));
        }
        public Control ActiveControl
        {
            get { foreach (var k in entries) if (k.Value.Visible && k.Key.ContainsFocus) return k.Key; return null; }
        }
        /// <summary>
        /// Only each docked control's visibility flag is saved, under "Dock." plus its Name, while
        /// the library also persists dock side, size and floating state.
        /// </summary>
        public void SaveDockState(Syncfusion.Runtime.Serialization.AppStateSerializer state)
        {
            foreach (var k in entries) state.SerializeObject("Dock." + k.Key.Name, k.Value.Visible);
        }
        public void LoadDockState(Syncfusion.Runtime.Serialization.AppStateSerializer state)
        {
            foreach (var c in new List<Control>(entries.Keys))
            {
                var v = state.DeserializeObject("Dock." + c.Name);
                if (v != null) SetDockVisibility(c, Convert.ToBoolean(v));
            }
        }
        internal bool AllowDrag() { var e = new DragAllowEventArgs(); DragAllow?.Invoke(this, e); var d = new DockAllowEventArgs(); DockAllow?.Invoke(this, d); return !e.Cancel && !d.Cancel; }
    }

    /// A status bar that lays its panels out from left to right; a Justify panel takes the free width.
    public class StatusBarAdv : Panel, ISupportInitialize
    {
        public StatusBarAdv() { Height = 22; Dock = DockStyle.Bottom; }
        public FlowAlignment Alignment { get; set; }
        public Border3DStyle Border3DStyle { get; set; }
        public Border3DSide BorderSides { get; set; }
        public ButtonBorderStyle BorderSingle { get; set; }
        public Color BorderColor { get; set; }
        public Rectangle CustomLayoutBounds { get; set; }
        public Size Spacing { get; set; }
        public BrushInfo BackgroundColor { get; set; }
        public void BeginInit() { }
        public void EndInit() => PerformLayout();
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); PerformLayout(); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            var r = DisplayRectangle;
            int fixedWidth = 0, justify = 0;
            foreach (Control c in Controls) if (c.Visible) { if (c is StatusBarAdvPanel p && p.HAlign == HorzFlowAlign.Justify) justify++; else fixedWidth += c.Width + Spacing.Width; }
            int x = r.Left, free = Math.Max(0, r.Width - fixedWidth);
            foreach (Control c in Controls)
            {
                if (!c.Visible) continue;
                int w = c is StatusBarAdvPanel p && p.HAlign == HorzFlowAlign.Justify ? free / Math.Max(1, justify) - Spacing.Width : c.Width;
                c.SetBounds(x, r.Top, Math.Max(0, w), r.Height);
                x += w + Spacing.Width;
            }
        }
    }

    public class StatusBarAdvPanel : Label, ISupportInitialize
    {
        HorizontalAlignment alignment;
        public StatusBarAdvPanel() { TextAlign = ContentAlignment.MiddleLeft; AutoSize = false; }
        public HorzFlowAlign HAlign { get; set; }
        public new Size PreferredSize { get; set; }
        public HorizontalAlignment Alignment
        {
            get => alignment;
            set { alignment = value; TextAlign = value == HorizontalAlignment.Center ? ContentAlignment.MiddleCenter : value == HorizontalAlignment.Right ? ContentAlignment.MiddleRight : ContentAlignment.MiddleLeft; }
        }
        public Color BorderColor { get; set; }
        public BrushInfo BackgroundColor { get; set; }
        Icon icon;
        public Icon Icon { get => icon; set { icon = value; Padding = new Padding(value == null ? 0 : 18, 0, 0, 0); Invalidate(); } }
        public void BeginInit() { }
        public void EndInit() { }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (icon != null) e.Graphics.DrawIcon(icon, new Rectangle(1, (Height - 16) / 2, 16, 16));
        }
    }

    public class XPTaskBarItemClickArgs : EventArgs
    {
        public XPTaskBarItemClickArgs(XPTaskBarItem item) { XPTaskBarItem = item; }
        public XPTaskBarItem XPTaskBarItem { get; }
    }
    public delegate void XPTaskBarItemClickHandler(object sender, XPTaskBarItemClickArgs e);

    public class XPTaskBarItem
    {
        public XPTaskBarItem() { }
        public XPTaskBarItem(string text, Color foreColor, int imageIndex, object tag, string toolTip)
        { Text = text; ForeColor = foreColor; ImageIndex = imageIndex; Tag = tag; ToolTipText = toolTip; }
        public string Text { get; set; }
        public Color ForeColor { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object Tag { get; set; }
        public string ToolTipText { get; set; }
        internal event Syncfusion.ComponentModel.SyncfusionPropertyChangedEventHandler PropertyChanged;
        protected virtual void OnPropertyChanged(Syncfusion.ComponentModel.SyncfusionPropertyChangedEventArgs e) => PropertyChanged?.Invoke(this, e);
    }

    public class XPTaskBarItemsCollection : Syncfusion.Collections.ArrayListExt
    {
        public new XPTaskBarItem this[int index] => (XPTaskBarItem)base[index];
        void Hook(object o) { if (o is XPTaskBarItem i) { i.PropertyChanged -= Relay; i.PropertyChanged += Relay; } }
        void Relay(object sender, Syncfusion.ComponentModel.SyncfusionPropertyChangedEventArgs e) => RaiseItemPropertyChanged(sender, e);
        public override int Add(object value) { Hook(value); return base.Add(value); }
        public override void AddRange(ICollection c) { foreach (var o in c) Hook(o); base.AddRange(c); }
        public override void Insert(int index, object value) { Hook(value); base.Insert(index, value); }
    }

    /// A box with a header and one link per item.
    public class XPTaskBarBox : Panel
    {
        readonly Label header = new Label { Dock = DockStyle.Top, Height = 24, TextAlign = ContentAlignment.MiddleLeft };
        readonly FlowLayoutPanel links = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, FlowDirection = FlowDirection.TopDown, WrapContents = false };
        public XPTaskBarBox()
        {
            Controls.Add(links); Controls.Add(header);
            header.Click += (s, e) => Collapsed = !Collapsed;
            Items.CollectionChanged += (s, e) => Rebuild();
            AutoSize = true;
        }
        public XPTaskBarItemsCollection Items { get; } = new XPTaskBarItemsCollection();
        public override string Text { get => header.Text; set { header.Text = value; base.Text = value; } }
        public ImageList ImageList { get; set; }
        public Font HeaderFont { get => header.Font; set => header.Font = value; }
        public Color HeaderForeColor { get => header.ForeColor; set => header.ForeColor = value; }
        public Color HeaderBackColor { get => header.BackColor; set => header.BackColor = value; }
        public int HeaderImageIndex { get; set; } = -1;
        public bool HitTaskBoxArea { get; set; }
        public Color ItemBackColor { get; set; }
        /// <summary>
        /// ShowCollapseButton and the two animation settings are only stored. Here a box collapses
        /// when its header is clicked, at once, whereas the library draws a collapse button and
        /// animates the change.
        /// </summary>
        public bool ShowCollapseButton { get; set; }
        public int AnimationDelay { get; set; }
        public int AnimationPositionsCount { get; set; }
        public bool Collapsed { get => !links.Visible; set => links.Visible = !value; }
        public event XPTaskBarItemClickHandler ItemClick;
        void Rebuild()
        {
            links.Controls.Clear();
            foreach (XPTaskBarItem i in Items)
            {
                var item = i;
                var l = new LinkLabel { Text = i.Text, AutoSize = true, LinkColor = i.ForeColor.IsEmpty ? SystemColors.HotTrack : i.ForeColor };
                if (ImageList != null && i.ImageIndex >= 0 && i.ImageIndex < ImageList.Images.Count) { l.Image = ImageList.Images[i.ImageIndex]; l.ImageAlign = ContentAlignment.MiddleLeft; l.Padding = new Padding(18, 0, 0, 0); }
                l.LinkClicked += (s, e) => ItemClick?.Invoke(this, new XPTaskBarItemClickArgs(item));
                links.Controls.Add(l);
            }
        }
    }

    public class XPTaskBar : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public bool AutoPersistStates { get; set; }
        public bool ThemesEnabled { get; set; }
        protected override void OnControlAdded(ControlEventArgs e) { e.Control.Dock = DockStyle.Top; e.Control.SendToBack(); base.OnControlAdded(e); }
    }

    public class GradientPanel : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public BrushInfo BackgroundColor { get; set; }
        public Color BorderColor { get; set; }
        public Border3DStyle Border3DStyle { get; set; }
        protected override void OnPaintBackground(PaintEventArgs e)
        {
            base.OnPaintBackground(e);
            if (BackgroundColor != null) BrushPaint.FillRectangle(e.Graphics, ClientRectangle, BackgroundColor);
        }
    }

    public class XPTaskPage : WizardPage, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public BrushInfo BackgroundColor { get; set; }
        public Color BorderColor { get; set; }
        public string LayoutName { get; set; }
        public string Title { get; set; }
        public XPTaskPage NextPage { get; set; }
        public XPTaskPage PreviousPage { get; set; }
    }

    /// A pane with a header that shows the title of the task page selected in its page container.
    public class XPTaskPane : Panel, ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        XPTaskPage selected;
        WizardContainer container;
        public XPTaskPane()
        {
            Controls.Add(DownScroll); Controls.Add(UpScroll); Controls.Add(Header);
            Header.Controls.Add(HeaderLabel);
        }
        public Panel Header { get; } = new Panel { Dock = DockStyle.Top, Height = 22 };
        public Label HeaderLabel { get; } = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft };
        public ParentBarItem HeaderMenuItem { get; } = new ParentBarItem();
        public Panel UpScroll { get; } = new Panel { Visible = false };
        public Panel DownScroll { get; } = new Panel { Visible = false };
        XPTaskPage[] pages = new XPTaskPage[0];
        /// Each task page gets an item in the header menu that selects it.
        public XPTaskPage[] TaskPages
        {
            get => pages;
            set
            {
                pages = value ?? new XPTaskPage[0];
                HeaderMenuItem.Items.Clear();
                foreach (var p in pages)
                {
                    var item = new BarItem(p.Title) { Tag = p };
                    item.Click += (s, e) => SelectedPage = (XPTaskPage)((BarItem)s).Tag;
                    HeaderMenuItem.Items.Add(item);
                }
            }
        }
        public WizardContainer TaskPanePageContainer
        {
            get => container;
            set
            {
                if (container != null) container.AfterPageSelect -= Relay;
                container = value;
                if (value != null) value.AfterPageSelect += Relay;
                SelectedPage = selected;
            }
        }
        void Relay(object sender, WizardPageSelectEventArgs e) { if (e.Page is XPTaskPage p) { selected = p; HeaderLabel.Text = p.Title; } AfterPageSelect?.Invoke(this, e); }
        public WizardPage[] WizardPages => container?.WizardPages ?? new WizardPage[0];
        public event WizardPageSelectEventHandler AfterPageSelect;
        public XPTaskPage SelectedPage
        {
            get => selected;
            set { selected = value; if (value != null) { HeaderLabel.Text = value.Title; if (container != null) container.SelectedPage = value; } }
        }
    }

    public class WizardPageSelectEventArgs : EventArgs
    {
        public WizardPageSelectEventArgs(WizardPage page) { Page = page; }
        public WizardPage Page { get; }
    }
    public delegate void WizardPageSelectEventHandler(object sender, WizardPageSelectEventArgs e);

    public class WizardPage : Panel { }

    /// Shows one wizard page at a time.
    public class WizardContainer : Panel
    {
        WizardPage selected;
        public WizardPage[] WizardPages
        {
            get { var l = new List<WizardPage>(); foreach (Control c in Controls) if (c is WizardPage p) l.Add(p); l.Reverse(); return l.ToArray(); }
        }
        public WizardPage SelectedPage
        {
            get => selected;
            set
            {
                selected = value;
                foreach (var p in WizardPages) p.Visible = p == value;
                AfterPageSelect?.Invoke(this, new WizardPageSelectEventArgs(value));
            }
        }
        public event WizardPageSelectEventHandler AfterPageSelect;
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); e.Control.Dock = DockStyle.Fill; e.Control.Visible = selected == null || e.Control == selected; if (selected == null && e.Control is WizardPage p) selected = p; }
    }

    public class GroupViewItem
    {
        public GroupViewItem() { }
        public GroupViewItem(string text, int imageIndex) { Text = text; ImageIndex = imageIndex; }
        public string Text { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object Tag { get; set; }
    }

    public class GroupViewItemCollection : CollectionBase
    {
        readonly GroupView owner;
        internal GroupViewItemCollection(GroupView owner) { this.owner = owner; }
        public GroupViewItem this[int index] => (GroupViewItem)List[index];
        public int Add(GroupViewItem item) => List.Add(item);
        public void AddRange(GroupViewItem[] items) { foreach (var i in items) List.Add(i); }
        protected override void OnClearComplete() => owner.Rebuild();
        protected override void OnInsertComplete(int index, object value) => owner.Rebuild();
        protected override void OnRemoveComplete(int index, object value) => owner.Rebuild();
    }

    /// A vertical list of items with images; a click selects one item.
    public class GroupView : Panel
    {
        readonly ListView list = new ListView { Dock = DockStyle.Fill, View = View.LargeIcon, MultiSelect = false, HideSelection = false, BorderStyle = BorderStyle.None };
        int selectedItem = -1;
        public GroupView()
        {
            GroupViewItems = new GroupViewItemCollection(this);
            Controls.Add(list);
            list.SelectedIndexChanged += (s, e) => { if (list.SelectedIndices.Count > 0) { selectedItem = list.SelectedIndices[0]; GroupViewItemSelected?.Invoke(this, EventArgs.Empty); } };
        }
        public GroupViewItemCollection GroupViewItems { get; }
        public int SelectedItem { get => selectedItem; set { selectedItem = value; if (value >= 0 && value < list.Items.Count) list.Items[value].Selected = true; } }
        public ImageList LargeImageList { get => list.LargeImageList; set => list.LargeImageList = value; }
        public ImageList SmallImageList { get => list.SmallImageList; set => list.SmallImageList = value; }
        /// <summary>
        /// These look settings are only stored. The stub's list is a ListView whose sole view
        /// choice is large or small icons, while the library uses such settings to draw
        /// button-style items, highlights and spacing.
        /// </summary>
        public bool ButtonView { get; set; }
        public bool ClipSelectionBounds { get; set; }
        public bool FlatLook { get; set; }
        public Color HighlightItemColor { get; set; }
        public Color SelectedHighlightItemColor { get; set; }
        public Color SelectingItemColor { get; set; }
        public Color SelectedItemColor { get; set; }
        public Color HighlightTextColor { get; set; }
        public Color SelectedTextColor { get; set; }
        public Color SelectingTextColor { get; set; }
        public Color SelectedHighlightTextColor { get; set; }
        public bool SmallImageView { get => list.View == View.SmallIcon; set => list.View = value ? View.SmallIcon : View.LargeIcon; }
        public bool FlowView { get; set; }
        public bool ThemesEnabled { get; set; }
        public bool HighlightImage { get; set; }
        public bool HighlightText { get; set; }
        public bool TextUnderline { get; set; }
        public bool TextWrap { get; set; }
        public int ImageSpacing { get; set; }
        public int ItemXSpacing { get; set; }
        public int ItemYSpacing { get; set; }
        public Point HighlightImageOffset { get; set; }
        public Point SelectingImageOffset { get; set; }
        public Point SelectingTextOffset { get; set; }
        public event EventHandler GroupViewItemSelected;
        internal void Rebuild()
        {
            list.Items.Clear();
            for (int i = 0; i < GroupViewItems.Count; i++) list.Items.Add(GroupViewItems[i].Text, GroupViewItems[i].ImageIndex);
        }
    }

    public class PopupControlContainer
    {
        readonly ToolStripDropDown drop;
        internal PopupControlContainer(ToolStripDropDown drop) { this.drop = drop; drop.Opened += (s, e) => Popup?.Invoke(this, EventArgs.Empty); }
        public event EventHandler Popup;
        /// <summary>
        /// The close type is ignored and the drop-down simply closes, whereas the library passes
        /// the type on to its close-up handlers, so they can tell an accepted choice from a
        /// cancelled one.
        /// </summary>
        public void HidePopup(PopupCloseType type) => drop.Close();
    }

    /// A text box with a drop button that opens the popup control under it.
    public class ComboDropDown : Control, ISupportInitialize
    {
        readonly TextBox box = new TextBox { ReadOnly = true, BorderStyle = BorderStyle.None };
        readonly Button button = new Button { Text = "▼", Dock = DockStyle.Right, Width = 18, FlatStyle = FlatStyle.Flat };
        readonly ToolStripDropDown drop = new ToolStripDropDown { AutoClose = true, Padding = Padding.Empty };
        Control popup;
        public ComboDropDown()
        {
            box.Dock = DockStyle.Fill;
            Controls.Add(box); Controls.Add(button);
            button.Click += (s, e) => ShowDropDown();
            box.Click += (s, e) => ShowDropDown();
            PopupContainer = new PopupControlContainer(drop);
            Height = 21;
        }
        public Control PopupControl
        {
            get => popup;
            set { popup = value; drop.Items.Clear(); if (value != null) drop.Items.Add(new ToolStripControlHost(value) { AutoSize = false, Margin = Padding.Empty, Padding = Padding.Empty }); }
        }
        public PopupControlContainer PopupContainer { get; }
        public ComboBoxStyle DropDownStyle { get => box.ReadOnly ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; set => box.ReadOnly = value == ComboBoxStyle.DropDownList; }
        public bool IgnoreThemeBackground { get; set; }
        public bool SuppressDropDownEvent { get; set; }
        public override string Text { get => box.Text; set => box.Text = value; }
        public event EventHandler DropDown;
        void ShowDropDown()
        {
            if (popup == null) return;
            if (!SuppressDropDownEvent) DropDown?.Invoke(this, EventArgs.Empty);
            popup.Size = new Size(Width, Math.Max(popup.Height, 200));
            drop.Items[0].Size = popup.Size;
            drop.Show(this, new Point(0, Height));
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// Suggests the entries of its data source while the user types into the owning combo box.
    public class AutoComplete : Component, ISupportInitialize
    {
        readonly ComboBox owner;
        IList data;
        internal AutoComplete(ComboBox owner) { this.owner = owner; }
        public string AccessibleDescription { get; set; }
        public string AccessibleName { get; set; }
        public AccessibleRole AccessibleRole { get; set; }
        public bool AdjustHeightToItemCount { get; set; }
        public bool AutoAddItem { get; set; }
        public bool AutoSerialize { get; set; }
        public string CategoryName { get; set; }
        public bool ChangeDataManagerPosition { get; set; }
        public bool OverrideCombo { get; set; }
        public Control ParentForm { get; set; }
        public int PreferredHeight { get; set; }
        /// <summary>
        /// CaseSensitive and the options above are only stored. Suggestions come from the built-in
        /// Windows Forms SuggestAppend list, while the library shows its own suggestion popup.
        /// </summary>
        public bool CaseSensitive { get; set; }
        readonly List<string> history = new List<string>();
        public IList DataSource { get => data; set { data = value; Apply(); } }
        public void AddHistoryItem(string item) { history.Remove(item); history.Insert(0, item); Apply(); }
        public void ResetHistory() { history.Clear(); Apply(); }
        void Apply()
        {
            var src = new AutoCompleteStringCollection();
            src.AddRange(history.ToArray());
            if (data != null) foreach (var o in data) src.Add(Convert.ToString(o));
            if (owner.DropDownStyle == ComboBoxStyle.DropDownList) return;
            owner.AutoCompleteCustomSource = src;
            owner.AutoCompleteSource = AutoCompleteSource.CustomSource;
            owner.AutoCompleteMode = AutoCompleteMode.SuggestAppend;
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class ComboBoxAutoComplete : ComboBox
    {
        public ComboBoxAutoComplete() { AutoCompleteControl = new AutoComplete(this); }
        public AutoComplete AutoCompleteControl { get; }
        public bool AllowNewText { get; set; } = true;
    }

    /// <summary>
    /// A plain TabControl that has none of the library's extra tab styles or properties.
    /// </summary>
    public class TabControlAdv : TabControl { }
}
