// Stand-in for AxMSFlexGridLib.AxMSFlexGrid (the MSFlexGrid ActiveX control, which Mono can't host) and the
// MSFlexGridLib enums: a custom-painted grid with fixed first row/column, text cells, per-cell colours, fonts and
// alignment, widths/heights in twips, merged rows, sorting and the click/mouse/scroll events the project handles.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace MSFlexGridLib
{
    public enum AlignmentSettings { flexAlignLeftTop = 0, flexAlignLeftCenter = 1, flexAlignLeftBottom = 2, flexAlignCenterTop = 3, flexAlignCenterCenter = 4, flexAlignCenterBottom = 5, flexAlignRightTop = 6, flexAlignRightCenter = 7, flexAlignRightBottom = 8, flexAlignGeneral = 9 }
    public enum FillStyleSettings { flexFillSingle = 0, flexFillRepeat = 1 }
    public enum GridLineSettings { flexGridNone = 0, flexGridFlat = 1, flexGridInset = 2, flexGridRaised = 3 }
    public enum ScrollBarsSettings { flexScrollBarNone = 0, flexScrollBarHorizontal = 1, flexScrollBarVertical = 2, flexScrollBarBoth = 3 }
}

namespace AxMSFlexGridLib
{
    using MSFlexGridLib;

    public class DMSFlexGridEvents_MouseDownEvent
    {
        public short button, shift; public float x, y;
        public DMSFlexGridEvents_MouseDownEvent(short button, short shift, float x, float y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    public class DMSFlexGridEvents_MouseUpEvent
    {
        public short button, shift; public float x, y;
        public DMSFlexGridEvents_MouseUpEvent(short button, short shift, float x, float y) { this.button = button; this.shift = shift; this.x = x; this.y = y; }
    }
    public delegate void DMSFlexGridEvents_MouseDownEventHandler(object sender, DMSFlexGridEvents_MouseDownEvent e);
    public delegate void DMSFlexGridEvents_MouseUpEventHandler(object sender, DMSFlexGridEvents_MouseUpEvent e);

    /// <summary>Read/write view of a two-index property, so that callers can write grid.TextMatrix(r, c) = x.</summary>
    public class Indexed2<T>
    {
        readonly Func<int, int, T> get; readonly Action<int, int, T> set;
        internal Indexed2(Func<int, int, T> g, Action<int, int, T> s) { get = g; set = s; }
        public T this[int a, int b] { get => get(a, b); set => set(a, b, value); }
    }
    /// <summary>Read/write view of a one-index property (RowHeight(i), ColPos(i)...).</summary>
    public class Indexed1<T>
    {
        readonly Func<int, T> get; readonly Action<int, T> set;
        internal Indexed1(Func<int, T> g, Action<int, T> s) { get = g; set = s; }
        public T this[int a] { get => get(a); set { if (set == null) throw new NotSupportedException("read-only"); set(a, value); } }
    }

    public class AxMSFlexGrid : Control, ISupportInitialize
    {
        class Cell
        {
            public string Text = "";
            public Color Back = Color.Empty, Fore = Color.Empty;
            public short Align = -1;
            public float FontSize; public bool Bold, Strike; public float FontWidth;
        }

        readonly List<List<Cell>> cells = new List<List<Cell>>();
        readonly List<int> colWidth = new List<int>(), rowHeight = new List<int>(), colAlign = new List<int>();
        readonly List<bool> mergeRow = new List<bool>();
        int row = 1, col = 1, rowSel = 1, colSel = 1, topRow = 1, leftCol = 1;
        readonly VScrollBar vbar = new VScrollBar();
        readonly HScrollBar hbar = new HScrollBar();
        ScrollBarsSettings scrollBars = ScrollBarsSettings.flexScrollBarBoth;

        public event EventHandler ClickEvent;
        public new event EventHandler Scroll;
        public event DMSFlexGridEvents_MouseDownEventHandler MouseDownEvent;
        public event DMSFlexGridEvents_MouseUpEventHandler MouseUpEvent;

        public AxMSFlexGrid()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            vbar.Dock = DockStyle.Right; hbar.Dock = DockStyle.Bottom;
            vbar.Scroll += (s, e) => { topRow = FixedRows + vbar.Value; Invalidate(); Scroll?.Invoke(this, EventArgs.Empty); };
            hbar.Scroll += (s, e) => { leftCol = FixedCols + hbar.Value; Invalidate(); Scroll?.Invoke(this, EventArgs.Empty); };
            Controls.Add(vbar); Controls.Add(hbar);
            SetSize(2, 2);
        }

        /// <summary>
        /// FixedRows and FixedCols are constants of one here, unlike MSFlexGrid, whose FixedRows
        /// and FixedCols are settable properties; all layout, hit-testing and sorting here assume
        /// this one fixed row and one fixed column.
        /// </summary>
        const int FixedRows = 1, FixedCols = 1;

        /// <summary>The designer's saved ActiveX state; the stand-in keeps its own defaults and ignores it.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public AxHost.State OcxState { get; set; }
        public void BeginInit() { }
        public void EndInit() { }

        static float tppX = 15, tppY = 15;
        static AxMSFlexGrid()
        {
            try { using (var g = Graphics.FromHwnd(IntPtr.Zero)) { tppX = 1440f / g.DpiX; tppY = 1440f / g.DpiY; } } catch { }
        }
        static int PxX(int tw) => (int)Math.Round(tw / tppX);
        static int PxY(int tw) => (int)Math.Round(tw / tppY);

        int DefaultRowTwips => (int)Math.Round((Font.Height + 4) * tppY);

        void SetSize(int rows, int cols)
        {
            if (rows < 0 || cols < 0) throw new ArgumentOutOfRangeException();
            while (colWidth.Count < cols) { colWidth.Add(-1); colAlign.Add(9); }
            if (colWidth.Count > cols) { colWidth.RemoveRange(cols, colWidth.Count - cols); colAlign.RemoveRange(cols, colAlign.Count - cols); }
            foreach (var r in cells) Fit(r, cols);
            while (cells.Count < rows) { var r = new List<Cell>(); Fit(r, cols); cells.Add(r); rowHeight.Add(-1); mergeRow.Add(false); }
            if (cells.Count > rows) { cells.RemoveRange(rows, cells.Count - rows); rowHeight.RemoveRange(rows, rowHeight.Count - rows); mergeRow.RemoveRange(rows, mergeRow.Count - rows); }
            row = Clamp(row, rows); rowSel = Clamp(rowSel, rows); col = Clamp(col, cols); colSel = Clamp(colSel, cols);
            topRow = Math.Max(FixedRows, Math.Min(topRow, rows - 1)); leftCol = Math.Max(FixedCols, Math.Min(leftCol, cols - 1));
            UpdateBars(); Invalidate();
        }
        static void Fit(List<Cell> r, int cols)
        {
            while (r.Count < cols) r.Add(new Cell());
            if (r.Count > cols) r.RemoveRange(cols, r.Count - cols);
        }
        static int Clamp(int v, int count) => Math.Max(0, Math.Min(v, count - 1));

        Cell At(int r, int c)
        {
            if (r < 0 || r >= Rows || c < 0 || c >= Cols) throw new ArgumentOutOfRangeException("row/col", "Subscript out of range");
            return cells[r][c];
        }

        public int Rows { get => cells.Count; set => SetSize(value, Cols); }
        public int Cols { get => colWidth.Count; set => SetSize(Rows, value); }
        public int Row { get => row; set { At(value, 0); row = rowSel = value; Invalidate(); } }
        public int Col { get => col; set { At(0, value); col = colSel = value; Invalidate(); } }
        public int RowSel { get => rowSel; set { At(value, 0); rowSel = value; Invalidate(); } }
        public int ColSel { get => colSel; set { At(0, value); colSel = value; Invalidate(); } }
        public int TopRow
        {
            get => topRow;
            set { topRow = Math.Max(FixedRows, Math.Min(value, Rows - 1)); UpdateBars(); Invalidate(); }
        }
        public ScrollBarsSettings ScrollBars { get => scrollBars; set { scrollBars = value; UpdateBars(); } }
        public GridLineSettings GridLines { get; set; } = GridLineSettings.flexGridFlat;
        public FillStyleSettings FillStyle { get; set; } = FillStyleSettings.flexFillSingle;

        public override string Text { get => At(row, col).Text; set { foreach (var c in Targets()) c.Text = value ?? ""; Invalidate(); } }

        // Cell text by position.
        public string get_TextMatrix(int r, int c) => At(r, c).Text;
        public void set_TextMatrix(int r, int c, string v) { At(r, c).Text = v ?? ""; Invalidate(); }
        public Indexed2<string> TextMatrix => new Indexed2<string>(get_TextMatrix, set_TextMatrix);
        public string get_TextArray(int index) => get_TextMatrix(index / Cols, index % Cols);
        public void set_TextArray(int index, string v) => set_TextMatrix(index / Cols, index % Cols, v);

        // Sizes in twips; -1 is the default size.
        public int get_ColWidth(int c) { At(0, c); return colWidth[c] < 0 ? 960 : colWidth[c]; }
        public void set_ColWidth(int c, int twips) { At(0, c); colWidth[c] = twips; UpdateBars(); Invalidate(); }
        public int get_RowHeight(int r) { At(r, 0); return rowHeight[r] < 0 ? DefaultRowTwips : rowHeight[r]; }
        public void set_RowHeight(int r, int twips) { At(r, 0); rowHeight[r] = twips; UpdateBars(); Invalidate(); }
        public Indexed1<int> RowHeight => new Indexed1<int>(get_RowHeight, set_RowHeight);
        public void set_ColAlignment(int c, short align) { At(0, c); colAlign[c] = align; Invalidate(); }
        public void set_MergeRow(int r, bool merge) { At(r, 0); mergeRow[r] = merge; Invalidate(); }

        // Positions in twips from the grid's top-left, as drawn now (scrolled cells included).
        public int get_ColPos(int c) { At(0, c); return (int)Math.Round(ColX(c) * tppX); }
        public int get_RowPos(int r) { At(r, 0); return (int)Math.Round(RowY(r) * tppY); }
        public Indexed1<int> ColPos => new Indexed1<int>(get_ColPos, null);
        public Indexed1<int> RowPos => new Indexed1<int>(get_RowPos, null);
        public int CellLeft => get_ColPos(col);
        public int CellTop => get_RowPos(row);
        public int CellWidth => get_ColWidth(col);
        public int CellHeight => get_RowHeight(row);

        // Formatting of the current cell (or the selection when FillStyle is flexFillRepeat).
        IEnumerable<Cell> Targets()
        {
            if (FillStyle == FillStyleSettings.flexFillSingle) { yield return At(row, col); yield break; }
            for (int r = Math.Min(row, rowSel); r <= Math.Max(row, rowSel); r++)
                for (int c = Math.Min(col, colSel); c <= Math.Max(col, colSel); c++) yield return At(r, c);
        }
        void Apply(Action<Cell> a) { foreach (var c in Targets()) a(c); Invalidate(); }
        public Color CellBackColor { get { var c = At(row, col).Back; return c.IsEmpty ? BackColor : c; } set => Apply(c => c.Back = value); }
        public Color CellForeColor { get { var c = At(row, col).Fore; return c.IsEmpty ? ForeColor : c; } set => Apply(c => c.Fore = value); }
        public short CellAlignment { get => At(row, col).Align; set => Apply(c => c.Align = value); }
        public float CellFontSize { get { var s = At(row, col).FontSize; return s > 0 ? s : Font.SizeInPoints; } set => Apply(c => c.FontSize = value); }
        public bool CellFontBold { get => At(row, col).Bold; set => Apply(c => c.Bold = value); }
        public bool CellFontStrikeThrough { get => At(row, col).Strike; set => Apply(c => c.Strike = value); }
        public float CellFontWidth { get => At(row, col).FontWidth; set => Apply(c => c.FontWidth = value); }

        /// <summary>Adds a row whose cells are the tab-separated parts of item, at index or at the end.</summary>
        public void AddItem(string item, object index = null)
        {
            int at = index == null ? Rows : Convert.ToInt32(index);
            if (at < 0 || at > Rows) throw new ArgumentOutOfRangeException(nameof(index));
            var r = new List<Cell>(); Fit(r, Cols);
            string[] parts = (item ?? "").Split('\t');
            for (int c = 0; c < parts.Length && c < Cols; c++) r[c].Text = parts[c];
            cells.Insert(at, r); rowHeight.Insert(at, -1); mergeRow.Insert(at, false);
            UpdateBars(); Invalidate();
        }
        public void RemoveItem(int index)
        {
            At(index, 0);
            if (index < FixedRows || Rows <= FixedRows + 1) throw new InvalidOperationException("Cannot remove the last non-fixed row");
            cells.RemoveAt(index); rowHeight.RemoveAt(index); mergeRow.RemoveAt(index);
            row = Clamp(row, Rows); rowSel = Clamp(rowSel, Rows); topRow = Math.Max(FixedRows, Math.Min(topRow, Rows - 1));
            UpdateBars(); Invalidate();
        }
        /// <summary>Empties the text and formatting of every cell; the size stays.</summary>
        public void Clear()
        {
            foreach (var r in cells) for (int c = 0; c < r.Count; c++) r[c] = new Cell();
            Invalidate();
        }
        /// <summary>Sorts the non-fixed rows by the column Col (1/2 general, 3/4 numeric, 5/6 text ignoring case, 7/8 text; even = descending).</summary>
        public int Sort
        {
            set
            {
                if (value <= 0 || Rows <= FixedRows + 1) return;
                int key = col;
                bool desc = value % 2 == 0;
                Comparison<List<Cell>> cmp = (a, b) =>
                {
                    string x = a[key].Text, y = b[key].Text;
                    int r;
                    if ((value <= 4) && double.TryParse(x, out double dx) && double.TryParse(y, out double dy)) r = dx.CompareTo(dy);
                    else if (value >= 3 && value <= 4) r = (double.TryParse(x, out dx) ? dx : 0).CompareTo(double.TryParse(y, out dy) ? dy : 0);
                    else r = string.Compare(x, y, value == 5 || value == 6 || value <= 2 ? StringComparison.CurrentCultureIgnoreCase : StringComparison.CurrentCulture);
                    return desc ? -r : r;
                };
                var body = cells.GetRange(FixedRows, Rows - FixedRows);
                var heights = new Dictionary<List<Cell>, int>();
                for (int i = 0; i < body.Count; i++) heights[body[i]] = rowHeight[FixedRows + i];
                var sorted = new List<List<Cell>>(body);
                for (int i = 1; i < sorted.Count; i++) // stable insertion sort
                {
                    var item = sorted[i]; int j = i - 1;
                    while (j >= 0 && cmp(sorted[j], item) > 0) { sorted[j + 1] = sorted[j]; j--; }
                    sorted[j + 1] = item;
                }
                for (int i = 0; i < sorted.Count; i++) { cells[FixedRows + i] = sorted[i]; rowHeight[FixedRows + i] = heights[sorted[i]]; }
                Invalidate();
            }
        }

        // Layout in pixels.
        int ColX(int c)
        {
            int x = 0;
            for (int i = 0; i < c; i++) if (i < FixedCols || i >= leftCol) x += PxX(get_ColWidth(i));
            return x;
        }
        int RowY(int r)
        {
            int y = 0;
            for (int i = 0; i < r; i++) if (i < FixedRows || i >= topRow) y += PxY(get_RowHeight(i));
            return y;
        }
        bool Shown(int r, int c) => (r < FixedRows || r >= topRow) && (c < FixedCols || c >= leftCol);

        void UpdateBars()
        {
            if (vbar == null) return;
            int bodyRows = Math.Max(0, Rows - FixedRows), bodyCols = Math.Max(0, Cols - FixedCols);
            bool v = (scrollBars == ScrollBarsSettings.flexScrollBarVertical || scrollBars == ScrollBarsSettings.flexScrollBarBoth) && RowY(Rows) > ClientSize.Height;
            bool h = (scrollBars == ScrollBarsSettings.flexScrollBarHorizontal || scrollBars == ScrollBarsSettings.flexScrollBarBoth) && ColX(Cols) > ClientSize.Width;
            vbar.Visible = v || topRow > FixedRows; hbar.Visible = h || leftCol > FixedCols;
            vbar.Maximum = Math.Max(0, bodyRows - 1) + vbar.LargeChange - 1; vbar.Value = Math.Min(Math.Max(0, topRow - FixedRows), Math.Max(0, bodyRows - 1));
            hbar.Maximum = Math.Max(0, bodyCols - 1) + hbar.LargeChange - 1; hbar.Value = Math.Min(Math.Max(0, leftCol - FixedCols), Math.Max(0, bodyCols - 1));
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); UpdateBars(); }

        bool HitCell(Point p, out int r, out int c)
        {
            r = c = -1;
            for (int i = 0, y = 0; i < Rows; i++)
            {
                if (!Shown(i, FixedCols < Cols ? FixedCols : 0) && i >= FixedRows) continue;
                int h = PxY(get_RowHeight(i));
                if (p.Y >= y && p.Y < y + h) { r = i; break; }
                y += h;
            }
            for (int i = 0, x = 0; i < Cols; i++)
            {
                if (i >= FixedCols && i < leftCol) continue;
                int w = PxX(get_ColWidth(i));
                if (p.X >= x && p.X < x + w) { c = i; break; }
                x += w;
            }
            return r >= 0 && c >= 0;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (HitCell(e.Location, out int r, out int c))
            {
                if (r >= FixedRows && c >= FixedCols) { row = rowSel = r; col = colSel = c; }
                else if (r >= FixedRows) { row = rowSel = r; col = FixedCols; colSel = Cols - 1; }
                else if (c >= FixedCols) { col = colSel = c; }
                Invalidate();
            }
            MouseDownEvent?.Invoke(this, new DMSFlexGridEvents_MouseDownEvent(Button(e.Button), Shift(), e.X, e.Y));
        }
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            MouseUpEvent?.Invoke(this, new DMSFlexGridEvents_MouseUpEvent(Button(e.Button), Shift(), e.X, e.Y));
        }
        protected override void OnClick(EventArgs e) { base.OnClick(e); ClickEvent?.Invoke(this, EventArgs.Empty); }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            int old = topRow;
            TopRow = topRow - Math.Sign(e.Delta) * 3;
            if (old != topRow) Scroll?.Invoke(this, EventArgs.Empty);
        }
        static short Button(MouseButtons b) => (short)((b.HasFlag(MouseButtons.Left) ? 1 : 0) | (b.HasFlag(MouseButtons.Right) ? 2 : 0) | (b.HasFlag(MouseButtons.Middle) ? 4 : 0));
        static short Shift() => (short)(((ModifierKeys & Keys.Shift) != 0 ? 1 : 0) | ((ModifierKeys & Keys.Control) != 0 ? 2 : 0) | ((ModifierKeys & Keys.Alt) != 0 ? 4 : 0));

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(SystemColors.AppWorkspace);
            int y = 0;
            for (int r = 0; r < Rows && y < ClientSize.Height; r++)
            {
                if (r >= FixedRows && r < topRow) continue;
                int h = PxY(get_RowHeight(r)), x = 0;
                for (int c = 0; c < Cols && x < ClientSize.Width; c++)
                {
                    if (c >= FixedCols && c < leftCol) continue;
                    int w = PxX(get_ColWidth(c));
                    int span = 1, spanW = w;
                    if (mergeRow[r])
                        while (c + span < Cols && cells[r][c + span].Text == cells[r][c].Text && cells[r][c].Text != "") { spanW += PxX(get_ColWidth(c + span)); span++; }
                    DrawCell(g, r, c, new Rectangle(x, y, spanW, h));
                    x += spanW; c += span - 1;
                }
                y += h;
            }
        }

        void DrawCell(Graphics g, int r, int c, Rectangle rc)
        {
            var cell = cells[r][c];
            bool fixedCell = r < FixedRows || c < FixedCols;
            bool selected = !fixedCell && r >= Math.Min(row, rowSel) && r <= Math.Max(row, rowSel) && c >= Math.Min(col, colSel) && c <= Math.Max(col, colSel) && !(r == row && c == col);
            Color back = !cell.Back.IsEmpty ? cell.Back : fixedCell ? SystemColors.Control : selected ? SystemColors.Highlight : BackColor;
            Color fore = !cell.Fore.IsEmpty ? cell.Fore : selected ? SystemColors.HighlightText : ForeColor;
            using (var b = new SolidBrush(back)) g.FillRectangle(b, rc);
            // flexGridFlat, flexGridInset and flexGridRaised all draw the same one-pixel light
            // line here, while MSFlexGrid draws inset and raised lines with a 3D look.
            if (fixedCell || GridLines != GridLineSettings.flexGridNone)
                g.DrawRectangle(fixedCell ? SystemPens.ControlDark : SystemPens.ControlLight, rc.X, rc.Y, rc.Width - 1, rc.Height - 1);
            if (!fixedCell && r == row && c == col && Focused) ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(rc, -1, -1));
            if (cell.Text.Length == 0) return;
            var style = (cell.Bold ? FontStyle.Bold : 0) | (cell.Strike ? FontStyle.Strikeout : 0);
            // CellFontWidth is stored but never used for drawing, whereas MSFlexGrid draws the
            // cell with that font width.
            using (var f = new Font(Font.FontFamily, cell.FontSize > 0 ? cell.FontSize : Font.SizeInPoints, style))
            {
                int a = cell.Align >= 0 ? cell.Align : colAlign[c];
                if (a < 0 || a > 8) a = fixedCell ? 4 : (double.TryParse(cell.Text, out _) ? 7 : 1);
                var flags = TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine
                    | (a / 3 == 0 ? TextFormatFlags.Left : a / 3 == 1 ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Right)
                    | (a % 3 == 0 ? TextFormatFlags.Top : a % 3 == 1 ? TextFormatFlags.VerticalCenter : TextFormatFlags.Bottom);
                TextRenderer.DrawText(g, cell.Text, f, Rectangle.Inflate(rc, -2, -1), fore, flags);
            }
        }
    }
}
