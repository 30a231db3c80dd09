// Stands in for the ViewGwd drawing viewer (ActiveX control VIEWGWDLib.ViewGwd, CLSID
// DDC2B9A5-F981-11D3-8830-52544CBA783B) that AxVIEWGWDLib's AxViewGwd hosts. It renders no drawing: it shows
// the file it was given (a picture when the file is an image, else its name and size) and the marks
// and signs added to it, keeps the settings, and raises the load events to the host.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using VIEWGWDLib;

namespace ViewGwdStandIn
{
    [Guid("DDC2B9A5-F981-11D3-8830-52544CBA783B")]
    [ClassInterface(ClassInterfaceType.None)]
    public class ViewGwdControl : UserControl, _DViewGwd, AxHostStub.IConnectionPointStandIn
    {
        private readonly List<_DViewGwdEvents> sinks = new List<_DViewGwdEvents>();
        private readonly Label info = new Label { Dock = DockStyle.Top, AutoSize = false, Height = 40 };
        private readonly PictureBox picture = new PictureBox { Dock = DockStyle.Fill, SizeMode = PictureBoxSizeMode.Zoom };
        private readonly ListBox marks = new ListBox { Dock = DockStyle.Bottom, Height = 80 };
        private string src = "";
        private bool markMode;

        public ViewGwdControl()
        {
            Controls.Add(picture);
            Controls.Add(marks);
            Controls.Add(info);
        }

        public void Advise(object sink) { sinks.Add((_DViewGwdEvents)sink); }
        public void Unadvise(object sink) { sinks.Remove((_DViewGwdEvents)sink); }
        private void Raise(Action<_DViewGwdEvents> call) { foreach (_DViewGwdEvents s in sinks.ToArray()) call(s); }

        public string SRC
        {
            get { return src; }
            set
            {
                src = value ?? "";
                Raise(s => s.SRCChange(src));
                Raise(s => s.BeginLoadFile(1));
                Load(src);
                Raise(s => s.EndLoadFile(1));
            }
        }

        // The file is read into memory so that the host may delete it once loaded (EndLoadFile).
        private void Load(string file)
        {
            if (picture.Image != null) { picture.Image.Dispose(); picture.Image = null; }
            marks.Items.Clear();
            string path = file.Replace('\\', Path.DirectorySeparatorChar);
            if (!File.Exists(path)) { info.Text = file + " (not found)"; return; }
            info.Text = file + " (" + new FileInfo(path).Length + " bytes)";
            try { picture.Image = Image.FromStream(new MemoryStream(File.ReadAllBytes(path))); }
            catch (Exception) { }
        }

        // Kept in a field: the control's own BackColor, while unset, asks the host, whose BackColor asks this again.
        // The file's name and the marks are written in white on a dark background (the viewer's default is black).
        private Color backColor = SystemColors.Window;

        uint _DViewGwd.BackColor
        {
            get { return (uint)ColorTranslator.ToOle(backColor); }
            set { backColor = ColorTranslator.FromOle((int)value); BackColor = backColor; ForeColor = backColor.GetBrightness() < 0.5f ? Color.White : Color.Black; }
        }

        private string fontPath = "", bwsPath = "", bwsName = "", defFilePath = "", plmLicense = "";
        private bool showMainToolBar = true, showMarkupBar, showStatusBar, hidePathInfo, outputOnly, showScrollBar, zoomable = true;

        public string FontPath { get { return fontPath; } set { fontPath = value; Raise(s => s.FontPathChange(value)); } }
        public string BWSPath { get { return bwsPath; } set { bwsPath = value; Raise(s => s.BWSPathChange(value)); } }
        public bool ShowMainToolBar { get { return showMainToolBar; } set { showMainToolBar = value; Raise(s => s.ShowMainToolBarChange(value ? 1 : 0)); } }
        public bool ShowMarkupBar { get { return showMarkupBar; } set { showMarkupBar = value; Raise(s => s.ShowMarkupBarChange(value ? 1 : 0)); } }
        public bool ShowStatusBar { get { return showStatusBar; } set { showStatusBar = value; Raise(s => s.ShowStatusBarChange(value ? 1 : 0)); } }
        public bool HidePathInfo { get { return hidePathInfo; } set { hidePathInfo = value; info.Visible = !value; Raise(s => s.HidePathInfoChange(value ? 1 : 0)); } }
        public bool ShowScrollBar { get { return showScrollBar; } set { showScrollBar = value; Raise(s => s.ShowScrollBarChange(value ? 1 : 0)); } }
        public bool OutputOnly { get { return outputOnly; } set { outputOnly = value; } }
        public bool Zoomable { get { return zoomable; } set { zoomable = value; } }
        public string DefFilePath { get { return defFilePath; } set { defFilePath = value; } }
        public string BWSName { get { return bwsName; } set { bwsName = value; } }
        public string PLMLicense { get { return plmLicense; } set { plmLicense = value; } }

        public void ZoomFit() { picture.SizeMode = PictureBoxSizeMode.Zoom; }
        public void Redraw() { Invalidate(true); }
        public void ZoomByFactor(double factor) { }
        public void Zoom(double PointX, double PointY, double PointZ, double Height) { Raise(s => s.Zoom(PointX, PointY, PointZ, Height)); }
        public void Print() { }
        public void PrintCur() { }
        public bool Output(ref object pDC, object rect, int bColorToWidth) { return false; }
        public bool OutputCur(ref object pDC, object rect, int bColorToWidth) { return false; }
        public bool Output2(int hDC, int top, int left, int bottom, int right, int bColorToWidth) { return false; }
        public bool PenAssign() { return false; }

        public bool OutputPreviewBmp(string filename)
        {
            if (picture.Image == null) return false;
            picture.Image.Save(filename.Replace('\\', Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Bmp);
            return true;
        }

        /// <summary>A sign is shown in the marks list as "field: content".</summary>
        public bool BmpSign(string BmpFilePath, string FieldName) { return AddMark(FieldName, "[" + BmpFilePath + "]"); }
        public bool InsertSign(string insertfilename, string FieldName) { return AddMark(FieldName, "[" + insertfilename + "]"); }
        public bool TextSign(string TextString, string FieldName, double chHeight) { return AddMark(FieldName, TextString); }
        private bool AddMark(string field, string content) { marks.Items.Add(field + ": " + content); return true; }

        public bool ExistEnityInField(string FieldName)
        {
            foreach (object m in marks.Items) if (m.ToString().StartsWith(FieldName + ": ")) return true;
            return false;
        }

        public bool GetDrawingSize(int width, int Height) { return picture.Image != null; }

        public void EnterMkMode() { markMode = true; ShowMarkupBar = true; }

        /// <summary>Leaving mark-up writes the marks, one a line, to BWSPath\BWSName when both are set.</summary>
        public void ExitMkMode()
        {
            if (markMode && bwsPath != "" && bwsName != "")
            {
                var lines = new List<string>();
                foreach (object m in marks.Items) lines.Add(m.ToString());
                File.WriteAllLines(Path.Combine(bwsPath.Replace('\\', Path.DirectorySeparatorChar), bwsName), lines);
            }
            markMode = false;
        }

        public void AboutBox() { }
    }
}
