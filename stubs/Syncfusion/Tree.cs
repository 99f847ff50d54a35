// Stand-in for the commercial Windows Forms control library (tree view with nodes, selection, editing,
// painting events), drawn by itself on a plain Windows Forms control; it is not the real library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syncfusion.Drawing;

namespace Syncfusion.Windows.Forms.Tools
{
    /// <summary>
    /// TreeViewAdv lays out the children of a hidden root as rows: node collections set a node's
    /// parent on add and call Changed, which marks the layout dirty and repaints unless BeginUpdate
    /// is open. Layout rebuilds rows lazily when painting, hit-testing or measuring. Clicks and
    /// arrow keys go through ClickSelect, which applies the Control and Shift rules of the
    /// selection mode, then SetSelectedNode, which drops duplicates and nulls, can be cancelled,
    /// and raises AfterSelect. Label edits use a TextBox over the node text. The drag tracker
    /// registers itself on its tree, and OnPaint draws its drop marker.
    /// </summary>
    public enum TreeSelectionMode { Single, MultiSelectSameLevel, MultiSelectAll, MultiSelectMultiLevel }
    [Flags] public enum TreeViewDropPositions { None = 0, OnNode = 1, AboveNode = 2, BelowNode = 4 }
    public enum TreeNodeAdvSortType { Text, Custom }
    public enum TreeViewAdvAction { Unknown, ByMouse, ByKeyboard }

    public class TreeNodeAdvStyleInfo
    {
        public bool EnsureDefaultOptionedChild { get; set; }
        public bool ThemesEnabled { get; set; }
        public Font Font { get; set; }
        public Color TextColor { get; set; } = SystemColors.WindowText;
        public void ResetTextColor() => TextColor = SystemColors.WindowText;
        public int OpenImgIndex { get; set; } = -1;
        public int ClosedImgIndex { get; set; } = -1;
        public int NoChildrenImgIndex { get; set; } = -1;
    }

    public class StyleNamePair
    {
        public StyleNamePair(string name, TreeNodeAdvStyleInfo style) { Name = name; Style = style; }
        public string Name { get; }
        public TreeNodeAdvStyleInfo Style { get; }
    }

    public class TreeViewAdvNodeEventArgs : EventArgs
    {
        public TreeViewAdvNodeEventArgs(TreeNodeAdv node) { Node = node; }
        public TreeNodeAdv Node { get; }
    }
    public class TreeViewAdvCancelableNodeEventArgs : CancelEventArgs
    {
        public TreeViewAdvCancelableNodeEventArgs(TreeNodeAdv node) { Node = node; }
        public TreeNodeAdv Node { get; }
    }
    public class TreeViewAdvCancelableSelectionEventArgs : CancelEventArgs
    {
        public TreeViewAdvCancelableSelectionEventArgs(SelectedNodesCollection nodes, TreeViewAdvAction action) { SelectedNodes = nodes; Action = action; }
        public SelectedNodesCollection SelectedNodes { get; }
        public TreeViewAdvAction Action { get; }
    }
    public class TreeNodeAdvPaintEventArgs : EventArgs
    {
        public TreeNodeAdvPaintEventArgs(TreeNodeAdv node, Graphics g, Rectangle bounds, bool selected, bool active)
        { Node = node; Graphics = g; Bounds = bounds; Selected = selected; Active = active; }
        public TreeNodeAdv Node { get; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public bool Selected { get; }
        public bool Active { get; set; }
        public bool Handled { get; set; }
        public bool HandledText { get; set; }
        public bool HandledStateImageList { get; set; }
    }
    public class TreeNodeAdvBeforeEditEventArgs : CancelEventArgs
    {
        public TreeNodeAdvBeforeEditEventArgs(TreeNodeAdv node, TextBox box) { Node = node; TextBox = box; }
        public TreeNodeAdv Node { get; }
        public TextBox TextBox { get; }
    }
    public class TreeNodeAdvEditEventArgs : EventArgs
    {
        public TreeNodeAdvEditEventArgs(TreeNodeAdv node, string label) { Node = node; Label = label; }
        public TreeNodeAdv Node { get; }
        public string Label { get; set; }
    }
    public class TreeNodeAdvCancelableEditEventArgs : TreeNodeAdvEditEventArgs
    {
        public TreeNodeAdvCancelableEditEventArgs(TreeNodeAdv node, string label) : base(node, label) { }
        public bool Cancel { get; set; }
        public bool ContinueEditing { get; set; }
    }
    public class QueryAllowedPositionsEventArgs : EventArgs
    {
        public QueryAllowedPositionsEventArgs(TreeNodeAdv node, TreeViewDropPositions position)
        { HighlightNode = node; NewDropPosition = position; AllowedPositions = TreeViewDropPositions.AboveNode | TreeViewDropPositions.OnNode | TreeViewDropPositions.BelowNode; ShowSelectionHighlight = true; }
        public TreeNodeAdv HighlightNode { get; }
        public TreeViewDropPositions NewDropPosition { get; }
        public TreeViewDropPositions AllowedPositions { get; set; }
        public bool ShowSelectionHighlight { get; set; }
    }
    public delegate void TreeViewAdvNodeEventHandler(object sender, TreeViewAdvNodeEventArgs e);
    public delegate void TreeViewAdvCancelableNodeEventHandler(object sender, TreeViewAdvCancelableNodeEventArgs e);
    public delegate void TreeViewAdvCancelableSelectionEventHandler(object sender, TreeViewAdvCancelableSelectionEventArgs e);
    public delegate void TreeNodeAdvPaintEventHandler(object sender, TreeNodeAdvPaintEventArgs e);
    public delegate void TreeNodeAdvBeforeEditEventHandler(object sender, TreeNodeAdvBeforeEditEventArgs e);
    public delegate void TreeNodeAdvEditEventHandler(object sender, TreeNodeAdvEditEventArgs e);
    public delegate void TreeNodeAdvCancelableEditEventHandler(object sender, TreeNodeAdvCancelableEditEventArgs e);
    public delegate void QueryAllowedPositionsEventHandler(object sender, QueryAllowedPositionsEventArgs e);

    public class SelectedNodesCollection : ArrayList
    {
        public new TreeNodeAdv this[int index] { get => (TreeNodeAdv)base[index]; set => base[index] = value; }
    }

    public class TreeNodeAdvCollection : Syncfusion.Collections.ArrayListExt
    {
        readonly TreeNodeAdv owner;
        public TreeNodeAdvCollection(TreeNodeAdv owner) { this.owner = owner; }
        public TreeNodeAdvCollection() { } // a plain list of nodes that belongs to no node
        public new TreeNodeAdv this[int index] { get => (TreeNodeAdv)base[index]; set { base[index] = value; Adopt(value); } }
        void Adopt(object o) { if (owner == null) return; if (o is TreeNodeAdv n) { n.parent?.Nodes.Detach(n); n.parent = owner; } owner.TreeView?.Changed(); }
        void Detach(TreeNodeAdv n) { base.Remove(n); n.parent = null; }
        public override int Add(object value) { Adopt(value); return base.Add(value); }
        public override void AddRange(ICollection c) { foreach (var o in c) Adopt(o); base.AddRange(c); }
        public override void Insert(int index, object value) { Adopt(value); base.Insert(Math.Min(index, Count), value); }
        public override void RemoveAt(int index) { var t = owner?.TreeView; var n = base[index] as TreeNodeAdv; base.RemoveAt(index); if (owner != null && n != null) { n.parent = null; t?.Forget(n); } }
        internal void Reorder(List<TreeNodeAdv> order) { for (int i = 0; i < order.Count; i++) base[i] = order[i]; owner.TreeView?.Changed(); }
        public override void Clear()
        {
            var t = owner?.TreeView;
            if (owner != null) foreach (TreeNodeAdv n in this) { n.parent = null; t?.Forget(n); }
            base.Clear(); t?.Changed();
        }
    }

    public class TreeNodeAdv
    {
        internal TreeNodeAdv parent;
        internal TreeViewAdv tree;
        string text = "";
        bool expanded;
        public TreeNodeAdv() { Nodes = new TreeNodeAdvCollection(this); }
        public TreeNodeAdv(string text) : this() { this.text = text; }
        public TreeNodeAdvCollection Nodes { get; }
        public TreeNodeAdv Parent => parent;
        public TreeViewAdv TreeView => parent != null ? parent.TreeView : tree;
        public string Text { get => text; set { text = value ?? ""; TreeView?.Changed(); } }
        public object Tag { get; set; }
        public Font Font { get => NodeStyle.Font ?? TreeView?.Font; set => NodeStyle.Font = value; }
        public Color TextColor { get => NodeStyle.TextColor; set => NodeStyle.TextColor = value; }
        public bool Enabled { get; set; } = true;
        public string HelpText { get; set; }
        public SortOrder SortOrder { get; set; }
        int height;
        public int Height { get => height > 0 ? height : TreeView?.ItemHeight ?? 17; set { height = value; TreeView?.Changed(); } }
        public void Sort(TreeNodeAdvSortType type)
        {
            if (SortOrder == SortOrder.None || type != TreeNodeAdvSortType.Text) return;
            var list = new List<TreeNodeAdv>(); foreach (TreeNodeAdv n in Nodes) list.Add(n);
            list.Sort((a, b) => string.Compare(a.Text, b.Text, StringComparison.CurrentCulture) * (SortOrder == SortOrder.Descending ? -1 : 1));
            Nodes.Reorder(list);
        }
        public TreeNodeAdvStyleInfo NodeStyle { get; } = new TreeNodeAdvStyleInfo();
        internal int ImageIndex => !HasChildren ? NodeStyle.NoChildrenImgIndex : Expanded ? NodeStyle.OpenImgIndex : NodeStyle.ClosedImgIndex;
        public TreeViewDropPositions AllowedDropPositions { get; set; } = TreeViewDropPositions.AboveNode | TreeViewDropPositions.OnNode | TreeViewDropPositions.BelowNode;
        public int Level => parent == null ? 0 : parent.Level + 1;
        int Index => parent == null ? -1 : parent.Nodes.IndexOf(this);
        public virtual bool HasChildren => Nodes.Count > 0;
        public bool IsSelected => TreeView != null && TreeView.SelectedNodes.Contains(this);
        public TreeNodeAdv NextNode => parent != null && Index + 1 < parent.Nodes.Count ? parent.Nodes[Index + 1] : null;
        public TreeNodeAdv PrevNode => parent != null && Index > 0 ? parent.Nodes[Index - 1] : null;
        public TreeNodeAdv LastNode => Nodes.Count > 0 ? Nodes[Nodes.Count - 1] : null;
        public TreeNodeAdv FirstNode => Nodes.Count > 0 ? Nodes[0] : null;
        public Rectangle Bounds => TreeView?.NodeBounds(this, false) ?? Rectangle.Empty;
        public Rectangle TextBounds => TreeView?.NodeBounds(this, true) ?? Rectangle.Empty;
        public int StateImageX => TreeView?.ImageX(this) ?? 0;
        public bool Expanded
        {
            get => expanded || parent == null;
            set { if (value) Expand(); else Collapse(); }
        }
        public void Expand()
        {
            var t = TreeView;
            if (expanded || tree != null) return;
            if (t != null && !t.Raise(this, true)) return;
            expanded = true; t?.Changed(); t?.Raised(this, true);
        }
        public void Collapse()
        {
            var t = TreeView;
            if (!expanded || tree != null) return;
            if (t != null && !t.Raise(this, false)) return;
            expanded = false; t?.Changed(); t?.Raised(this, false);
        }
        public void CollapseAll() { foreach (TreeNodeAdv n in Nodes) n.CollapseAll(); if (parent != null) Collapse(); }
        internal void EnsureVisible() { for (var p = parent; p != null && p.parent != null; p = p.parent) p.Expand(); TreeView?.ScrollTo(this); }
        public void BringIntoView() => EnsureVisible();
        public void RecalculateAllDimensions() => TreeView?.Changed();
        public override string ToString() => text;
    }

    /// A tree drawn by itself: rows of nodes with expand boxes, images and text; single and multiple
    /// selection, label editing, drag start and the paint events.
    public class TreeViewAdv : ScrollableControl, ISupportInitialize
    {
        TreeNodeAdv root = new TreeNodeAdv();
        readonly SelectedNodesCollection selected = new SelectedNodesCollection();
        readonly List<TreeNodeAdv> rows = new List<TreeNodeAdv>();
        readonly List<int> tops = new List<int>();
        TreeNodeAdv baseNode, editNode;
        TextBox editor;
        int updating, itemHeight = 17, indent = 16;
        bool dirty = true, dragReady;
        Point downAt;

        public TreeViewAdv()
        {
            root.tree = this;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            AutoScroll = true;
            BackColor = SystemColors.Window;
        }

        public TreeNodeAdv Root { get => root; set { root = value; root.tree = this; Changed(); } }
        public TreeNodeAdvCollection Nodes => root.Nodes;
        public SelectedNodesCollection SelectedNodes => selected;
        public virtual TreeSelectionMode SelectionMode { get; set; }
        public int ItemHeight { get => itemHeight; set { itemHeight = Math.Max(4, value); Changed(); } }
        public int Indent { get => indent; set { indent = value; Changed(); } }
        public bool LabelEdit { get; set; }
        public bool FullRowSelect { get; set; }
        public bool HideSelection { get; set; }
        public bool ShowLines { get; set; } = true;
        public bool ShowPlusMinus { get; set; } = true;
        public bool ShowRootLines { get; set; } = true;
        public bool KeepDottedSelection { get; set; }
        public bool AllowMouseBasedSelection { get; set; } = true;
        public bool OwnerDrawNodes { get; set; }
        public bool ThemesEnabled { get; set; }
        public bool IgnoreThemeBackground { get; set; }
        public bool HasControlFocus => ContainsFocus;
        public bool Updating => updating > 0;
        public Color LineColor { get; set; } = SystemColors.GrayText;
        public BrushInfo BackgroundColor { get; set; } = new BrushInfo(SystemColors.Window);
        public BrushInfo SelectedNodeBackground { get; set; } = new BrushInfo(SystemColors.Highlight);
        public BrushInfo InactiveSelectedNodeBackground { get; set; } = new BrushInfo(SystemColors.ControlDark);
        public ImageList StateImageList { get; set; }
        public ToolTipAdv ToolTipControl { get; } = new ToolTipAdv { Visible = false };
        public ToolTipAdv HelpTextControl { get; } = new ToolTipAdv { Visible = false };
        public List<StyleNamePair> BaseStylePairs { get; } = new List<StyleNamePair>();
        public virtual TreeNodeAdv RMouseDownNode { get; set; }
        internal TreeViewAdvDragHighlightTracker Tracker;
        public Color BorderColor { get; set; }
        public bool HorizontalThumbTrack { get; set; }
        public bool VerticalThumbTrack { get; set; }
        public bool KeepDragCapturePoint { get; set; }
        public bool SmartSizeBox { get; set; }
        public int VScrollPos { get => -AutoScrollPosition.Y / itemHeight; set => AutoScrollPosition = new Point(-AutoScrollPosition.X, Math.Max(0, value) * itemHeight); }
        public bool DragOnText { get; set; }
        public bool EnsureVisibleSelectedNode { get; set; } = true;
        public string PathSeparator { get; set; } = "\\";
        public string ScrollTipFormat { get; set; }
        public ScrollBars AutoScrolling { get => AutoScroll ? ScrollBars.Both : ScrollBars.None; set => AutoScroll = value != ScrollBars.None; }

        public virtual TreeNodeAdv SelectedNode
        {
            get => selected.Count > 0 ? selected[0] : null;
            set
            {
                var list = new ArrayList();
                if (value != null) list.Add(value);
                baseNode = value;
                SetSelectedNode(list, selected, TreeViewAdvAction.Unknown, true, true);
            }
        }

        public event TreeViewAdvCancelableNodeEventHandler BeforeExpand, BeforeCollapse;
        public event TreeViewAdvNodeEventHandler AfterExpand, AfterCollapse;
        public event EventHandler AfterSelect;
        public event TreeNodeAdvPaintEventHandler BeforeNodePaint, AfterNodePaint;
        public event TreeNodeAdvBeforeEditEventHandler BeforeEdit;
        public event TreeNodeAdvCancelableEditEventHandler NodeEditorValidating, NodeEditorValidateString;
        public event TreeNodeAdvEditEventHandler NodeEditorValidated;
        public event ItemDragEventHandler ItemDrag;
        public event ScrollEventHandler HorizontalScroll, VerticalScroll;

        public void BeginInit() { }
        public void EndInit() => Changed();
        public void BeginUpdate() => updating++;
        public void EndUpdate() { if (updating > 0) updating--; if (updating == 0) Changed(); }

        internal void Changed()
        {
            dirty = true;
            if (updating == 0) Invalidate();
        }
        internal void Forget(TreeNodeAdv n)
        {
            if (selected.Contains(n)) { selected.Remove(n); OnAfterSelect(EventArgs.Empty); }
            foreach (TreeNodeAdv c in n.Nodes) Forget(c);
            Changed();
        }
        internal bool Raise(TreeNodeAdv n, bool expand)
        {
            var e = new TreeViewAdvCancelableNodeEventArgs(n);
            if (expand) OnBeforeExpand(e); else OnBeforeCollapse(e);
            return !e.Cancel;
        }
        internal void Raised(TreeNodeAdv n, bool expand)
        {
            var e = new TreeViewAdvNodeEventArgs(n);
            if (expand) OnAfterExpand(e); else OnAfterCollapse(e);
        }

        void Layout()
        {
            if (!dirty) return;
            dirty = false;
            rows.Clear(); tops.Clear();
            int y = 0;
            void Add(TreeNodeAdv p) { foreach (TreeNodeAdv n in p.Nodes) { rows.Add(n); tops.Add(y); y += n.Height; if (n.Expanded) Add(n); } }
            Add(root);
            AutoScrollMinSize = new Size(0, y);
        }
        int Top(int row) => tops[row] + AutoScrollPosition.Y;
        internal int ImageX(TreeNodeAdv n) => 2 + (n.Level - (ShowRootLines ? 0 : 1)) * indent + AutoScrollPosition.X;
        int TextX(TreeNodeAdv n)
        {
            int x = ImageX(n);
            var list = StateImageList;
            return list != null && n.ImageIndex >= 0 ? x + list.ImageSize.Width + 3 : x;
        }
        internal Rectangle NodeBounds(TreeNodeAdv n, bool text)
        {
            Layout();
            int r = rows.IndexOf(n);
            if (r < 0) return Rectangle.Empty;
            int x = text ? TextX(n) : ImageX(n);
            int w = text ? TextRenderer.MeasureText(n.Text, n.Font ?? Font).Width + 2 : ClientSize.Width - x;
            return new Rectangle(x, Top(r), w, n.Height);
        }
        internal void ScrollTo(TreeNodeAdv n)
        {
            Layout();
            int r = rows.IndexOf(n);
            if (r < 0) return;
            int y = tops[r];
            if (y < -AutoScrollPosition.Y || y + n.Height > -AutoScrollPosition.Y + ClientSize.Height)
                AutoScrollPosition = new Point(-AutoScrollPosition.X, Math.Max(0, y - ClientSize.Height / 2));
            Invalidate();
        }

        public TreeNodeAdv GetNodeAtPoint(int x, int y) => GetNodeAtPoint(new Point(x, y));
        public TreeNodeAdv PointToNode(Point p) => GetNodeAtPoint(p);
        public TreeNodeAdv GetNodeAtPoint(Point p)
        {
            Layout();
            int y = p.Y - AutoScrollPosition.Y;
            for (int r = 0; r < rows.Count; r++) if (y >= tops[r] && y < tops[r] + rows[r].Height) return rows[r];
            return null;
        }
        public Point NodeToPoint(TreeNodeAdv n) => NodeBounds(n, true).Location;
        public int NodeToRowIndex(TreeNodeAdv n) { Layout(); return rows.IndexOf(n); }

        public void SetSelectionBaseNode(TreeNodeAdv node) => baseNode = node;
        public void SetSelectedNode(ArrayList nodes, ArrayList oldNodes, TreeViewAdvAction action, bool raiseEvents, bool updateView)
        {
            var next = new SelectedNodesCollection();
            foreach (TreeNodeAdv n in nodes) if (n != null && !next.Contains(n)) next.Add(n);
            if (raiseEvents)
            {
                var e = new TreeViewAdvCancelableSelectionEventArgs(next, action);
                OnBeforeSelect(e);
                if (e.Cancel) return;
            }
            selected.Clear();
            selected.AddRange(next);
            if (updateView) { if (selected.Count > 0 && EnsureVisibleSelectedNode) ScrollTo(selected[0]); Invalidate(); }
            if (raiseEvents) OnAfterSelect(EventArgs.Empty);
        }

        void ClickSelect(TreeNodeAdv n, Keys mods)
        {
            var list = new ArrayList();
            bool multi = SelectionMode != TreeSelectionMode.Single;
            if (multi && (mods & Keys.Control) != 0)
            {
                list.AddRange(selected);
                if (list.Contains(n)) list.Remove(n);
                else if (SelectionMode != TreeSelectionMode.MultiSelectSameLevel || list.Count == 0 || ((TreeNodeAdv)list[0]).Parent == n.Parent) list.Add(n);
                else { list.Clear(); list.Add(n); }
            }
            else if (multi && (mods & Keys.Shift) != 0 && baseNode != null && rows.Contains(baseNode))
            {
                int a = rows.IndexOf(baseNode), b = rows.IndexOf(n);
                for (int i = Math.Min(a, b); i <= Math.Max(a, b); i++)
                    if (SelectionMode != TreeSelectionMode.MultiSelectSameLevel || rows[i].Parent == baseNode.Parent) list.Add(rows[i]);
            }
            else { list.Add(n); baseNode = n; }
            SetSelectedNode(list, selected, TreeViewAdvAction.ByMouse, true, true);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (editor != null) EndEdit(false);
            Focus();
            base.OnMouseDown(e);
            var n = GetNodeAtPoint(e.Location);
            if (e.Button == MouseButtons.Right) RMouseDownNode = n;
            if (n == null) return;
            int box = ImageX(n) - indent;
            if (e.Button == MouseButtons.Left && n.HasChildren && e.X >= box && e.X < box + indent && e.Clicks == 1) { n.Expanded = !n.Expanded; return; }
            if (e.Button == MouseButtons.Left && e.Clicks == 2 && n.HasChildren) n.Expanded = !n.Expanded;
            if (AllowMouseBasedSelection && !(e.Button == MouseButtons.Right && selected.Contains(n))) ClickSelect(n, ModifierKeys);
            dragReady = e.Button == MouseButtons.Left; downAt = e.Location;
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (dragReady && e.Button == MouseButtons.Left && (Math.Abs(e.X - downAt.X) > SystemInformation.DragSize.Width || Math.Abs(e.Y - downAt.Y) > SystemInformation.DragSize.Height))
            {
                dragReady = false;
                if (SelectedNode != null) OnItemDrag(new ItemDragEventArgs(e.Button, selected.ToArray(typeof(TreeNodeAdv))));
            }
        }
        protected override void OnMouseUp(MouseEventArgs e) { dragReady = false; base.OnMouseUp(e); }
        protected override void OnMouseHover(EventArgs e)
        {
            base.OnMouseHover(e);
            var p = PointToClient(MousePosition);
            var n = GetNodeAtPoint(p);
            if (n != null && NodeBounds(n, true).Right > ClientSize.Width) ToolTipControl.ShowPopup(this, n.Text, p);
        }
        protected override bool IsInputKey(Keys keyData) => (keyData & Keys.KeyCode) is Keys.Up or Keys.Down or Keys.Left or Keys.Right || base.IsInputKey(keyData);
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            Layout();
            var n = SelectedNode;
            int r = n == null ? -1 : rows.IndexOf(n);
            switch (e.KeyCode)
            {
                case Keys.Down: if (r + 1 < rows.Count) ClickSelect(rows[r + 1], e.Modifiers); break;
                case Keys.Up: if (r > 0) ClickSelect(rows[r - 1], e.Modifiers); break;
                case Keys.Right: if (n != null) n.Expand(); break;
                case Keys.Left: if (n != null) { if (n.Expanded && n.HasChildren) n.Collapse(); else if (n.Parent != root && n.Parent != null) ClickSelect(n.Parent, Keys.None); } break;
                case Keys.F2: if (LabelEdit) BeginEdit(); break;
                default: return;
            }
            e.Handled = true;
        }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }
        protected override void OnScroll(ScrollEventArgs se)
        {
            base.OnScroll(se);
            if (se.ScrollOrientation == ScrollOrientation.VerticalScroll) VerticalScroll?.Invoke(this, se); else HorizontalScroll?.Invoke(this, se);
            Invalidate();
        }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); Invalidate(); }

        public void BeginEdit() => BeginEdit(SelectedNode);
        public void BeginEdit(TreeNodeAdv node)
        {
            if (node == null || editor != null) return;
            var b = NodeBounds(node, true);
            var box = new TextBox { Text = node.Text, Bounds = new Rectangle(b.X, b.Y, Math.Max(100, ClientSize.Width - b.X), b.Height) };
            var e = new TreeNodeAdvBeforeEditEventArgs(node, box);
            OnBeforeEdit(e);
            if (e.Cancel) { box.Dispose(); return; }
            editNode = node;
            editor = box;
            editor.KeyDown += (s, k) => { if (k.KeyCode == Keys.Enter) { EndEdit(false); k.Handled = true; } else if (k.KeyCode == Keys.Escape) { EndEdit(true); k.Handled = true; } };
            editor.LostFocus += (s, a) => { if (editor != null) EndEdit(false); };
            Controls.Add(editor);
            editor.Focus();
            editor.SelectAll();
        }
        public bool IsEditing => editor != null;
        public void EndEdit() => EndEdit(false);
        public virtual void EndEdit(bool cancel)
        {
            if (editor == null) return;
            var box = editor; var node = editNode;
            if (!cancel)
            {
                var v = new TreeNodeAdvCancelableEditEventArgs(node, box.Text);
                NodeEditorValidateString?.Invoke(this, v);
                if (!v.Cancel) NodeEditorValidating?.Invoke(this, v);
                if (v.ContinueEditing) return;
                if (!v.Cancel) { node.Text = v.Label; OnNodeEditorValidated(new TreeNodeAdvEditEventArgs(node, node.Text)); }
            }
            editor = null; editNode = null;
            Controls.Remove(box); box.Dispose();
            Focus();
        }

        protected virtual void OnBeforeExpand(TreeViewAdvCancelableNodeEventArgs e) => BeforeExpand?.Invoke(this, e);
        protected virtual void OnAfterExpand(TreeViewAdvNodeEventArgs e) => AfterExpand?.Invoke(this, e);
        protected virtual void OnBeforeCollapse(TreeViewAdvCancelableNodeEventArgs e) => BeforeCollapse?.Invoke(this, e);
        protected virtual void OnAfterCollapse(TreeViewAdvNodeEventArgs e) => AfterCollapse?.Invoke(this, e);
        protected virtual void OnBeforeSelect(TreeViewAdvCancelableSelectionEventArgs e) { }
        protected virtual void OnAfterSelect(EventArgs e) => AfterSelect?.Invoke(this, e);
        protected virtual void OnBeforeNodePaint(TreeNodeAdvPaintEventArgs e) => BeforeNodePaint?.Invoke(this, e);
        protected virtual void OnAfterNodePaint(TreeNodeAdvPaintEventArgs e) => AfterNodePaint?.Invoke(this, e);
        protected virtual void OnBeforeEdit(TreeNodeAdvBeforeEditEventArgs e) => BeforeEdit?.Invoke(this, e);
        protected virtual void OnNodeEditorValidated(TreeNodeAdvEditEventArgs e) => NodeEditorValidated?.Invoke(this, e);
        protected virtual void OnItemDrag(ItemDragEventArgs e) => ItemDrag?.Invoke(this, e);
        protected virtual void OnScrollbarsVisibleChanged(EventArgs e) { }

        protected virtual void DrawBackground(PaintEventArgs e)
        {
            BrushPaint.FillRectangle(e.Graphics, ClientRectangle, BackgroundColor ?? new BrushInfo(BackColor));
        }
        protected virtual void ThemedPaintBackground(Graphics g, Rectangle bounds, Rectangle clip) { }

        protected override void OnPaint(PaintEventArgs e)
        {
            Layout();
            using (var back = new SolidBrush(BackColor)) e.Graphics.FillRectangle(back, ClientRectangle);
            DrawBackground(e);
            if (ThemesEnabled) ThemedPaintBackground(e.Graphics, ClientRectangle, e.ClipRectangle);
            using (var pen = new Pen(LineColor))
                for (int r = 0; r < rows.Count && Top(r) < ClientSize.Height; r++)
                {
                    var n = rows[r];
                    int y = Top(r), x = ImageX(n);
                    if (y + n.Height < 0) continue;
                    var bounds = new Rectangle(x, y, ClientSize.Width - x, n.Height);
                    bool sel = selected.Contains(n);
                    var pe = new TreeNodeAdvPaintEventArgs(n, e.Graphics, bounds, sel, sel && Focused);
                    OnBeforeNodePaint(pe);
                    if (!pe.Handled) PaintNode(e.Graphics, n, pe, pen, y);
                    OnAfterNodePaint(pe);
                    if (Tracker != null && Tracker.ShowHighlight && Tracker.HighlightNode == n)
                    {
                        var b = NodeBounds(n, true);
                        if (Tracker.DropPosition == TreeViewDropPositions.OnNode) e.Graphics.DrawRectangle(SystemPens.Highlight, b.X, b.Y, b.Width - 1, b.Height - 1);
                        else { int ly = Tracker.DropPosition == TreeViewDropPositions.AboveNode ? b.Top : b.Bottom - 1; e.Graphics.DrawLine(SystemPens.WindowText, b.X, ly, ClientSize.Width, ly); }
                    }
                }
            base.OnPaint(e);
        }

        void PaintNode(Graphics g, TreeNodeAdv n, TreeNodeAdvPaintEventArgs pe, Pen pen, int y)
        {
            int x = ImageX(n), mid = y + itemHeight / 2;
            if (ShowPlusMinus && n.HasChildren)
            {
                var box = new Rectangle(x - indent / 2 - 5, mid - 4, 8, 8);
                g.DrawRectangle(pen, box);
                g.DrawLine(pen, box.Left + 2, mid, box.Right - 2, mid);
                if (!n.Expanded) g.DrawLine(pen, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2);
            }
            var list = StateImageList;
            if (!pe.HandledStateImageList && list != null && n.ImageIndex >= 0 && n.ImageIndex < list.Images.Count)
                g.DrawImage(list.Images[n.ImageIndex], x, y + (itemHeight - list.ImageSize.Height) / 2, list.ImageSize.Width, list.ImageSize.Height);
            if (pe.HandledText) return;
            var tb = NodeBounds(n, true);
            var color = n.Enabled ? n.TextColor : SystemColors.GrayText;
            if (pe.Selected && (Focused || !HideSelection))
            {
                var brush = Focused || pe.Active ? SelectedNodeBackground : InactiveSelectedNodeBackground;
                BrushPaint.FillRectangle(g, FullRowSelect ? pe.Bounds : tb, brush);
                color = color == SystemColors.WindowText ? SystemColors.HighlightText : DrawingUtils.AdjustForeColorBrightnessForBackColor(color, brush.BackColor, 0.75f);
            }
            TextRenderer.DrawText(g, n.Text, n.Font ?? Font, tb, color, TextFormatFlags.Top | TextFormatFlags.Left | TextFormatFlags.NoPrefix);
        }
    }

    /// Tracks the node under the mouse while dragging and works out where a drop would go.
    public class TreeViewAdvDragHighlightTracker
    {
        readonly TreeViewAdv tree;
        public TreeViewAdvDragHighlightTracker(TreeViewAdv tree) { this.tree = tree; tree.Tracker = this; }
        internal bool ShowHighlight;
        public int WaitTimeBeforeExpand { get; set; }
        public int EdgeSensitivityOnTop { get; set; }
        public int EdgeSensitivityAtBottom { get; set; }
        public TreeNodeAdv HighlightNode { get; private set; }
        public TreeViewDropPositions DropPosition { get; private set; }
        public event QueryAllowedPositionsEventHandler QueryAllowedPositionsForNode;
        public void SetHighlightNode(TreeNodeAdv node, Point clientPoint)
        {
            if (node == null) { ClearHighlightNode(); return; }
            var b = node.Bounds;
            int top = EdgeSensitivityOnTop, bottom = EdgeSensitivityAtBottom;
            var pos = clientPoint.Y < b.Top + top ? TreeViewDropPositions.AboveNode
                : clientPoint.Y >= b.Bottom - bottom ? TreeViewDropPositions.BelowNode : TreeViewDropPositions.OnNode;
            var e = new QueryAllowedPositionsEventArgs(node, pos);
            e.AllowedPositions = node.AllowedDropPositions;
            QueryAllowedPositionsForNode?.Invoke(this, e);
            var allowed = e.AllowedPositions;
            if (allowed == TreeViewDropPositions.None) { ClearHighlightNode(); return; }
            if ((allowed & pos) == 0)
                pos = (allowed & TreeViewDropPositions.BelowNode) != 0 ? TreeViewDropPositions.BelowNode : (allowed & TreeViewDropPositions.OnNode) != 0 ? TreeViewDropPositions.OnNode : TreeViewDropPositions.AboveNode;
            HighlightNode = node; DropPosition = pos; ShowHighlight = e.ShowSelectionHighlight;
            tree.Invalidate();
        }
        public void ClearHighlightNode() { HighlightNode = null; DropPosition = TreeViewDropPositions.None; tree.Invalidate(); }
    }
}
