// Stands in for the office-document control (ActiveX, interop OfficeControlLIB) that AxOfficeControlLIB's
// AxOfficeControl hosts in UIL.Browser PDMBrowser. It embeds no Office: it shows the file it was given (the
// text of a plain-text file, else its name and size), keeps the settings, saves the document to the
// path asked, and tells the host when a document opens or closes.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using OfficeControlLIB;

namespace OfficeControlStandIn
{
    [ProgId("OfficeControlLIB.OfficeControl")]
    [ClassInterface(ClassInterfaceType.None)]
    public class OfficeControl : UserControl, _DOfficeControl, AxHostStub.IConnectionPointStandIn
    {
        private static readonly string[] textTypes = { ".txt", ".csv", ".xml", ".htm", ".html", ".ini", ".log" };
        private readonly List<IDOfficeCtlEvents> sinks = new List<IDOfficeCtlEvents>();
        private readonly Label info = new Label { Dock = DockStyle.Top, Height = 24 };
        private readonly TextBox content = new TextBox { Dock = DockStyle.Fill, Multiline = true, ScrollBars = ScrollBars.Both };
        private string file;

        public OfficeControl()
        {
            // A colour of its own: the ambient one is the host's, which the host reads back from here.
            BackColor = SystemColors.Control;
            Controls.Add(content);
            Controls.Add(info);
        }

        public void Advise(object sink) { sinks.Add((IDOfficeCtlEvents)sink); }
        public void Unadvise(object sink) { sinks.Remove((IDOfficeCtlEvents)sink); }

        public string MakerCaption { get; set; }
        public string MakerKey { get; set; }
        public string ProductCaption { get; set; }
        public string ProductKey { get; set; }
        public bool FileNew { get; set; }
        public bool FileOpen { get; set; }
        public bool FileClose { get; set; }
        public bool FileSave { get; set; }
        public bool FileSaveAs { get; set; }
        public bool FilePrint { get; set; }
        public bool FilePrintPreview { get; set; }
        public bool FilePageSetup { get; set; }
        public bool FileProperties { get; set; }
        public bool IsShowToolMenu { get; set; }
        public bool Toolbars { get; set; }
        public bool Menubar { get; set; }

        uint _DOfficeControl.BackColor
        {
            get { return (uint)ColorTranslator.ToOle(BackColor); }
            set { BackColor = ColorTranslator.FromOle((int)value); }
        }

        private static string Local(string path) { return path.Replace('\\', Path.DirectorySeparatorChar); }
        private bool IsText(string path) { return Array.IndexOf(textTypes, Path.GetExtension(path).ToLowerInvariant()) >= 0; }

        public void OpenLocalFile(string localFile, object readOnly, object documentType)
        {
            if (file != null) foreach (IDOfficeCtlEvents s in sinks.ToArray()) s.OnDocumentClosed();
            file = Local(localFile);
            info.Text = localFile + " (" + new FileInfo(file).Length + " bytes)";
            content.Text = IsText(file) ? File.ReadAllText(file) : "";
            content.Visible = IsText(file);
            if (readOnly is bool) content.ReadOnly = (bool)readOnly;
            foreach (IDOfficeCtlEvents s in sinks.ToArray()) s.OnDocumentOpened(localFile, null);
        }

        /// <summary>Writes the document to localFile: the edited text of a text file, else a copy of the file opened.</summary>
        public void SaveToLocal(string localFile, object overwrite)
        {
            string target = Local(localFile);
            if (file == null) return;
            if (IsText(file)) File.WriteAllText(target, content.Text);
            else if (!string.Equals(Path.GetFullPath(target), Path.GetFullPath(file), StringComparison.Ordinal))
                File.Copy(file, target, !(overwrite is bool) || (bool)overwrite);
        }

        public void SetReadOnly(bool isReadOnly) { content.ReadOnly = isReadOnly; }
    }
}
