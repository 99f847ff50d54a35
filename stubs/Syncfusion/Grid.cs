// Stand-in for the commercial Windows Forms control library (grid with cells, styles, selection and
// in-place editing), drawn by itself on a plain Windows Forms control; it is not the real library.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Syncfusion.Drawing;

namespace Syncfusion.Windows.Forms.Grid
{
    public enum GridBorderStyle { None, Solid, Dashed, Dotted, DashDot, DashDotDot, Standard }
    public enum GridHorizontalAlignment { Left, Center, Right }
    public enum GridVerticalAlignment { Top, Middle, Bottom }
    public enum GridCellAppearance { Raised, Flat, Sunken }
    public enum GridImageSizeMode { Normal, SizeToFit }
    [Flags] public enum GridSelectionFlags { None = 0 }
    [Flags] public enum GridCellActivateAction { None = 0 }
    [Flags] public enum GridControllerOptions { None = 0 }
    [Flags] public enum GridResizeCellsBehavior { None = 0 }
    [Flags] public enum GridSetCurrentCellOptions { None = 0, BeginEndUpdate = 1 }
    public enum GridSelectionReason { SetCurrentCell, MouseDown, KeyboardSelection, SelectControl }

    public class GridBorder
    {
        public GridBorder(GridBorderStyle style) : this(style, SystemColors.ControlDark) { }
        public GridBorder(GridBorderStyle style, Color color) { Style = style; Color = color; }
        public GridBorderStyle Style { get; }
        public Color Color { get; }
    }

    public class GridBordersInfo
    {
        public GridBorder Top { get; set; }
        public GridBorder Bottom { get; set; }
        public GridBorder Left { get; set; }
        public GridBorder Right { get; set; }
        public GridBorder All { set { Top = Bottom = Left = Right = value; } }
        internal void CopyTo(GridBordersInfo o) { if (Top != null) o.Top = Top; if (Bottom != null) o.Bottom = Bottom; if (Left != null) o.Left = Left; if (Right != null) o.Right = Right; }
    }

    public class GridFontInfo
    {
        internal bool? bold; internal string face;
        public bool Bold { get => bold ?? false; set => bold = value; }
        public string Facename { get => face; set => face = value; }
        internal GridStyleInfo Owner;
        public Font GdipFont
        {
            get
            {
                var f = Owner?.Resolved;
                string name = f?.face ?? face ?? Control.DefaultFont.FontFamily.Name;
                bool b = f?.bold ?? bold ?? false;
                // The size is always that of Control.DefaultFont, since this font info has no size
                // unlike the real one; only the face and bold are taken from the style and its
                // base styles.
                return new Font(name, Control.DefaultFont.Size, b ? FontStyle.Bold : FontStyle.Regular);
            }
        }
    }

    public class GridStyleInfoIdentity
    {
        internal GridStyleInfoIdentity(int row, int col) { RowIndex = row; ColIndex = col; }
        public int RowIndex { get; }
        public int ColIndex { get; }
    }

    public static class GridStyleInfoStore
    {
        public static class TagProperty
        {
            public static bool IsCloneable { get; set; }
            public static bool IsDisposable { get; set; }
        }
    }

    /// The style of one cell or base style; what a cell leaves unset comes from its base style.
    public class GridStyleInfo
    {
        readonly Hashtable values = new Hashtable();
        internal GridControl Grid;
        public GridStyleInfo() { Borders = new GridBordersInfo(); Font = new GridFontInfo { Owner = this }; }
        internal GridStyleInfo(GridControl grid, int row, int col) : this() { Grid = grid; CellIdentity = new GridStyleInfoIdentity(row, col); }
        T Get<T>(string key, T def)
        {
            if (values.ContainsKey(key)) return (T)values[key];
            var b = BaseOf();
            return b != null ? b.Get(key, def) : def;
        }
        void Set(string key, object v) { values[key] = v; Grid?.Invalidate(); }
        GridStyleInfo BaseOf()
        {
            if (Grid == null) return null;
            string name = values["BaseStyle"] as string ?? (CellIdentity == null ? null : CellIdentity.RowIndex == 0 ? "Column Header" : CellIdentity.ColIndex == 0 ? "Row Header" : "Standard");
            var b = name == null ? null : Grid.BaseStylesMap[name];
            return b == null || b.StyleInfo == this ? null : b.StyleInfo;
        }
        internal GridFontInfo Resolved
        {
            get
            {
                var r = new GridFontInfo();
                for (var s = this; s != null; s = s.BaseOf()) { r.bold = r.bold ?? s.Font.bold; r.face = r.face ?? s.Font.face; }
                return r;
            }
        }
        internal GridBordersInfo ResolvedBorders
        {
            get
            {
                var r = new GridBordersInfo();
                var chain = new List<GridStyleInfo>();
                for (var s = this; s != null && chain.Count < 8; s = s.BaseOf()) chain.Insert(0, s);
                foreach (var s in chain) s.Borders.CopyTo(r);
                return r;
            }
        }

        public GridStyleInfoIdentity CellIdentity { get; }
        public GridBordersInfo Borders { get; private set; }
        public GridFontInfo Font { get; private set; }
        public string Text { get => Get("Text", ""); set => Set("Text", value ?? ""); }
        public object Tag { get => Get<object>("Tag", null); set => Set("Tag", value); }
        public string BaseStyle { get => values["BaseStyle"] as string; set => Set("BaseStyle", value); }
        public void ResetBaseStyle() { values.Remove("BaseStyle"); }
        public Color BackColor { get => Interior.BackColor; set => Interior = new BrushInfo(value); }
        public BrushInfo Interior { get => Get("Interior", new BrushInfo(SystemColors.Window)); set => Set("Interior", value); }
        public Color TextColor { get => Get("TextColor", SystemColors.WindowText); set => Set("TextColor", value); }
        /// <summary>
        /// Only stored: every cell is painted flat, whereas the real grid draws raised and sunken
        /// cells with 3D edges.
        /// </summary>
        public GridCellAppearance CellAppearance { get => Get("CellAppearance", GridCellAppearance.Flat); set => Set("CellAppearance", value); }
        public GridHorizontalAlignment HorizontalAlignment { get => Get("HorizontalAlignment", GridHorizontalAlignment.Left); set => Set("HorizontalAlignment", value); }
        public GridVerticalAlignment VerticalAlignment { get => Get("VerticalAlignment", GridVerticalAlignment.Top); set => Set("VerticalAlignment", value); }
        public bool WrapText { get => Get("WrapText", true); set => Set("WrapText", value); }
        public StringTrimming Trimming { get => Get("Trimming", StringTrimming.None); set => Set("Trimming", value); }
        public bool AllowEnter { get => Get("AllowEnter", false); set => Set("AllowEnter", value); }
        public bool ReadOnly { get => Get("ReadOnly", false); set => Set("ReadOnly", value); }
        public string CellType { get => Get("CellType", "TextBox"); set => Set("CellType", value); }
        public ImageList ImageList { get => Get<ImageList>("ImageList", null); set => Set("ImageList", value); }
        public int ImageIndex { get => Get("ImageIndex", -1); set => Set("ImageIndex", value); }
        public GridImageSizeMode ImageSizeMode { get => Get("ImageSizeMode", GridImageSizeMode.Normal); set => Set("ImageSizeMode", value); }
        /// <summary>
        /// Only stored: no tip appears when the mouse rests on a cell, unlike the real grid.
        /// </summary>
        public string CellTipText { get => Get("CellTipText", ""); set => Set("CellTipText", value); }

        /// Copies what is set in the other style into this one.
        internal void ModifyStyle(GridStyleInfo o)
        {
            foreach (DictionaryEntry d in o.values) values[d.Key] = d.Value;
            o.Borders.CopyTo(Borders);
            if (o.Font.bold.HasValue) Font.bold = o.Font.bold;
            if (o.Font.face != null) Font.face = o.Font.face;
        }
    }

    public class GridBaseStyle
    {
        public GridBaseStyle() { }
        public GridBaseStyle(string name, bool system) { Name = name; }
        public string Name { get; set; }
        public GridStyleInfo StyleInfo { get; } = new GridStyleInfo();
    }

    /// The named base styles of a grid; it starts with Standard, Header, Row Header and Column Header.
    public class GridBaseStylesMap : List<GridBaseStyle>
    {
        internal GridBaseStylesMap(GridControl grid)
        {
            foreach (var n in new[] { "Standard", "Header", "Row Header", "Column Header" })
            {
                var b = new GridBaseStyle { Name = n };
                b.StyleInfo.Grid = grid;
                if (n != "Standard") b.StyleInfo.Interior = new BrushInfo(SystemColors.Control);
                if (n.EndsWith(" Header")) b.StyleInfo.BaseStyle = "Header";
                Add(b);
            }
        }
        public GridBaseStyle this[string name] => Find(b => b.Name == name);
        /// A style whose name is already there is merged into the existing one.
        public new void AddRange(IEnumerable<GridBaseStyle> styles)
        {
            foreach (var s in styles)
            {
                var old = this[s.Name];
                if (old != null) old.StyleInfo.ModifyStyle(s.StyleInfo);
                else { s.StyleInfo.Grid = this[0].StyleInfo.Grid; Add(s); }
            }
        }
    }

    public class GridColWidth
    {
        public GridColWidth(int index, int width) { Index = index; Width = width; }
        public int Index { get; }
        public int Width { get; }
    }

    public class GridRangeInfo
    {
        GridRangeInfo(int top, int left, int bottom, int right) { Top = top; Left = left; Bottom = bottom; Right = right; }
        public static GridRangeInfo Cell(int row, int col) => new GridRangeInfo(row, col, row, col);
        public static GridRangeInfo Cells(int top, int left, int bottom, int right) => new GridRangeInfo(Math.Min(top, bottom), Math.Min(left, right), Math.Max(top, bottom), Math.Max(left, right));
        /// <summary>
        /// A whole row is kept here as an ordinary cell range over columns 0 to int.MaxValue, while
        /// the real GridRangeInfo marks such a range as a row range.
        /// </summary>
        public static GridRangeInfo Row(int row) => new GridRangeInfo(row, 0, row, int.MaxValue);
        public int Top { get; }
        public int Left { get; }
        public int Bottom { get; }
        public int Right { get; }
        public int Height => Bottom - Top + 1;
        public int Width => Right - Left + 1;
        public bool Contains(int row, int col) => row >= Top && row <= Bottom && col >= Left && col <= Right;
        public bool IntersectsWith(GridRangeInfo o) => o != null && o.Left <= Right && o.Right >= Left && o.Top <= Bottom && o.Bottom >= Top;
        public bool GetFirstCell(ref int row, ref int col) { row = Top; col = Left; return true; }
        public bool GetNextCell(ref int row, ref int col)
        {
            if (col < Right) { col++; return true; }
            if (row < Bottom) { row++; col = Left; return true; }
            return false;
        }
    }

    public class GridRangeInfoList : List<GridRangeInfo>
    {
        public bool AnyRangeIntersects(GridRangeInfo r) => Exists(x => x.IntersectsWith(r));
    }

    public class GridSelections
    {
        readonly GridControl grid;
        internal GridSelections(GridControl grid) { this.grid = grid; }
        public GridRangeInfoList Ranges { get; } = new GridRangeInfoList();
        public int Count => Ranges.Count;
        public void Add(GridRangeInfo r) { Ranges.Add(r); grid.Invalidate(); }
        public void Clear() => Clear(true);
        /// <summary>
        /// notify is ignored and no selection event is raised either way, whereas in the real grid
        /// true makes Clear raise the selection events.
        /// </summary>
        public void Clear(bool notify) { Ranges.Clear(); grid.Invalidate(); }
        public void GetSelectedRanges(ref GridRangeInfoList ranges, bool considerCurrentCell)
        {
            ranges = new GridRangeInfoList();
            ranges.AddRange(Ranges);
            if (ranges.Count == 0 && considerCurrentCell && grid.CurrentCell.RowIndex > 0) ranges.Add(grid.CurrentCell.RangeInfo);
        }
    }

    public class GridRowColCollection
    {
        readonly GridControl grid;
        readonly HashSet<int> hidden = new HashSet<int>();
        internal GridRowColCollection(GridControl grid) { this.grid = grid; }
        /// <summary>
        /// Only stored: no row or column stays fixed while scrolling, unlike the real grid.
        /// </summary>
        public int FrozenCount { get; set; }
        [System.Runtime.CompilerServices.IndexerName("Hidden")]
        public bool this[int index]
        {
            get => hidden.Contains(index);
            set { if (value) hidden.Add(index); else hidden.Remove(index); grid.Invalidate(); }
        }
        public bool IsHidden(int index) => hidden.Contains(index);
    }

    public class GridRowHeights
    {
        readonly GridControl grid;
        internal GridRowHeights(GridControl grid) { this.grid = grid; }
        /// Sets each row of the range to the height its tallest text needs.
        public void ResizeToFit(GridRangeInfo range)
        {
            using (var g = grid.CreateGraphics())
                for (int r = Math.Max(0, range.Top); r <= Math.Min(range.Bottom, grid.RowCount); r++)
                {
                    int h = grid.DefaultRowHeight;
                    for (int c = 0; c <= grid.ColCount; c++)
                    {
                        var s = grid.Peek(r, c);
                        if (s == null || s.Text.Length == 0) continue;
                        int w = s.WrapText ? Math.Max(1, grid.ColWidth(c) - 4) : int.MaxValue;
                        h = Math.Max(h, (int)Math.Ceiling(g.MeasureString(s.Text, s.Font.GdipFont, w).Height) + 4);
                    }
                    grid.rowHeights[r] = h;
                }
            grid.Invalidate();
        }
    }

    public class GridModelProperties
    {
        public bool ColHeaders { get; set; } = true;
        public bool RowHeaders { get; set; } = true;
    }

    public class GridCellView
    {
        internal GridCellView(GridStyleInfo s) { StyleInfo = s; }
        public GridStyleInfo StyleInfo { get; }
    }
    public class GridCurrentCellInfo
    {
        internal GridCurrentCellInfo(GridStyleInfo s) { CellView = new GridCellView(s); }
        public GridCellView CellView { get; }
    }

    public class GridCurrentCell
    {
        readonly GridControl grid;
        internal GridCurrentCell(GridControl grid) { this.grid = grid; }
        public int RowIndex { get; internal set; } = -1;
        public int ColIndex { get; internal set; } = -1;
        public GridRangeInfo RangeInfo => GridRangeInfo.Cell(RowIndex, ColIndex);
        public bool IsEditing => grid.editor != null;
        public bool MoveTo(int row, int col, GridSetCurrentCellOptions options, bool scrollInView)
        {
            if (row < 0 || col < 0 || row > grid.RowCount || col > grid.ColCount) return false;
            grid.EndEditing(true);
            var e = new GridCurrentCellActivatingEventArgs(row, col);
            grid.RaiseActivating(e);
            if (e.Cancel) return false;
            RowIndex = row; ColIndex = col;
            if (scrollInView) grid.ScrollCellInView(RangeInfo);
            grid.RaiseActivated();
            grid.Invalidate();
            return true;
        }
    }

    public class GridCellClickEventArgs : CancelEventArgs
    {
        public GridCellClickEventArgs(int row, int col, MouseEventArgs e) { RowIndex = row; ColIndex = col; MouseEventArgs = e; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public MouseEventArgs MouseEventArgs { get; }
    }
    public class GridCellCursorEventArgs : CancelEventArgs
    {
        public GridCellCursorEventArgs(int row, int col) { RowIndex = row; ColIndex = col; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public Cursor Cursor { get; set; }
    }
    public class GridCellHitTestEventArgs : CancelEventArgs
    {
        public GridCellHitTestEventArgs(int row, int col, Point p) { RowIndex = row; ColIndex = col; Point = p; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public Point Point { get; }
    }
    public class GridCurrentCellActivatingEventArgs : CancelEventArgs
    {
        public GridCurrentCellActivatingEventArgs(int row, int col) { RowIndex = row; ColIndex = col; }
        public int RowIndex { get; }
        public int ColIndex { get; }
    }
    public class GridSelectionChangingEventArgs : CancelEventArgs
    {
        public GridSelectionChangingEventArgs(GridRangeInfo range, GridSelectionReason reason) { Range = range; Reason = reason; }
        public GridRangeInfo Range { get; }
        public GridSelectionReason Reason { get; }
    }
    public class GridSelectionChangedEventArgs : EventArgs
    {
        public GridSelectionChangedEventArgs(GridRangeInfo range, GridSelectionReason reason) { Range = range; Reason = reason; }
        public GridRangeInfo Range { get; }
        public GridSelectionReason Reason { get; }
    }
    public class GridCutPasteEventArgs : EventArgs
    {
        public bool Handled { get; set; }
        public bool Result { get; set; }
    }
    public class GridCurrentCellControlKeyMessageEventArgs : CancelEventArgs
    {
        public GridCurrentCellControlKeyMessageEventArgs(KeyEventArgs e) { KeyEventArgs = e; }
        public KeyEventArgs KeyEventArgs { get; }
    }
    public class GridDrawCellEventArgs : CancelEventArgs
    {
        public GridDrawCellEventArgs(Graphics g, Rectangle bounds, int row, int col, GridStyleInfo style) { Graphics = g; Bounds = bounds; RowIndex = row; ColIndex = col; Style = style; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
        public int RowIndex { get; }
        public int ColIndex { get; }
        public GridStyleInfo Style { get; }
    }
    public class GridDrawCellDisplayTextEventArgs : CancelEventArgs
    {
        public GridDrawCellDisplayTextEventArgs(Graphics g, string text, Rectangle rect, GridStyleInfo style) { Graphics = g; DisplayText = text; TextRectangle = rect; Style = style; }
        public Graphics Graphics { get; }
        public string DisplayText { get; }
        public Rectangle TextRectangle { get; }
        public GridStyleInfo Style { get; }
    }
    public class GridDrawCurrentCellBorderEventArgs : CancelEventArgs
    {
        public GridDrawCurrentCellBorderEventArgs(Graphics g, Rectangle bounds) { Graphics = g; Bounds = bounds; }
        public Graphics Graphics { get; }
        public Rectangle Bounds { get; }
    }
    public delegate void GridCellClickEventHandler(object sender, GridCellClickEventArgs e);
    public delegate void GridCellCursorEventHandler(object sender, GridCellCursorEventArgs e);
    public delegate void GridCellHitTestEventHandler(object sender, GridCellHitTestEventArgs e);
    public delegate void GridCurrentCellActivatingEventHandler(object sender, GridCurrentCellActivatingEventArgs e);
    public delegate void GridSelectionChangingEventHandler(object sender, GridSelectionChangingEventArgs e);
    public delegate void GridSelectionChangedEventHandler(object sender, GridSelectionChangedEventArgs e);
    public delegate void GridCutPasteEventHandler(object sender, GridCutPasteEventArgs e);

    /// A grid of styled cells drawn by itself: row 0 and column 0 are the headers, cells 1..RowCount and
    /// 1..ColCount hold the data; clicks and arrow keys move the current cell and the selection, a
    /// second click on the current cell edits its text in a text box.
    public class GridControl : ScrollableControl, ISupportInitialize
    {
        readonly Dictionary<long, GridStyleInfo> cells = new Dictionary<long, GridStyleInfo>();
        internal readonly Dictionary<int, int> rowHeights = new Dictionary<int, int>();
        readonly Dictionary<int, int> colWidths = new Dictionary<int, int>();
        internal TextBox editor;
        int rowCount, colCount;

        public GridControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable | ControlStyles.UserPaint, true);
            AutoScroll = true;
            BackColor = SystemColors.Window;
            BaseStylesMap = new GridBaseStylesMap(this);
            Selections = new GridSelections(this);
            CurrentCell = new GridCurrentCell(this);
            Rows = new GridRowColCollection(this);
            Cols = new GridRowColCollection(this);
            RowHeights = new GridRowHeights(this);
        }

        public GridBaseStylesMap BaseStylesMap { get; }
        public GridSelections Selections { get; }
        public GridCurrentCell CurrentCell { get; }
        public GridRowColCollection Rows { get; }
        public GridRowColCollection Cols { get; }
        public GridRowHeights RowHeights { get; }
        public GridModelProperties Properties { get; } = new GridModelProperties();
        public List<GridColWidth> ColWidthEntries { get; } = new List<GridColWidth>();
        public int RowCount { get => rowCount; set { rowCount = Math.Max(0, value); Invalidate(); } }
        public int ColCount { get => colCount; set { colCount = Math.Max(0, value); Invalidate(); } }
        public int DefaultRowHeight { get; set; } = 20;
        public int DefaultColWidth { get; set; } = 64;
        public GridBorderStyle DefaultGridBorderStyle { get; set; } = GridBorderStyle.Solid;
        /// <summary>
        /// These selection, activation, controller and resize settings are only stored and never
        /// read here, so for example rows and columns cannot be resized with the mouse as in the
        /// real grid.
        /// </summary>
        public GridSelectionFlags AllowSelection { get; set; }
        public GridCellActivateAction ActivateCurrentCellBehavior { get; set; }
        public GridControllerOptions ControllerOptions { get; set; }
        public GridResizeCellsBehavior ResizeColsBehavior { get; set; }
        public GridResizeCellsBehavior ResizeRowsBehavior { get; set; }
        public Color AlphaBlendSelectionColor { get; set; } = Color.FromArgb(64, SystemColors.Highlight);
        public MouseButtons SelectCellsMouseButtonsMask { get; set; } = MouseButtons.Left;
        public bool NumberedColHeaders { get; set; }
        public bool NumberedRowHeaders { get; set; }
        /// <summary>
        /// Size box, scroll tip and thumb track settings are only stored; scrolling uses the plain
        /// scrollbars of the scrollable control.
        /// </summary>
        public bool SmartSizeBox { get; set; }
        public bool HorizontalScrollTips { get; set; }
        public bool HorizontalThumbTrack { get; set; }
        public bool VerticalScrollTips { get; set; }
        public bool VerticalThumbTrack { get; set; }
        public bool ReadOnly { get; set; }
        public GridRangeInfo GridCellsRange => GridRangeInfo.Cells(1, 1, RowCount, ColCount);
        public GridCurrentCellInfo CurrentCellInfo => CurrentCell.RowIndex < 0 ? null : new GridCurrentCellInfo(this[CurrentCell.RowIndex, CurrentCell.ColIndex]);

        public GridStyleInfo this[int row, int col]
        {
            get
            {
                long k = ((long)row << 32) | (uint)col;
                if (!cells.TryGetValue(k, out var s)) cells[k] = s = new GridStyleInfo(this, row, col);
                return s;
            }
        }
        internal GridStyleInfo Peek(int row, int col) => cells.TryGetValue(((long)row << 32) | (uint)col, out var s) ? s : null;

        public event GridCellClickEventHandler CellClick, CellDoubleClick;
        public event GridCellCursorEventHandler CellCursor;
        public event GridCellHitTestEventHandler CellHitTest;
        public event GridCurrentCellActivatingEventHandler CurrentCellActivating;
        public event GridSelectionChangingEventHandler SelectionChanging;
        public event GridSelectionChangedEventHandler SelectionChanged;
        public event GridCutPasteEventHandler ClipboardCanCopy, ClipboardCanCut, ClipboardCanPaste;

        public bool Initializing { get; private set; }
        public void BeginInit() => Initializing = true;
        public void EndInit() { Initializing = false; Invalidate(); }
        public void Clear(bool clearStyle) => ClearCells(GridRangeInfo.Cells(0, 0, RowCount, ColCount), clearStyle);
        public int MinResizeColSize { get; set; }
        public int MinResizeRowSize { get; set; }
        /// <summary>
        /// Only layout is suspended, so the grid keeps repainting between BeginUpdate and
        /// EndUpdate, while the real grid holds off painting until EndUpdate.
        /// </summary>
        public void BeginUpdate() => SuspendLayout();
        public void EndUpdate() { ResumeLayout(); Invalidate(); }

        /// <summary>
        /// clearStyle is ignored: whole cell styles are always dropped, text and formatting alike,
        /// whereas the real grid keeps the formatting when clearStyle is false.
        /// </summary>
        public void ClearCells(GridRangeInfo range, bool clearStyle)
        {
            foreach (var k in new List<long>(cells.Keys))
                if (range.Contains((int)(k >> 32), (int)(k & 0xffffffff))) cells.Remove(k);
            Invalidate();
        }
        public void ChangeCells(GridRangeInfo range, GridStyleInfo style)
        {
            for (int r = range.Top; r <= range.Bottom; r++)
                for (int c = range.Left; c <= Math.Min(range.Right, ColCount); c++) this[r, c].ModifyStyle(style);
            Invalidate();
        }

        internal int ColWidth(int c)
        {
            if (c == 0 && !Properties.RowHeaders || Cols.IsHidden(c)) return 0;
            if (colWidths.TryGetValue(c, out var w)) return w;
            var e = ColWidthEntries.Find(x => x.Index == c);
            return e != null ? e.Width : DefaultColWidth;
        }
        int RowHeight(int r)
        {
            if (r == 0 && !Properties.ColHeaders || Rows.IsHidden(r)) return 0;
            return rowHeights.TryGetValue(r, out var h) ? h : DefaultRowHeight;
        }
        Rectangle CellRect(int row, int col)
        {
            int x = AutoScrollPosition.X, y = AutoScrollPosition.Y;
            for (int c = 0; c < col; c++) x += ColWidth(c);
            for (int r = 0; r < row; r++) y += RowHeight(r);
            return new Rectangle(x, y, ColWidth(col), RowHeight(row));
        }
        public bool PointToRowCol(Point p, out int row, out int col)
        {
            row = col = -1;
            int y = AutoScrollPosition.Y;
            for (int r = 0; r <= RowCount; r++) { int h = RowHeight(r); if (p.Y >= y && p.Y < y + h) { row = r; break; } y += h; }
            int x = AutoScrollPosition.X;
            for (int c = 0; c <= ColCount; c++) { int w = ColWidth(c); if (p.X >= x && p.X < x + w) { col = c; break; } x += w; }
            return row >= 0 && col >= 0;
        }
        public void ScrollCellInView(GridRangeInfo range)
        {
            var r = CellRect(range.Top, range.Left);
            int sx = -AutoScrollPosition.X, sy = -AutoScrollPosition.Y;
            if (r.Bottom > ClientSize.Height) sy += r.Bottom - ClientSize.Height; else if (r.Top < 0) sy += r.Top;
            if (r.Right > ClientSize.Width) sx += r.Right - ClientSize.Width; else if (r.Left < 0) sx += r.Left;
            AutoScrollPosition = new Point(Math.Max(0, sx), Math.Max(0, sy));
            Invalidate();
        }
        void UpdateScrollSize()
        {
            int w = 0, h = 0;
            for (int c = 0; c <= ColCount; c++) w += ColWidth(c);
            for (int r = 0; r <= RowCount; r++) h += RowHeight(r);
            if (AutoScrollMinSize.Width != w || AutoScrollMinSize.Height != h) AutoScrollMinSize = new Size(w, h);
        }

        internal void RaiseActivating(GridCurrentCellActivatingEventArgs e) => CurrentCellActivating?.Invoke(this, e);
        internal void RaiseActivated() => OnCurrentCellActivated(EventArgs.Empty);

        void Select(GridRangeInfo range, GridSelectionReason reason, bool add)
        {
            var e = new GridSelectionChangingEventArgs(range, reason);
            OnSelectionChanging(e);
            if (e.Cancel) return;
            if (!add) Selections.Clear(false);
            Selections.Add(range);
            OnSelectionChanged(new GridSelectionChangedEventArgs(range, reason));
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            var c = new CancelMouseEventArgs(e);
            OnGridControlMouseDown(c);
            if (c.Cancel) return;
            base.OnMouseDown(e);
            if (!PointToRowCol(e.Location, out int row, out int col)) return;
            var h = new GridCellHitTestEventArgs(row, col, e.Location);
            CellHitTest?.Invoke(this, h);
            if (h.Cancel) return;
            var click = new GridCellClickEventArgs(row, col, e);
            if (e.Clicks == 2) { OnCellDoubleClick(click); if (!click.Cancel) StartEditing(); return; }
            OnCellClick(click);
            // Clicks on header cells only raise CellClick and select no row or column, unlike the
            // real grid.
            if (click.Cancel || row == 0 || col == 0) return;
            bool again = row == CurrentCell.RowIndex && col == CurrentCell.ColIndex;
            if ((e.Button & SelectCellsMouseButtonsMask) != 0)
            {
                if ((ModifierKeys & Keys.Shift) != 0 && CurrentCell.RowIndex > 0) Select(GridRangeInfo.Cells(CurrentCell.RowIndex, CurrentCell.ColIndex, row, col), GridSelectionReason.MouseDown, false);
                else Select(GridRangeInfo.Cell(row, col), GridSelectionReason.MouseDown, (ModifierKeys & Keys.Control) != 0);
            }
            if (!again) CurrentCell.MoveTo(row, col, GridSetCurrentCellOptions.None, true);
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            var c = new CancelMouseEventArgs(e);
            OnGridControlMouseUp(c);
            if (c.Cancel) return;
            base.OnMouseUp(e);
            // Editing begins here on a click on the cell that is already current, on a double
            // click or on F2, whatever ActivateCurrentCellBehavior says, which the real grid
            // follows.
            if (e.Button == MouseButtons.Left && e.Clicks == 1 && PointToRowCol(e.Location, out int row, out int col) && row == CurrentCell.RowIndex && col == CurrentCell.ColIndex)
                StartEditing();
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (PointToRowCol(e.Location, out int row, out int col))
            {
                var c = new GridCellCursorEventArgs(row, col);
                CellCursor?.Invoke(this, c);
                if (c.Cursor != null) Cursor.Current = c.Cursor;
            }
        }
        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); Invalidate(); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); Invalidate(); }
        protected override bool IsInputKey(Keys keyData) => (keyData & Keys.KeyCode) is Keys.Up or Keys.Down or Keys.Left or Keys.Right || base.IsInputKey(keyData);
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            int r = Math.Max(1, CurrentCell.RowIndex), c = Math.Max(1, CurrentCell.ColIndex);
            // Only the arrows, F2 and Ctrl with C, X or V are handled; Tab, Home, End and the page
            // keys do nothing, and Shift with an arrow moves the selection instead of extending it
            // as in the real grid.
            switch (e.KeyCode)
            {
                case Keys.Up: r = Math.Max(1, r - 1); break;
                case Keys.Down: r = Math.Min(RowCount, r + 1); break;
                case Keys.Left: c = Math.Max(1, c - 1); break;
                case Keys.Right: c = Math.Min(ColCount, c + 1); break;
                case Keys.F2: StartEditing(); e.Handled = true; return;
                case Keys.C when e.Control: RaiseClipboard(ClipboardCanCopy); return;
                case Keys.X when e.Control: RaiseClipboard(ClipboardCanCut); return;
                case Keys.V when e.Control: RaiseClipboard(ClipboardCanPaste); return;
                default: return;
            }
            Select(GridRangeInfo.Cell(r, c), GridSelectionReason.KeyboardSelection, false);
            CurrentCell.MoveTo(r, c, GridSetCurrentCellOptions.None, true);
            e.Handled = true;
        }
        /// <summary>
        /// Only the event is raised; Handled and Result are not read and nothing is copied, cut or
        /// pasted, whereas the real grid does the clipboard work itself unless a handler marks it
        /// handled.
        /// </summary>
        void RaiseClipboard(GridCutPasteEventHandler h) { var a = new GridCutPasteEventArgs(); h?.Invoke(this, a); }

        void StartEditing()
        {
            int row = CurrentCell.RowIndex, col = CurrentCell.ColIndex;
            if (editor != null || row < 1 || col < 1 || ReadOnly) return;
            var style = this[row, col];
            // A cell type other than TextBox is edited only when AllowEnter is set, and always in
            // a plain text box; in the real grid each cell type has its own control and AllowEnter
            // decides whether Enter adds a new line, while here Enter without Shift always ends
            // editing.
            if (style.ReadOnly || !style.AllowEnter && style.CellType != "TextBox") return;
            var e = new CancelEventArgs();
            OnCurrentCellStartEditing(e);
            if (e.Cancel) return;
            editor = new TextBox { Bounds = CellRect(row, col), Text = style.Text, BorderStyle = BorderStyle.None, Multiline = style.WrapText };
            editor.KeyDown += (s, k) =>
            {
                var m = new GridCurrentCellControlKeyMessageEventArgs(k);
                OnCurrentCellControlKeyMessage(m);
                if (k.KeyCode == Keys.Escape) { EndEditing(false); k.Handled = true; }
                else if (k.KeyCode == Keys.Enter && !k.Shift) { EndEditing(true); k.Handled = true; k.SuppressKeyPress = true; }
            };
            editor.LostFocus += (s, a) => { if (editor != null) { OnCurrentCellControlLostFocus(new ControlEventArgs(editor)); EndEditing(true); } };
            Controls.Add(editor);
            editor.Focus();
            editor.SelectAll();
        }
        internal void EndEditing(bool save)
        {
            if (editor == null) return;
            var box = editor; editor = null;
            if (save)
            {
                this[CurrentCell.RowIndex, CurrentCell.ColIndex].Text = box.Text;
                OnCurrentCellEditingComplete(EventArgs.Empty);
            }
            Controls.Remove(box); box.Dispose();
            Focus();
        }

        protected virtual void OnCellClick(GridCellClickEventArgs e) => CellClick?.Invoke(this, e);
        protected virtual void OnCellDoubleClick(GridCellClickEventArgs e) => CellDoubleClick?.Invoke(this, e);
        protected virtual void OnCurrentCellStartEditing(CancelEventArgs e) { }
        protected virtual void OnCurrentCellEditingComplete(EventArgs e) { }
        protected virtual void OnCurrentCellControlLostFocus(ControlEventArgs e) { }
        protected virtual void OnCurrentCellControlKeyMessage(GridCurrentCellControlKeyMessageEventArgs e) { }
        protected virtual void OnCurrentCellActivated(EventArgs e) { }
        protected virtual void OnSelectionChanging(GridSelectionChangingEventArgs e) => SelectionChanging?.Invoke(this, e);
        protected virtual void OnSelectionChanged(GridSelectionChangedEventArgs e) => SelectionChanged?.Invoke(this, e);
        protected virtual void OnGridControlMouseDown(CancelMouseEventArgs e) { }
        protected virtual void OnGridControlMouseUp(CancelMouseEventArgs e) { }
        protected virtual void OnDrawCell(GridDrawCellEventArgs e) { }
        protected virtual void OnDrawCellDisplayText(GridDrawCellDisplayTextEventArgs e) { }
        protected virtual void OnDrawCurrentCellBorder(GridDrawCurrentCellBorderEventArgs e) { }

        protected override void OnPaint(PaintEventArgs e)
        {
            UpdateScrollSize();
            var g = e.Graphics;
            g.Clear(BackColor);
            int y = AutoScrollPosition.Y;
            for (int r = 0; r <= RowCount && y < ClientSize.Height; r++)
            {
                int h = RowHeight(r);
                if (h == 0 || y + h < 0) { y += h; continue; }
                int x = AutoScrollPosition.X;
                for (int c = 0; c <= ColCount && x < ClientSize.Width; c++)
                {
                    int w = ColWidth(c);
                    if (w > 0 && x + w >= 0) PaintCell(g, new Rectangle(x, y, w, h), r, c);
                    x += w;
                }
                y += h;
            }
            if (CurrentCell.RowIndex > 0 && CurrentCell.ColIndex > 0 && Focused)
            {
                var b = CellRect(CurrentCell.RowIndex, CurrentCell.ColIndex);
                var d = new GridDrawCurrentCellBorderEventArgs(g, b);
                OnDrawCurrentCellBorder(d);
                if (!d.Cancel) using (var p = new Pen(SystemColors.WindowText, 2)) g.DrawRectangle(p, b.X + 1, b.Y + 1, b.Width - 2, b.Height - 2);
            }
            base.OnPaint(e);
        }

        void PaintCell(Graphics g, Rectangle bounds, int row, int col)
        {
            var style = Peek(row, col) ?? this[row, col];
            var d = new GridDrawCellEventArgs(g, bounds, row, col, style);
            OnDrawCell(d);
            if (d.Cancel) return;
            BrushPaint.FillRectangle(g, bounds, style.Interior);
            var borders = style.ResolvedBorders;
            DrawBorder(g, borders.Top ?? Default(), bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top, row == 0);
            DrawBorder(g, borders.Left ?? Default(), bounds.Left, bounds.Top, bounds.Left, bounds.Bottom - 1, col == 0);
            DrawBorder(g, borders.Bottom ?? Default(), bounds.Left, bounds.Bottom - 1, bounds.Right - 1, bounds.Bottom - 1, true);
            DrawBorder(g, borders.Right ?? Default(), bounds.Right - 1, bounds.Top, bounds.Right - 1, bounds.Bottom - 1, true);
            var text = bounds; text.Inflate(-2, -1);
            var list = style.ImageList;
            if (list != null && style.ImageIndex >= 0 && style.ImageIndex < list.Images.Count)
            {
                // ImageSizeMode is not read, so the image keeps the image list's size even for
                // SizeToFit, which in the real grid scales it to the cell.
                g.DrawImage(list.Images[style.ImageIndex], text.X, text.Y + (text.Height - list.ImageSize.Height) / 2, list.ImageSize.Width, list.ImageSize.Height);
                text.X += list.ImageSize.Width + 2; text.Width -= list.ImageSize.Width + 2;
            }
            string s = style.Text;
            // Letters repeat after Z: column 27 gives (27 - 1) % 26 = 0, so 'A' again, where the
            // real grid goes on with 'AA'.
            if (s.Length == 0 && row == 0 && NumberedColHeaders && col > 0) s = ((char)('A' + (col - 1) % 26)).ToString();
            if (s.Length == 0 && col == 0 && NumberedRowHeaders && row > 0) s = row.ToString();
            var t = new GridDrawCellDisplayTextEventArgs(g, s, text, style);
            if (s.Length > 0) OnDrawCellDisplayText(t);
            if (!t.Cancel && s.Length > 0)
                using (var font = style.Font.GdipFont)
                using (var brush = new SolidBrush(style.TextColor))
                using (var f = new StringFormat { Trimming = style.Trimming })
                {
                    f.Alignment = style.HorizontalAlignment == GridHorizontalAlignment.Center ? StringAlignment.Center : style.HorizontalAlignment == GridHorizontalAlignment.Right ? StringAlignment.Far : StringAlignment.Near;
                    f.LineAlignment = style.VerticalAlignment == GridVerticalAlignment.Middle ? StringAlignment.Center : style.VerticalAlignment == GridVerticalAlignment.Bottom ? StringAlignment.Far : StringAlignment.Near;
                    if (!style.WrapText) f.FormatFlags |= StringFormatFlags.NoWrap;
                    g.DrawString(s, font, brush, text, f);
                }
            foreach (var r in Selections.Ranges)
                if (r.Contains(row, col)) using (var b = new SolidBrush(AlphaBlendSelectionColor)) g.FillRectangle(b, bounds);
        }
        GridBorder Default() => new GridBorder(DefaultGridBorderStyle, SystemColors.ControlLight);
        static void DrawBorder(Graphics g, GridBorder b, int x1, int y1, int x2, int y2, bool draw)
        {
            if (!draw || b.Style == GridBorderStyle.None) return;
            using (var p = new Pen(b.Color))
            {
                // DashDot, DashDotDot and Standard come out as solid lines here, while the real
                // grid draws each of these styles.
                p.DashStyle = b.Style == GridBorderStyle.Dashed ? System.Drawing.Drawing2D.DashStyle.Dash : b.Style == GridBorderStyle.Dotted ? System.Drawing.Drawing2D.DashStyle.Dot : System.Drawing.Drawing2D.DashStyle.Solid;
                g.DrawLine(p, x1, y1, x2, y2);
            }
        }
    }
}
