// Stands in for Excel automation (Microsoft.Office.Interop.Excel and the "Excel.Application" COM
// server): the application, workbooks, sheets, ranges, find and save/open as the project's code calls
// them. Workbooks are read and written by NPOI (.xls through HSSF, .xlsx through XSSF). A visible
// application shows the active sheet in a plain window; the print dialog is WinForms' own.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;
using NPOI.SS.Util;
using NPOI.XSSF.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    /// <summary>
    /// A single _Application holds the open workbooks and the active one. Each Workbook wraps an
    /// NPOI IWorkbook, Sheets caches one Worksheet per NPOI sheet, and a Range is a sheet plus
    /// 1-based corners that reads and writes cells only when asked. Opening, adding and closing
    /// workbooks and activating sheets move the active workbook or sheet and call Refresh, so a
    /// visible application's window follows the active sheet. The last Find's text and case flag
    /// stay on the application for FindNext.
    /// </summary>
    public enum XlWBATemplate { xlWBATWorksheet = -4167 }
    public enum XlSaveAction { xlDoNotSaveChanges = 2 }
    public enum XlBuiltInDialog { xlDialogPrint = 8 }
    public enum XlFindLookIn { xlFormulas = -4123 }
    public enum XlLookAt { xlPart = 2 }
    public enum XlSearchOrder { xlByRows = 1 }
    public enum XlSearchDirection { xlNext = 1 }
    public enum XlSheetVisibility { xlSheetVisible = -1 }
    public enum XlMousePointer { xlDefault = -4143, xlWait = 2 }

    /// <summary>The application's members; Application (ProgId "Excel.Application") and ApplicationClass are it.</summary>
    public class _Application
    {
        private bool visible;
        private SheetWindow window;
        internal Range activeCell;
        internal string lastFind;
        internal bool lastMatchCase;

        public _Application() { Workbooks = new Workbooks(this); }

        public Workbooks Workbooks { get; private set; }
        public _Application Application { get { return this; } }
        public string Name { get { return "Microsoft Excel"; } }
        /// <summary>
        /// DisplayAlerts and AlertBeforeOverwriting are only stored and no alert is ever shown,
        /// unlike Excel, where they decide whether prompts appear.
        /// </summary>
        public bool DisplayAlerts { get; set; }
        public bool AlertBeforeOverwriting { get; set; }
        public XlMousePointer Cursor { get; set; }
        public Workbook ActiveWorkbook { get; internal set; }
        public Worksheet ActiveSheet { get { return ActiveWorkbook == null ? null : ActiveWorkbook.ActiveSheet; } }
        public Range ActiveCell { get { return activeCell ?? (ActiveSheet == null ? null : ActiveSheet.Cell(1, 1)); } }
        public Range Cells { get { return ActiveSheet.Cells; } }
        public Sheets Sheets { get { return ActiveWorkbook.Sheets; } }
        public Window ActiveWindow { get { return new Window(this); } }
        public Range Range(object Cell1, object Cell2 = null) { return ActiveSheet.Range(Cell1, Cell2); }
        public Dialogs Dialogs { get { return new Dialogs(); } }

        /// <summary>Showing the application shows the active sheet in a plain window.</summary>
        public bool Visible
        {
            get { return visible; }
            set { visible = value; Refresh(); }
        }

        internal void Refresh()
        {
            if (visible && ActiveSheet != null)
            {
                if (window == null || window.IsDisposed) window = new SheetWindow();
                window.ShowSheet(ActiveSheet);
            }
            else if (window != null && !window.IsDisposed) window.Hide();
        }

        public void Quit()
        {
            // Every open workbook is closed without saving and without a prompt, whereas Excel
            // asks about unsaved changes while DisplayAlerts is on.
            foreach (Workbook b in new List<Workbook>(Workbooks.list)) b.Close(false);
            visible = false;
            if (window != null && !window.IsDisposed) window.Close();
        }
    }

    [ProgId("Excel.Application")]
    [ComVisible(true)]
    public class Application : _Application { }

    /// <summary>"New Excel.ApplicationClass" reaches the same application.</summary>
    public class ApplicationClass : Application { }

    public class Window
    {
        private readonly _Application app;
        internal Window(_Application app) { this.app = app; }
        public void Close() { if (app.ActiveWorkbook != null) app.ActiveWorkbook.Close(false); }
    }

    public class Dialogs
    {
        public Dialog this[XlBuiltInDialog index] { get { return new Dialog(); } }
    }

    /// <summary>The print dialog: WinForms' own; there is no printer driver for workbooks here, so nothing is sent.</summary>
    public class Dialog
    {
        public bool Show()
        {
            using (var d = new System.Windows.Forms.PrintDialog())
                return d.ShowDialog() == System.Windows.Forms.DialogResult.OK;
        }
    }

    public class Workbooks : IEnumerable
    {
        private readonly _Application app;
        internal readonly List<Workbook> list = new List<Workbook>();
        internal Workbooks(_Application app) { this.app = app; }

        public int Count { get { return list.Count; } }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }

        public Workbook Add(object Template = null)
        {
            // Template is ignored and the result is always an .xls workbook with the one sheet
            // Sheet1, whereas Excel, given a file name as Template, builds the new workbook from
            // that file.
            var wb = new HSSFWorkbook();
            wb.CreateSheet("Sheet1");
            return Register(new Workbook(app, wb, null));
        }

        /// <summary>
        /// The options, such as ReadOnly and Password, are ignored, unlike Excel; the format is
        /// whatever WorkbookFactory detects in the file.
        /// </summary>
        public Workbook Open(string Filename, params object[] options)
        {
            string path = Workbook.Local(Filename);
            IWorkbook wb;
            using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                wb = WorkbookFactory.Create(fs);
            return Register(new Workbook(app, wb, path));
        }

        private Workbook Register(Workbook b)
        {
            list.Add(b);
            app.ActiveWorkbook = b;
            app.activeCell = null;
            app.Refresh();
            return b;
        }
    }

    public class _Workbook
    {
        internal readonly _Application app;
        internal readonly IWorkbook book;
        internal string path;
        private Sheets sheets;

        internal _Workbook(_Application app, IWorkbook book, string path)
        {
            this.app = app; this.book = book; this.path = path;
        }

        internal static string Local(string p) { return p.Replace('\\', Path.DirectorySeparatorChar); }

        public Sheets Sheets { get { return sheets ?? (sheets = new Sheets((Workbook)this)); } }
        public Sheets Worksheets { get { return Sheets; } }
        public Worksheet ActiveSheet { get { return Sheets.Get(book.ActiveSheetIndex); } }
        public string FullName { get { return path; } }

        public void Save()
        {
            if (path == null) throw new COMException("The workbook has never been saved.");
            Write(path);
        }

        /// <summary>
        /// FileFormat and the other options are ignored, so the bytes keep the format the workbook
        /// was made or opened in (HSSF or XSSF), whatever the new name's extension; Excel writes
        /// the FileFormat it is given.
        /// </summary>
        public void SaveAs(object Filename, params object[] options)
        {
            path = Local(Filename.ToString());
            Write(path);
        }

        private void Write(string file)
        {
            using (var fs = new FileStream(file, FileMode.Create, FileAccess.Write)) book.Write(fs, true);
        }

        /// <summary>SaveChanges True (or xlSaveChanges) saves first; anything else closes without saving.</summary>
        public void Close(object SaveChanges = null, object Filename = null, object RouteWorkbook = null)
        {
            if (Filename is string && Filename.ToString() != "") path = Local(Filename.ToString());
            if (SaveChanges is bool && (bool)SaveChanges) Save();
            app.Workbooks.list.Remove((Workbook)this);
            if (app.ActiveWorkbook == this)
            {
                app.ActiveWorkbook = app.Workbooks.list.Count > 0 ? app.Workbooks.list[app.Workbooks.list.Count - 1] : null;
                app.activeCell = null;
            }
            app.Refresh();
        }
    }

    public class Workbook : _Workbook
    {
        internal Workbook(_Application app, IWorkbook book, string path) : base(app, book, path) { }
    }

    public class Sheets : IEnumerable
    {
        private readonly Workbook wb;
        private readonly Dictionary<ISheet, Worksheet> made = new Dictionary<ISheet, Worksheet>();
        internal Sheets(Workbook wb) { this.wb = wb; }

        internal Worksheet Get(int index)
        {
            ISheet s = wb.book.GetSheetAt(index);
            Worksheet w;
            if (!made.TryGetValue(s, out w)) made[s] = w = new Worksheet(wb, s);
            return w;
        }

        public int Count { get { return wb.book.NumberOfSheets; } }

        /// <summary>A sheet by its 1-based position or by its name (any case).</summary>
        public object this[object Index]
        {
            get
            {
                if (Index is string)
                {
                    for (int i = 0; i < Count; i++)
                        if (string.Equals(wb.book.GetSheetName(i), (string)Index, StringComparison.OrdinalIgnoreCase)) return Get(i);
                    throw new COMException("No sheet " + Index);
                }
                return Get(Convert.ToInt32(Index) - 1);
            }
        }

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < Count; i++) yield return Get(i);
        }

        /// <summary>A new sheet before Before, after After, or before the active one; it becomes active.</summary>
        public Worksheet Add(object Before = null, object After = null, object Count = null, object Type = null)
        {
            // Count and Type are ignored and one worksheet is added, whereas Excel adds Count
            // sheets.
            int n = this.Count + 1;
            while (wb.book.GetSheet("Sheet" + n) != null) n++;
            ISheet s = wb.book.CreateSheet("Sheet" + n);
            int pos = Before is Worksheet ? wb.book.GetSheetIndex(((Worksheet)Before).sheet)
                    : After is Worksheet ? wb.book.GetSheetIndex(((Worksheet)After).sheet) + 1
                    : wb.book.ActiveSheetIndex;
            wb.book.SetSheetOrder(s.SheetName, pos);
            Worksheet w = Get(wb.book.GetSheetIndex(s));
            w.Activate();
            return w;
        }
    }

    public class _Worksheet
    {
        internal readonly Workbook wb;
        internal readonly ISheet sheet;
        private Shapes shapes;
        internal _Worksheet(Workbook wb, ISheet sheet) { this.wb = wb; this.sheet = sheet; }

        internal Range Cell(int row, int col) { return new Range((Worksheet)this, row, col, row, col); }

        public string Name
        {
            get { return sheet.SheetName; }
            set { wb.book.SetSheetName(wb.book.GetSheetIndex(sheet), value); }
        }

        public Range Cells { get { return new Range((Worksheet)this, 1, 1, Excel.Range.MaxRow, Excel.Range.MaxCol); } }

        /// <summary>Range("A1"), Range("A1:B2"), Range(cell1, cell2).</summary>
        public Range Range(object Cell1, object Cell2 = null)
        {
            Range a = Cell1 as Range ?? Excel.Range.Parse((Worksheet)this, Cell1.ToString());
            if (Cell2 == null || Cell2 == System.Type.Missing) return a;
            Range b = Cell2 as Range ?? Excel.Range.Parse((Worksheet)this, Cell2.ToString());
            return new Range((Worksheet)this, Math.Min(a.r1, b.r1), Math.Min(a.c1, b.c1), Math.Max(a.r2, b.r2), Math.Max(a.c2, b.c2));
        }

        /// <summary>From A1 to the last row and column that hold a cell.</summary>
        public Range UsedRange
        {
            get
            {
                int lastCol = 1;
                for (int r = sheet.FirstRowNum; r <= sheet.LastRowNum; r++)
                {
                    IRow row = sheet.GetRow(r);
                    if (row != null && row.LastCellNum > lastCol) lastCol = row.LastCellNum;
                }
                // Unlike Excel, whose UsedRange starts at the first used cell, this one always
                // starts at A1; an empty sheet gives A1 alone.
                return new Range((Worksheet)this, 1, 1, Math.Max(1, sheet.LastRowNum + 1), lastCol);
            }
        }

        public XlSheetVisibility Visible
        {
            get { return wb.book.IsSheetHidden(wb.book.GetSheetIndex(sheet)) ? 0 : XlSheetVisibility.xlSheetVisible; }
            set { wb.book.SetSheetHidden(wb.book.GetSheetIndex(sheet), value == XlSheetVisibility.xlSheetVisible ? SheetState.Visible : SheetState.Hidden); }
        }

        public bool ProtectContents { get { return sheet.Protect; } }
        /// <summary>
        /// The password is ignored and the sheet is always unprotected, whereas Excel raises an
        /// error for a wrong password.
        /// </summary>
        public void Unprotect(object Password = null) { sheet.ProtectSheet(null); }

        public void Activate()
        {
            wb.book.SetActiveSheet(wb.book.GetSheetIndex(sheet));
            wb.app.ActiveWorkbook = wb;
            wb.app.activeCell = null;
            wb.app.Refresh();
        }

        public Shapes Shapes { get { return shapes ?? (shapes = new Shapes((Worksheet)this)); } }

        public void SaveAs(string Filename, params object[] options) { wb.SaveAs(Filename); }
    }

    public class Worksheet : _Worksheet
    {
        internal Worksheet(Workbook wb, ISheet sheet) : base(wb, sheet) { }
    }

    public class Shapes
    {
        private readonly Worksheet ws;
        internal Shapes(Worksheet ws) { this.ws = ws; }

        /// <summary>Places the picture at Left/Top (points) with the given size, anchored to the cells it covers.</summary>
        public object AddPicture(string Filename, Core.MsoTriState LinkToFile, Core.MsoTriState SaveWithDocument, float Left, float Top, float Width, float Height)
        {
            // LinkToFile and SaveWithDocument are ignored and the picture is always embedded; its
            // corners snap to whole cells, so it is stretched over every cell that Left, Top,
            // Width and Height touch, not placed at those exact points as in Excel.
            byte[] data = File.ReadAllBytes(_Workbook.Local(Filename));
            string ext = Path.GetExtension(Filename).ToLowerInvariant();
            PictureType type = ext == ".png" ? PictureType.PNG : ext == ".bmp" ? PictureType.DIB : PictureType.JPEG;
            int idx = ws.wb.book.AddPicture(data, type);
            int c1, c2, r1, r2;
            Locate(Left, Top, out r1, out c1);
            Locate(Left + Width, Top + Height, out r2, out c2);
            IClientAnchor anchor = ws.wb.book.GetCreationHelper().CreateClientAnchor();
            anchor.Col1 = c1 - 1; anchor.Row1 = r1 - 1; anchor.Col2 = c2; anchor.Row2 = r2;
            return ws.sheet.CreateDrawingPatriarch().CreatePicture(anchor, idx);
        }

        private void Locate(float x, float y, out int row, out int col)
        {
            col = 1; row = 1;
            for (float l = 0; (l += Excel.Range.ColWidth(ws, col)) <= x; ) col++;
            for (float t = 0; (t += Excel.Range.RowHeight(ws, row)) <= y; ) row++;
        }
    }

    public class Font
    {
        private readonly Range range;
        internal Font(Range range) { this.range = range; }

        private void Change(Action<IFont> set)
        {
            IWorkbook book = range.ws.wb.book;
            range.Each(cell =>
            {
                IFont f = book.CreateFont();
                IFont old = cell.CellStyle.GetFont(book);
                f.FontName = old.FontName; f.FontHeightInPoints = old.FontHeightInPoints; f.Color = old.Color;
                f.IsBold = old.IsBold; f.IsItalic = old.IsItalic; f.IsStrikeout = old.IsStrikeout; f.TypeOffset = old.TypeOffset;
                set(f);
                ICellStyle style = book.CreateCellStyle();
                style.CloneStyleFrom(cell.CellStyle);
                style.SetFont(f);
                cell.CellStyle = style;
            });
        }

        private IFont First { get { return range.First.CellStyle.GetFont(range.ws.wb.book); } }

        public string Name { get { return First.FontName; } set { Change(f => f.FontName = value); } }
        public double Size { get { return First.FontHeightInPoints; } set { Change(f => f.FontHeightInPoints = value); } }
        public bool Strikethrough { get { return First.IsStrikeout; } set { Change(f => f.IsStrikeout = value); } }
        /// <summary>
        /// Setting Superscript or Subscript to False changes nothing here, while in Excel it
        /// returns the text to its normal position.
        /// </summary>
        public bool Superscript { get { return First.TypeOffset == FontSuperScript.Super; } set { if (value) Change(f => f.TypeOffset = FontSuperScript.Super); } }
        public bool Subscript { get { return First.TypeOffset == FontSuperScript.Sub; } set { if (value) Change(f => f.TypeOffset = FontSuperScript.Sub); } }
        /// <summary>Outline and shadow are Macintosh-only in Excel and have no place in the file; kept as given.</summary>
        public bool OutlineFont { get; set; }
        public bool Shadow { get; set; }
        /// <summary>1 is black in Excel's palette.</summary>
        public int ColorIndex
        {
            get { return First.Color == NPOI.HSSF.Util.HSSFColor.Black.Index ? 1 : First.Color; }
            set { Change(f => f.Color = value == 1 ? NPOI.HSSF.Util.HSSFColor.Black.Index : (short)value); }
        }
    }

    /// <summary>A block of cells r1..r2 x c1..c2 (1-based) on one sheet.</summary>
    public class Range : IEnumerable
    {
        /// <summary>
        /// These are the .xls limits even for an .xlsx workbook, whose sheets in Excel reach
        /// 1048576 rows and 16384 columns.
        /// </summary>
        internal const int MaxRow = 65536, MaxCol = 256;
        internal readonly Worksheet ws;
        internal readonly int r1, c1, r2, c2;
        private readonly bool rows;

        internal Range(Worksheet ws, int r1, int c1, int r2, int c2, bool rows = false)
        {
            this.ws = ws; this.r1 = r1; this.c1 = c1; this.r2 = r2; this.c2 = c2; this.rows = rows;
        }

        internal static Range Parse(Worksheet ws, string address)
        {
            string[] parts = address.Replace("$", "").Split(':');
            CellReference a = new CellReference(parts[0]);
            CellReference b = new CellReference(parts[parts.Length - 1]);
            return new Range(ws, a.Row + 1, a.Col + 1, b.Row + 1, b.Col + 1);
        }

        internal ICell Get(int row, int col, bool create)
        {
            IRow r = ws.sheet.GetRow(row - 1);
            if (r == null) { if (!create) return null; r = ws.sheet.CreateRow(row - 1); }
            ICell c = r.GetCell(col - 1);
            if (c == null && create) c = r.CreateCell(col - 1);
            return c;
        }

        internal ICell First { get { return Get(r1, c1, true); } }

        internal void Each(Action<ICell> act)
        {
            for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) act(Get(r, c, true));
        }

        /// <summary>Cells(row, column) counts from this range's top-left cell; setting it sets that cell's value.</summary>
        public object this[object RowIndex, object ColumnIndex = null]
        {
            get
            {
                int r = Convert.ToInt32(RowIndex), c = ColumnIndex == null ? 1 : Convert.ToInt32(ColumnIndex);
                return new Range(ws, r1 + r - 1, c1 + c - 1, r1 + r - 1, c1 + c - 1);
            }
            set { ((Range)this[RowIndex, ColumnIndex]).Value = value; }
        }

        public Range Cells { get { return this; } }
        public Range Rows { get { return new Range(ws, r1, c1, r2, c2, true); } }
        public int Count { get { return rows ? r2 - r1 + 1 : (r2 - r1 + 1) * (c2 - c1 + 1); } }
        public int Row { get { return r1; } }
        public int Column { get { return c1; } }

        public IEnumerator GetEnumerator()
        {
            for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) yield return new Range(ws, r, c, r, c);
        }

        private static object Read(ICell c)
        {
            if (c == null) return null;
            CellType t = c.CellType == CellType.Formula ? c.CachedFormulaResultType : c.CellType;
            switch (t)
            {
                case CellType.Numeric: return DateUtil.IsCellDateFormatted(c) ? (object)c.DateCellValue : c.NumericCellValue;
                case CellType.String: return c.StringCellValue;
                case CellType.Boolean: return c.BooleanCellValue;
                default: return null;
            }
        }

        private static void Write(ICell c, object v)
        {
            if (v == null || v is DBNull) c.SetBlank();
            else if (v is string) c.SetCellValue((string)v);
            else if (v is bool) c.SetCellValue((bool)v);
            else if (v is DateTime) c.SetCellValue((DateTime)v);
            else if (v is IConvertible && !(v is char)) c.SetCellValue(Convert.ToDouble(v));
            else c.SetCellValue(v.ToString());
        }

        /// <summary>One cell's value, or a 1-based two-dimensional array for a block.</summary>
        public object Value
        {
            get
            {
                if (r1 == r2 && c1 == c2) return Read(Get(r1, c1, false));
                Array a = Array.CreateInstance(typeof(object), new[] { r2 - r1 + 1, c2 - c1 + 1 }, new[] { 1, 1 });
                for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) a.SetValue(Read(Get(r, c, false)), r - r1 + 1, c - c1 + 1);
                return a;
            }
            set
            {
                Array a = value as Array;
                for (int r = r1; r <= r2; r++)
                    for (int c = c1; c <= c2; c++)
                        Write(Get(r, c, true), a != null && a.Rank == 2 ? a.GetValue(r - r1 + a.GetLowerBound(0), c - c1 + a.GetLowerBound(1)) : value);
            }
        }

        /// <summary>The first cell's text as shown.</summary>
        public string Text
        {
            get
            {
                ICell c = Get(r1, c1, false);
                return c == null ? "" : new DataFormatter().FormatCellValue(c, ws.wb.book.GetCreationHelper().CreateFormulaEvaluator());
            }
        }

        public object FormulaR1C1
        {
            // Formulas come back in A1 notation as NPOI stores them, not in R1C1 notation as
            // Excel's FormulaR1C1 gives them.
            get { ICell c = Get(r1, c1, false); return c == null ? "" : c.CellType == CellType.Formula ? "=" + c.CellFormula : (Read(c) ?? ""); }
            set { Value = value; }
        }

        public Font Font { get { return new Font(this); } }

        public string Address(params object[] options)
        {
            // The options are ignored and the address is always absolute A1 style, whereas Excel
            // honours RowAbsolute, ColumnAbsolute and the reference style.
            string a = new CellReference(r1 - 1, c1 - 1, true, true).FormatAsString();
            return r1 == r2 && c1 == c2 ? a : a + ":" + new CellReference(r2 - 1, c2 - 1, true, true).FormatAsString();
        }

        public object Select() { return Activate(); }

        public object Activate()
        {
            if (ws.wb.app.ActiveSheet != ws) ws.Activate();
            ws.wb.app.activeCell = new Range(ws, r1, c1, r1, c1);
            return true;
        }

        private CellRangeAddress Merged()
        {
            for (int i = 0; i < ws.sheet.NumMergedRegions; i++)
            {
                CellRangeAddress m = ws.sheet.GetMergedRegion(i);
                if (m.IsInRange(r1 - 1, c1 - 1)) return m;
            }
            return null;
        }

        public bool MergeCells { get { return Merged() != null; } }

        public Range MergeArea
        {
            get
            {
                CellRangeAddress m = Merged();
                return m == null ? this : new Range(ws, m.FirstRow + 1, m.FirstColumn + 1, m.LastRow + 1, m.LastColumn + 1);
            }
        }

        internal static float ColWidth(Worksheet ws, int col) { return (float)(ws.sheet.GetColumnWidthInPixels(col - 1) * 0.75); }

        internal static float RowHeight(Worksheet ws, int row)
        {
            IRow r = ws.sheet.GetRow(row - 1);
            return r == null ? ws.sheet.DefaultRowHeightInPoints : r.HeightInPoints;
        }

        public double Left { get { float x = 0; for (int c = 1; c < c1; c++) x += ColWidth(ws, c); return x; } }
        public double Top { get { float y = 0; for (int r = 1; r < r1; r++) y += RowHeight(ws, r); return y; } }
        public double Width { get { float x = 0; for (int c = c1; c <= c2; c++) x += ColWidth(ws, c); return x; } }
        public double Height { get { float y = 0; for (int r = r1; r <= r2; r++) y += RowHeight(ws, r); return y; } }

        /// <summary>
        /// The next cell after After (by rows, wrapping round, After itself last) whose text holds What
        /// (LookAt xlPart) or, with the wildcards * and ?, fits it; Nothing when none does.
        /// </summary>
        public Range Find(object What, object After = null, object LookIn = null, object LookAt = null, object SearchOrder = null,
            object SearchDirection = null, object MatchCase = null, object MatchByte = null, object SearchFormat = null)
        {
            // LookIn, LookAt, SearchOrder and SearchDirection are ignored: matching is always by
            // part of the text or formula, row by row and forward, whereas Excel honours xlWhole,
            // xlByColumns and xlPrevious.
            ws.wb.app.lastFind = What.ToString();
            ws.wb.app.lastMatchCase = MatchCase is bool && (bool)MatchCase;
            return FindNext(After);
        }

        public Range FindNext(object After = null)
        {
            string what = ws.wb.app.lastFind;
            if (what == null) return null;
            RegexOptions opt = ws.wb.app.lastMatchCase ? RegexOptions.None : RegexOptions.IgnoreCase;
            Regex rx = new Regex(Regex.Escape(what).Replace(@"\*", ".*").Replace(@"\?", "."), opt);
            Range after = After as Range;
            var hits = new List<Range>();
            int last = Math.Min(r2, ws.sheet.LastRowNum + 1);
            for (int r = r1; r <= last; r++)
            {
                IRow row = ws.sheet.GetRow(r - 1);
                if (row == null) continue;
                foreach (ICell cell in row)
                {
                    int c = cell.ColumnIndex + 1;
                    if (c < c1 || c > c2) continue;
                    Range one = new Range(ws, r, c, r, c);
                    if (rx.IsMatch(one.Text) || (cell.CellType == CellType.Formula && rx.IsMatch(cell.CellFormula))) hits.Add(one);
                }
            }
            if (hits.Count == 0) return null;
            if (after != null)
                foreach (Range h in hits)
                    if (h.r1 > after.r1 || (h.r1 == after.r1 && h.c1 > after.c1)) return h;
            return hits[0];
        }
    }

    /// <summary>What a visible application shows: the active sheet's cells in a grid.</summary>
    internal class SheetWindow : System.Windows.Forms.Form
    {
        private readonly System.Windows.Forms.DataGridView grid = new System.Windows.Forms.DataGridView
        {
            Dock = System.Windows.Forms.DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false
        };

        internal SheetWindow() { Width = 800; Height = 600; Controls.Add(grid); }

        internal void ShowSheet(Worksheet ws)
        {
            Range used = ws.UsedRange;
            Text = (ws.wb.FullName ?? "Book") + " - " + ws.Name;
            grid.Columns.Clear();
            for (int c = 1; c <= used.c2; c++) grid.Columns.Add("c" + c, CellReference.ConvertNumToColString(c - 1));
            for (int r = 1; r <= used.r2; r++)
            {
                var vals = new object[used.c2];
                for (int c = 1; c <= used.c2; c++) vals[c - 1] = ((Range)used[r, c]).Text;
                grid.Rows.Add(vals);
            }
            Show();
        }
    }
}
