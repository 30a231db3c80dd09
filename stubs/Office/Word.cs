// Stands in for Word automation (Microsoft.Office.Interop.Word and the "Word.Application" COM
// server) as BRL.OfficeSign OfficeCommFunc/SignProcess and UIL.Common UilCommFunc call it: open a .docx (NPOI XWPF),
// find text, replace the selection with text or a picture, move the selection, save, close. Printing
// answers without printing: there is no Word renderer here.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using NPOI.XWPF.UserModel;

namespace Microsoft.Office.Interop.Word
{
    /// <summary>
    /// The application keeps the open documents, the active one and a single Selection. Open and
    /// Close reset that selection. Find.Execute, typing, cutting and the Move and Key methods all
    /// work on it as a paragraph plus character offsets into that paragraph's text.
    /// </summary>
    public enum WdFindWrap { wdFindStop = 0, wdFindContinue = 1 }
    public enum WdSaveOptions { wdDoNotSaveChanges = 0, wdPromptToSaveChanges = -2 }
    public enum WdAlertLevel { wdAlertsNone = 0 }

    public class _Application
    {
        public _Application() { Documents = new Documents(this); Selection = new Selection(this); }
        public Documents Documents { get; private set; }
        public Selection Selection { get; private set; }
        public Document ActiveDocument { get; internal set; }
        public Window ActiveWindow { get { return new Window(); } }
        /// <summary>
        /// Only stored: no window appears, unlike Word.
        /// </summary>
        public bool Visible { get; set; }
        public WdAlertLevel DisplayAlerts { get; set; }
        public string Name { get { return "Microsoft Word"; } }
        public WordBasic WordBasic { get { return new WordBasic(); } }
        public void PrintOut(params object[] options) { }

        public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            foreach (Document d in Documents.list.ToArray()) d.Close(SaveChanges);
        }
    }

    [ProgId("Word.Application")]
    [ComVisible(true)]
    public class Application : _Application { }

    public class ApplicationClass : Application { }

    public class Window { public Pane ActivePane { get { return new Pane(); } } }
    public class Pane { public int VerticalPercentScrolled { get; set; } }

    /// <summary>The printer set-up the code sends through WordBasic; there is no Word printer here, so it is only taken.</summary>
    public class WordBasic { public void FilePrintSetup(string Printer = null, int DoNotSetAsSysDefault = 0) { } }

    public class Documents
    {
        private readonly _Application app;
        internal readonly List<Document> list = new List<Document>();
        internal Documents(_Application app) { this.app = app; }

        public Document Open(object FileName, params object[] options)
        {
            // Options are ignored and the file is read as Office Open XML by XWPF, so only
            // .docx-style files open here, whereas Word also opens .doc and honours options such
            // as ReadOnly.
            string path = FileName.ToString().Replace('\\', Path.DirectorySeparatorChar);
            XWPFDocument doc;
            using (var fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)) doc = new XWPFDocument(fs);
            var d = new Document(app, doc, path);
            list.Add(d);
            app.ActiveDocument = d;
            app.Selection.Reset();
            return d;
        }
    }

    public class _Document
    {
        internal readonly _Application app;
        internal readonly XWPFDocument doc;
        internal readonly string path;
        internal _Document(_Application app, XWPFDocument doc, string path) { this.app = app; this.doc = doc; this.path = path; }

        /// <summary>Every paragraph of the body and of its table cells, in order.</summary>
        internal List<XWPFParagraph> Paragraphs()
        {
            var all = new List<XWPFParagraph>();
            foreach (IBodyElement e in doc.BodyElements)
            {
                if (e is XWPFParagraph) all.Add((XWPFParagraph)e);
                else if (e is XWPFTable)
                    foreach (XWPFTableRow r in ((XWPFTable)e).Rows)
                        foreach (XWPFTableCell c in r.GetTableCells()) all.AddRange(c.Paragraphs);
            }
            return all;
        }

        public void Activate() { app.ActiveDocument = (Document)this; }

        public void Save()
        {
            using (var fs = new FileStream(path, FileMode.Create, FileAccess.Write)) doc.Write(fs);
        }

        /// <summary>Saves only when asked with True; wdDoNotSaveChanges and the prompt close without saving.</summary>
        public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
        {
            if (SaveChanges is bool && (bool)SaveChanges) Save();
            app.Documents.list.Remove((Document)this);
            if (app.ActiveDocument == this) app.ActiveDocument = app.Documents.list.LastOrDefault();
            app.Selection.Reset();
        }
    }

    public class Document : _Document
    {
        internal Document(_Application app, XWPFDocument doc, string path) : base(app, doc, path) { }
    }

    public class Replacement { public string Text { get; set; } }

    public class Find
    {
        private readonly Selection sel;
        internal Find(Selection sel) { this.sel = sel; Replacement = new Replacement(); }
        public string Text { get; set; }
        public Replacement Replacement { get; private set; }
        public bool Forward { get; set; }
        public WdFindWrap Wrap { get; set; }
        public bool Format { get; set; }
        public bool MatchCase { get; set; }
        public bool MatchWholeWord { get; set; }
        public bool MatchByte { get; set; }
        public bool MatchWildcards { get; set; }
        public bool MatchSoundsLike { get; set; }
        public bool MatchAllWordForms { get; set; }
        public void ClearFormatting() { }

        /// <summary>Selects the next occurrence of Text after the selection (wrapping round unless Wrap is wdFindStop); False when there is none.</summary>
        public bool Execute()
        {
            // Only Text, MatchCase and Wrap count: Forward, MatchWholeWord, MatchWildcards and the
            // rest are stored but ignored, a match never spans paragraphs, and Replacement.Text is
            // never applied, unlike Word's Find.
            if (string.IsNullOrEmpty(Text)) return false;
            List<XWPFParagraph> ps = sel.app.ActiveDocument.Paragraphs();
            StringComparison cmp = MatchCase ? StringComparison.Ordinal : StringComparison.OrdinalIgnoreCase;
            int start = Math.Max(0, ps.IndexOf(sel.para));
            for (int k = 0; k <= ps.Count; k++)
            {
                if (Wrap == WdFindWrap.wdFindStop && start + k >= ps.Count) return false;
                int i = (start + k) % ps.Count;
                int from = k == 0 && ps[i] == sel.para ? sel.end : 0;
                if (k == ps.Count && ps[i] == sel.para) { from = 0; }
                string t = ps[i].Text;
                int at = from <= t.Length ? t.IndexOf(Text, from, cmp) : -1;
                if (at >= 0) { sel.Set(ps[i], at, at + Text.Length); return true; }
            }
            return false;
        }
    }

    public class WordFont
    {
        private readonly Selection sel;
        internal WordFont(Selection sel) { this.sel = sel; }
        public string Name { set { sel.Runs(r => r.FontFamily = value); } get { return sel.FirstRun == null ? "" : sel.FirstRun.FontFamily; } }
        /// <summary>A VB RGB value (red in the low byte).</summary>
        public int Color
        {
            set { sel.Runs(r => r.SetColor(string.Format("{0:X2}{1:X2}{2:X2}", value & 255, (value >> 8) & 255, (value >> 16) & 255))); }
            // Always 0 here, whereas Word gives the selection's colour.
            get { return 0; }
        }
    }

    public class InlineShapes
    {
        private readonly Selection sel;
        internal InlineShapes(Selection sel) { this.sel = sel; }

        /// <summary>Puts the picture, at its own size, where the selection starts.</summary>
        public object AddPicture(string FileName, object LinkToFile = null, object SaveWithDocument = null, object Range = null)
        {
            // Range is ignored and the picture goes where the selection starts, whereas Word puts
            // it at the Range given.
            string path = FileName.Replace('\\', Path.DirectorySeparatorChar);
            XWPFRun run = sel.InsertRun("");
            string ext = Path.GetExtension(path).ToLowerInvariant();
            int type = ext == ".png" ? (int)PictureType.PNG : ext == ".bmp" ? (int)PictureType.BMP : ext == ".gif" ? (int)PictureType.GIF : (int)PictureType.JPEG;
            int w, h;
            using (var img = System.Drawing.Image.FromFile(path)) { w = img.Width; h = img.Height; }
            using (var fs = File.OpenRead(path)) run.AddPicture(fs, type, Path.GetFileName(path), w * 9525, h * 9525);
            return run;
        }
    }

    /// <summary>The selection: characters start..end of one paragraph.</summary>
    public class Selection
    {
        internal readonly _Application app;
        internal XWPFParagraph para;
        internal int start, end;
        private string clip;

        internal Selection(_Application app) { this.app = app; Find = new Find(this); }
        public Find Find { get; private set; }
        public WordFont Font { get { return new WordFont(this); } }
        public InlineShapes InlineShapes { get { return new InlineShapes(this); } }

        internal void Reset() { para = null; start = end = 0; }
        internal void Set(XWPFParagraph p, int s, int e) { para = p; start = s; end = e; }

        private XWPFParagraph Para
        {
            get
            {
                if (para == null) para = app.ActiveDocument.Paragraphs().FirstOrDefault() ?? app.ActiveDocument.doc.CreateParagraph();
                return para;
            }
        }

        internal XWPFRun FirstRun { get { return Para.Runs.FirstOrDefault(); } }

        /// <summary>Applies act to the runs the selection covers.</summary>
        internal void Runs(Action<XWPFRun> act)
        {
            int pos = 0;
            foreach (XWPFRun r in Para.Runs.ToList())
            {
                int len = (r.Text ?? "").Length;
                if (pos + len > start && pos < Math.Max(end, start + 1)) act(r);
                pos += len;
            }
        }

        public string Text
        {
            get { string t = Para.Text; return t.Substring(Math.Min(start, t.Length), Math.Max(0, Math.Min(end, t.Length) - Math.Min(start, t.Length))); }
            set { Replace(value ?? ""); }
        }

        /// <summary>Puts text in place of the selected characters, in the run where the selection starts, and selects it.</summary>
        private void Replace(string text)
        {
            int pos = 0;
            bool placed = false;
            foreach (XWPFRun r in Para.Runs.ToList())
            {
                string t = r.Text ?? "";
                int a = Math.Max(start - pos, 0), b = Math.Min(end - pos, t.Length);
                if (!placed && start - pos <= t.Length)
                {
                    r.SetText(t.Substring(0, a) + text + (b > a ? t.Substring(b) : t.Substring(a)), 0);
                    placed = true;
                }
                else if (placed && b > a) r.SetText(t.Substring(0, a) + t.Substring(b), 0);
                pos += t.Length;
            }
            if (!placed) Para.CreateRun().SetText(text);
            end = start + text.Length;
        }

        internal XWPFRun InsertRun(string text)
        {
            int pos = 0, i = 0;
            foreach (XWPFRun r in Para.Runs) { pos += (r.Text ?? "").Length; i++; if (pos >= start) break; }
            XWPFRun run = Para.InsertNewRun(i);
            run.SetText(text);
            return run;
        }

        /// <summary>Unit 6 (wdStory): the cursor goes to the start of the document.</summary>
        public void HomeKey(object Unit = null, object Extend = null) { Reset(); }

        /// <summary>Types over the selection and leaves the cursor after the text.</summary>
        public void TypeText(string Text) { Replace(Text); start = end; }

        /// <summary>Unit 1 is a character; with Extend the selection grows to the left, else the cursor moves.</summary>
        public void MoveLeft(object Unit = null, object Count = null, object Extend = null)
        {
            // Unit is ignored and the cursor stays inside the paragraph, unlike Word, which moves
            // by words or lines when asked and crosses into the previous paragraph.
            int n = Count == null ? 1 : Convert.ToInt32(Count);
            if (Extend != null && Convert.ToInt32(Extend) != 0) start = Math.Max(0, start - n);
            else { start = Math.Max(0, start - n); end = start; }
        }

        public void MoveRight(object Unit = null, object Count = null, object Extend = null)
        {
            int n = Count == null ? 1 : Convert.ToInt32(Count), len = Para.Text.Length;
            if (Extend != null && Convert.ToInt32(Extend) != 0) end = Math.Min(len, end + n);
            else { end = Math.Min(len, end + n); start = end; }
        }

        /// <summary>One line down: the same cell of the next table row, or the next paragraph.</summary>
        public void MoveDown(object Unit = null, object Count = null, object Extend = null)
        {
            int n = Count == null ? 1 : Convert.ToInt32(Count);
            for (int k = 0; k < n; k++)
            {
                XWPFTableCell cell = Para.Body as XWPFTableCell;
                if (cell != null)
                {
                    XWPFTableRow row = cell.GetTableRow();
                    XWPFTable table = row.GetTable();
                    int ri = table.Rows.IndexOf(row), ci = row.GetTableCells().IndexOf(cell);
                    if (ri + 1 < table.Rows.Count && ci < table.Rows[ri + 1].GetTableCells().Count)
                    {
                        para = table.Rows[ri + 1].GetCell(ci).Paragraphs[0];
                        start = end = 0;
                        continue;
                    }
                }
                List<XWPFParagraph> ps = app.ActiveDocument.Paragraphs();
                int i = ps.IndexOf(Para);
                if (i + 1 < ps.Count) { para = ps[i + 1]; start = end = 0; }
            }
        }

        /// <summary>Unit 5 is a line; the cursor goes to its end (with Extend 1 the selection reaches it).</summary>
        public void EndKey(object Unit = null, object Extend = null)
        {
            // Unit is ignored and the end is the paragraph's end, not the end of the displayed
            // line as in Word.
            end = Para.Text.Length;
            if (Extend == null || Convert.ToInt32(Extend) == 0) start = end;
        }

        /// <summary>Adds rows below the table row holding the selection, each with the row's cell count.</summary>
        public void InsertRowsBelow(object NumRows = null)
        {
            XWPFTableCell cell = Para.Body as XWPFTableCell;
            if (cell == null) throw new COMException("The selection is not in a table.");
            XWPFTableRow row = cell.GetTableRow();
            XWPFTable table = row.GetTable();
            int at = table.Rows.IndexOf(row);
            for (int k = 0; k < (NumRows == null ? 1 : Convert.ToInt32(NumRows)); k++)
            {
                XWPFTableRow nr = table.InsertNewTableRow(at + 1);
                for (int c = 0; c < row.GetTableCells().Count; c++) nr.CreateCell();
            }
        }

        /// <summary>
        /// Cut and Paste keep the text in this selection alone, not on the system clipboard as Word
        /// does, and paste it without its formatting.
        /// </summary>
        public void Cut() { clip = Text; Replace(""); }
        public void Paste() { if (clip != null) TypeText(clip); }
    }
}
