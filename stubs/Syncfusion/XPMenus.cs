// Stand-in for the commercial Windows Forms control library (menus, bars and toolbars), built on plain
// Windows Forms ToolStrips from what the program calls; it is not the real library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syncfusion.Windows.Forms;

namespace Syncfusion.Windows.Forms.Tools.XPMenus
{
    /// <summary>
    /// Imitates the XPMenus bars, menus and toolbars on plain Windows Forms ToolStrips. Bar items
    /// hold only data, and Strips turns them into menu items, buttons and separators, refilling a
    /// drop-down's entries each time it opens and BeforePopup does not cancel. BarManager.EndInit,
    /// or a first GetBarControl call for an unknown bar, creates one CommandBar per Bar inside a
    /// FlowLayoutPanel docked at the top of the form, and Arrange orders these by RowIndex and then
    /// RowOffset. A created strip item copies text, enabled, visible, checked, image and shortcut
    /// from its bar item and updates again whenever one of the setters that raise Changed runs,
    /// until the strip item is disposed.
    /// </summary>
    [Flags] public enum BarStyle { None = 0, IsMainMenu = 2 }
    public enum ParentBarItemStyle { Default, DropDown }
    public enum PaintStyle { Default, ImageAndText }

    public class BarItemClickedEventArgs : EventArgs
    {
        public BarItemClickedEventArgs(BarItem item) { ClickedBarItem = item; }
        public BarItem ClickedBarItem { get; }
    }
    public class ListBarItemClickedEventArgs : EventArgs
    {
        public ListBarItemClickedEventArgs(int index) { IndexClicked = index; }
        public int IndexClicked { get; }
    }
    public class ProvideFontInfoEventArgs : EventArgs
    {
        public ProvideFontInfoEventArgs(Font font, bool highlighted) { Font = font; IsHighlighted = highlighted; }
        public Font Font { get; set; }
        public bool IsHighlighted { get; }
    }
    public delegate void BarItemClickedEventHandler(object sender, BarItemClickedEventArgs e);

    public class BarItem : Component
    {
        string text = ""; bool enabled = true, visible = true, check; int image = -1; Shortcut shortcut; object tag;
        internal event EventHandler Changed;
        public BarManager Manager { get; set; }
        public event EventHandler Click;

        public BarItem() { }
        public BarItem(string text) { this.text = text; }
        protected void Change() => Changed?.Invoke(this, EventArgs.Empty);
        public string Text { get => text; set { text = value; Change(); } }
        public string ID { get; set; }
        public int CategoryIndex { get; set; }
        public Font CustomTextFont { get; set; }
        public string Tooltip { get; set; }
        public string ShortcutText => shortcut == Shortcut.None ? "" : TypeDescriptor.GetConverter(typeof(Keys)).ConvertToString((Keys)shortcut);
        public int MergeOrder { get; set; }
        public ImageList ImageList { get; set; }
        public virtual Shortcut Shortcut { get => shortcut; set { shortcut = value; Change(); } }
        public virtual bool Enabled { get => enabled; set { enabled = value; Change(); } }
        public virtual bool Visible { get => visible; set { visible = value; Change(); } }
        public bool Checked { get => check; set { check = value; Change(); } }
        public int ImageIndex { get => image; set { image = value; Change(); } }
        public virtual object Tag { get => tag; set => tag = value; }
        public void PerformClick() => OnItemClicked(EventArgs.Empty);
        protected virtual void OnItemClicked(EventArgs args)
        {
            Click?.Invoke(this, args);
            Manager?.RaiseItemClicked(this);
        }
        protected virtual void OnProvideFontInfo(ProvideFontInfoEventArgs args) { }
        internal virtual void Clicked(int index) => OnItemClicked(EventArgs.Empty);
        internal Font ProvideFont(Font font, bool highlighted)
        {
            var a = new ProvideFontInfoEventArgs(CustomTextFont ?? font, highlighted); OnProvideFontInfo(a); return a.Font;
        }
        internal Image Image
        {
            get
            {
                var list = ImageList ?? Manager?.ImageList;
                return list != null && image >= 0 && image < list.Images.Count ? list.Images[image] : null;
            }
        }
    }

    public class BarItems : ArrayList
    {
        public new BarItem this[int index] { get => (BarItem)base[index]; set => base[index] = value; }
        public BarItem FindItem(string id) { foreach (BarItem b in this) if (b.ID == id) return b; return null; }
    }


    public class BarItemsDesignTime : BarItems { }

    public class ParentBarItem : BarItem
    {
        public ParentBarItem() { }
        public ParentBarItem(string text) : base(text) { }
        public BarItems Items { get; } = new BarItems();
        public List<int> SeparatorIndices { get; } = new List<int>();
        public void RemoveItem(BarItem item) => Items.Remove(item);
        public ParentBarItemStyle ParentStyle { get; set; }
        public VisualStyle Style { get; set; }
        public PaintStyle PaintStyle { get; set; }
        public event CancelEventHandler BeforePopup;
        internal bool RaiseBeforePopup() { var e = new CancelEventArgs(); BeforePopup?.Invoke(this, e); return !e.Cancel; }
        public virtual void OnPopupClosed(EventArgs args) { }
        /// Adds the items of another parent item that are not there yet and orders all by MergeOrder;
        /// an item that starts a group (has a separator before it) keeps its separator.
        public void MergeItems(ParentBarItem other)
        {
            var starts = new HashSet<BarItem>();
            for (int i = 0; i < Items.Count; i++) if (SeparatorIndices.Contains(i)) starts.Add(Items[i]);
            for (int i = 0; i < other.Items.Count; i++)
            {
                var item = other.Items[i];
                if (Items.Contains(item)) continue;
                Items.Add(item);
                if (other.SeparatorIndices.Contains(i)) starts.Add(item);
            }
            var order = new List<BarItem>();
            foreach (BarItem b in Items) order.Add(b);
            var sorted = new List<BarItem>(order);
            sorted.Sort((a, b) => a.MergeOrder != b.MergeOrder ? a.MergeOrder.CompareTo(b.MergeOrder) : order.IndexOf(a).CompareTo(order.IndexOf(b)));
            Items.Clear(); Items.AddRange(sorted);
            SeparatorIndices.Clear();
            for (int i = 0; i < sorted.Count; i++) if (starts.Contains(sorted[i])) SeparatorIndices.Add(i);
        }
    }

    public class ListBarItem : BarItem
    {
        public System.Collections.Specialized.StringCollection ChildCaptions { get; } = new System.Collections.Specialized.StringCollection();
        public bool UseNumberedList { get; set; }
        public PaintStyle PaintStyle { get; set; }
        internal override void Clicked(int index) => OnItemClicked(new ListBarItemClickedEventArgs(index));
    }

    public class ToolbarListBarItem : BarItem { }

    public class Bar
    {
        public Bar() { }
        public Bar(BarManager manager, string name) { Manager = manager; BarName = name; }
        public Bar(BarManager manager, string name, BarStyle style, BarItemsDesignTime items, int[] separators) : this(manager, name)
        {
            BarStyle = style;
            if (items != null) Items.AddRange(items);
            if (separators != null) SeparatorIndices.AddRange(separators);
        }
        public string BarName { get; set; }
        public string Caption { get; set; }
        public BarStyle BarStyle { get; set; }
        public BarManager Manager { get; set; }
        public BarItems Items { get; } = new BarItems();
        public List<int> SeparatorIndices { get; } = new List<int>();
        public bool AllowCustomizing { get; set; }
        public bool AllowHiding { get; set; }
        public bool AllowItemsReorderOnShrunk { get; set; }
    }

    /// Builds ToolStrip items for bar items; menus are rebuilt each time they open.
    static class Strips
    {
        internal static void Fill(ToolStripItemCollection target, BarItems items, IList<int> seps, bool toolbar, BarManager manager, bool skipHidden = true)
        {
            target.Clear();
            for (int i = 0; i < items.Count; i++)
            {
                var b = items[i];
                if (manager != null && b.Manager == null) b.Manager = manager;
                if (skipHidden && !b.Visible) continue;
                if (seps.Contains(i) && target.Count > 0) target.Add(new ToolStripSeparator());
                if (b is ToolbarListBarItem && b.Manager != null)
                {
                    foreach (var bar in b.Manager.Bars)
                    {
                        var c = b.Manager.GetBarControl(bar);
                        if (c == null || (bar.BarStyle & BarStyle.IsMainMenu) != 0) continue;
                        target.Add(new ToolStripMenuItem(bar.BarName, null, (s, e) => c.Visible = !c.Visible) { Checked = c.Visible });
                    }
                    continue;
                }
                if (b is ListBarItem l)
                {
                    for (int j = 0; j < l.ChildCaptions.Count; j++)
                    {
                        int idx = j;
                        target.Add(new ToolStripMenuItem(l.UseNumberedList ? (j + 1) + " " + l.ChildCaptions[j] : l.ChildCaptions[j], null, (s, e) => l.Clicked(idx)));
                    }
                    continue;
                }
                target.Add(Create(b, toolbar, manager));
            }
        }

        internal static ToolStripItem Create(BarItem b, bool toolbar, BarManager manager)
        {
            ToolStripItem t;
            if (b is ParentBarItem p)
            {
                ToolStripDropDownItem d = !toolbar ? new ToolStripMenuItem() : p.ParentStyle == ParentBarItemStyle.DropDown ? new ToolStripSplitButton() : new ToolStripDropDownButton();
                if (d is ToolStripSplitButton split) split.ButtonClick += (s, e) => b.Clicked(0);
                d.DropDownItems.Add(new ToolStripMenuItem(" "));
                d.DropDownOpening += (s, e) =>
                {
                    if (!p.RaiseBeforePopup()) { d.DropDownItems.Clear(); return; }
                    Fill(d.DropDownItems, p.Items, p.SeparatorIndices, false, manager);
                };
                d.DropDownClosed += (s, e) => p.OnPopupClosed(EventArgs.Empty);
                t = d;
            }
            else
            {
                t = toolbar ? new ToolStripButton() : new ToolStripMenuItem();
                t.Click += (s, e) => b.Clicked(0);
            }
            EventHandler sync = (s, e) =>
            {
                t.Text = b.Text; t.Enabled = b.Enabled; t.Visible = b.Visible; t.ToolTipText = b.Tooltip; t.Image = b.Image;
                if (t is ToolStripMenuItem m) { m.Checked = b.Checked; m.ShortcutKeys = KeysOf(b.Shortcut); if (b.CustomTextFont != null) m.Font = b.ProvideFont(b.CustomTextFont, false); }
                if (t is ToolStripButton tb) { tb.Checked = b.Checked; tb.DisplayStyle = t.Image != null ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.Text; }
            };
            sync(null, null);
            b.Changed += sync;
            t.Disposed += (s, e) => b.Changed -= sync;
            return t;
        }

        static Keys KeysOf(Shortcut s)
        {
            var k = (Keys)s;
            return ToolStripManager.IsValidShortcut(k) ? k : Keys.None;
        }
    }

    public class BarManager : Component, ISupportInitialize
    {
        internal readonly Dictionary<Bar, CommandBar> controls = new Dictionary<Bar, CommandBar>();
        FlowLayoutPanel area;
        public BarManager() { Bars = new BarCollection(this); }
        public BarManager(IContainer container, Form form) : this() { container?.Add(this); Form = form; }
        public event BarItemClickedEventHandler ItemClicked;
        internal void RaiseItemClicked(BarItem item) => ItemClicked?.Invoke(this, new BarItemClickedEventArgs(item));
        public BarItems Items { get; } = new BarItems();
        public BarCollection Bars { get; }
        public System.Collections.Specialized.StringCollection Categories { get; } = new System.Collections.Specialized.StringCollection();
        public List<int> CategoriesToIgnoreInCustDialog { get; } = new List<int>();
        public ImageList ImageList { get; set; }
        public ImageList LargeImageList { get; set; }
        public Form Form { get; set; }
        public Font Font { get; set; }
        /// <summary>
        /// The visual style is only stored and nothing in this stub reads it, so bars always draw
        /// with the default ToolStrip renderer, whereas the library paints menus and bars in the
        /// chosen style.
        /// </summary>
        public VisualStyle Style { get; set; }
        /// <summary>
        /// These customization and partial-menu settings are only stored and nothing in this stub
        /// reads them, so no customization dialog appears and menus always show all their visible
        /// items, unlike the library, which offers user customization and partial menus through
        /// them.
        /// </summary>
        public bool AllowUserRenaming { get; set; }
        public bool AutoLoadToolBarPositions { get; set; }
        public bool AutoPersistCustomization { get; set; }
        public bool EnableCustomizing { get; set; }
        public bool ExpandPartialMenusAfterDelay { get; set; }
        public bool ResetCustomization { get; set; }
        public bool ShowItemsInCustomizationDialog { get; set; }
        public int PartialMenusResetDelay { get; set; }
        public string CurrentBaseFormType { get; set; }
        public System.IO.MemoryStream BarPositionInfo { get; set; }
        public Bar MainMenuBar { get { foreach (var b in Bars) if ((b.BarStyle & BarStyle.IsMainMenu) != 0) return b; return null; } }

        public void BeginInit() { }
        public virtual void EndInit()
        {
            foreach (BarItem i in Items) i.Manager = this;
            if (Form == null) return;
            if (area == null)
            {
                area = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, Padding = Padding.Empty };
                area.Resize += (s, e) => Arrange();
                Form.Controls.Add(area);
            }
            for (int i = 0; i < Bars.Count; i++)
            {
                var b = Bars[i];
                if (controls.ContainsKey(b)) { controls[b].Rebuild(); continue; }
                var c = new CommandBar(b) { RowIndex = (b.BarStyle & BarStyle.IsMainMenu) != 0 ? 0 : 1, RowOffset = i, Margin = Padding.Empty };
                controls[b] = c;
                area.Controls.Add(c);
            }
            Arrange();
        }
        /// Orders the bar controls by row and offset; a bar that occupies a full row ends its row.
        internal void Arrange()
        {
            if (area == null) return;
            var list = new List<CommandBar>(controls.Values);
            list.Sort((a, b) => a.RowIndex != b.RowIndex ? a.RowIndex.CompareTo(b.RowIndex) : a.RowOffset.CompareTo(b.RowOffset));
            for (int i = 0; i < list.Count; i++)
            {
                var c = list[i];
                if (c.Parent == null && c.Visible) area.Controls.Add(c);
                if (c.Parent != area) continue;
                area.Controls.SetChildIndex(c, i);
                c.Size = c.OccupyFullRow ? new Size(Math.Max(1, area.ClientSize.Width), c.PreferredHeight) : new Size(c.PreferredWidth, c.PreferredHeight);
                area.SetFlowBreak(c, c.OccupyFullRow || i + 1 < list.Count && list[i + 1].RowIndex != c.RowIndex);
            }
        }
        internal void Removed(Bar bar)
        {
            if (!controls.TryGetValue(bar, out var c)) return;
            controls.Remove(bar);
            c.Dispose();
        }
        public CommandBar GetBarControl(Bar bar)
        {
            if (!controls.ContainsKey(bar)) EndInit();
            return controls.TryGetValue(bar, out var c) ? c : null;
        }
        /// <summary>
        /// Only each bar's visibility is written, keyed by "Bar." plus its name, so no docking
        /// position or other layout is saved, as the library's bar state includes.
        /// </summary>
        public void SaveBarState(Syncfusion.Runtime.Serialization.AppStateSerializer state)
        {
            foreach (var b in Bars) state.SerializeObject("Bar." + b.BarName, GetBarControl(b)?.Visible ?? true);
        }
        public void LoadBarState(Syncfusion.Runtime.Serialization.AppStateSerializer state)
        {
            for (int i = Bars.Count - 1; i >= 0; i--)
            {
                var b = Bars[i];
                var v = state.DeserializeObject("Bar." + b.BarName);
                var c = GetBarControl(b);
                if (v != null && c != null) c.Visible = Convert.ToBoolean(v);
            }
        }
        public void LoadDesignerBarState() { foreach (var c in controls.Values) c.Visible = true; }
        protected override void Dispose(bool disposing)
        {
            if (disposing) foreach (var c in controls.Values) c.Dispose();
            base.Dispose(disposing);
        }
    }

    public class BarCollection : System.Collections.ObjectModel.Collection<Bar>
    {
        readonly BarManager manager;
        internal BarCollection(BarManager manager) { this.manager = manager; }
        protected override void RemoveItem(int index) { var b = this[index]; base.RemoveItem(index); manager.Removed(b); }
    }

    public class MainFrameBarManager : BarManager
    {
        public MainFrameBarManager() { }
        public MainFrameBarManager(Form form) { Form = form; }
        public MainFrameBarManager(IContainer container, Form form) : base(container, form) { }
    }

    public class PopupMenu : Component
    {
        ContextMenuStrip strip;
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public ParentBarItem ParentBarItem { get; set; }
        public bool SynchronousPopup { get; set; }
        public event CancelMouseEventHandler BeforePopup;
        public bool IsShowing => strip != null && strip.Visible;
        public void Hide() => strip?.Close();
        public void Show(Control control, Point location)
        {
            var e = new CancelMouseEventArgs(new MouseEventArgs(MouseButtons.Right, 1, location.X, location.Y, 0));
            BeforePopup?.Invoke(this, e);
            if (e.Cancel || ParentBarItem == null || !ParentBarItem.RaiseBeforePopup()) return;
            strip?.Dispose();
            strip = new ContextMenuStrip();
            Strips.Fill(strip.Items, ParentBarItem.Items, ParentBarItem.SeparatorIndices, false, ParentBarItem.Manager);
            strip.Closed += (s, a) => ParentBarItem.OnPopupClosed(EventArgs.Empty);
            if (strip.Items.Count > 0) strip.Show(control, location);
        }
        protected override void Dispose(bool disposing) { if (disposing) strip?.Dispose(); base.Dispose(disposing); }
    }

    public class PopupMenusManager : Component
    {
        readonly Dictionary<Control, PopupMenu> menus = new Dictionary<Control, PopupMenu>();
        public PopupMenusManager() { }
        public PopupMenusManager(IContainer container) { container?.Add(this); }
        public void SetXPContextMenu(Control control, PopupMenu menu)
        {
            if (!menus.ContainsKey(control)) control.MouseUp += (s, e) => { if (e.Button == MouseButtons.Right && menus[control] != null) menus[control].Show(control, e.Location); };
            menus[control] = menu;
        }
    }

    /// A toolbar control that shows one bar.
    public class XPToolBar : Control
    {
        readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden };
        Bar bar = new Bar();
        public XPToolBar() { Controls.Add(strip); Height = 25; }
        public Bar Bar { get => bar; set { bar = value ?? new Bar(); Rebuild(); } }
        public BarItems Items => bar.Items;
        public List<int> SeparatorIndices => bar.SeparatorIndices;
        public VisualStyle Style { get; set; }
        public Syncfusion.Drawing.BrushInfo BackgroundColor { get; set; }
        public ImageList ImageList { get; set; }
        void Rebuild() => Strips.Fill(strip.Items, bar.Items, bar.SeparatorIndices, true, bar.Manager, false);
        protected override void OnCreateControl() { Rebuild(); base.OnCreateControl(); }
        protected override void OnVisibleChanged(EventArgs e) { if (Visible && IsHandleCreated) Rebuild(); base.OnVisibleChanged(e); }
    }
}

namespace Syncfusion.Windows.Forms.Tools
{
    using Syncfusion.Windows.Forms.Tools.XPMenus;

    /// The control that shows a bar of a bar manager: a menu strip for the main menu, a tool strip otherwise.
    public class CommandBar : Control
    {
        readonly ToolStrip strip;
        readonly Bar bar;
        int row, offset;
        internal CommandBar(Bar bar)
        {
            this.bar = bar;
            bool menu = (bar.BarStyle & BarStyle.IsMainMenu) != 0;
            strip = menu ? new MenuStrip() : new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
            strip.Dock = DockStyle.Fill;
            Controls.Add(strip);
            OccupyFullRow = menu;
            Rebuild();
        }
        internal void Rebuild() { Strips.Fill(strip.Items, bar.Items, bar.SeparatorIndices, !(strip is MenuStrip), bar.Manager, false); bar.Manager?.Arrange(); }
        internal int PreferredHeight => strip.PreferredSize.Height;
        internal int PreferredWidth => strip.PreferredSize.Width + 4;
        public bool OccupyFullRow { get; set; }
        public int RowIndex { get => row; set { row = value; bar.Manager?.Arrange(); } }
        public int RowOffset { get => offset; set { offset = value; bar.Manager?.Arrange(); } }
        /// <summary>
        /// Floating, the drop-down button and the chevron flags are only stored, so these bars
        /// never float and never show a chevron for items that do not fit, unlike the library's
        /// command bars.
        /// </summary>
        public bool DisableFloating { get; set; }
        public bool HideDropDownButton { get; set; }
        public bool HideChevron { get; set; }
        public void CalcCommandBarMaxLength(int length) { Width = Math.Max(length, PreferredWidth); }
        protected override void SetVisibleCore(bool value)
        {
            base.SetVisibleCore(value);
            if (value && Parent == null) bar.Manager?.Arrange();
        }
    }
}
