// Stand-in for AxAVCOMPAREXLib.AxAvCompareX, the AutoVue control that UIL.Document FrmDocCompare shows two
// versions of a drawing in, side by side. The renderer can't be had: each half shows the name of
// the file it was given.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AxAVCOMPAREXLib
{
    public class AxAvCompareX : Control, ISupportInitialize
    {
        private string file1 = "", file2 = "";

        public AxAvCompareX()
        {
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public AxHost.State OcxState { get; set; }
        public string File1 { get { return file1; } set { file1 = value ?? ""; Invalidate(); } }
        public string File2 { get { return file2; } set { file2 = value ?? ""; Invalidate(); } }

        /// <summary>Fits both drawings to the view: here the names are laid out anew.</summary>
        public void ZoomFit() { Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int half = ClientSize.Width / 2;
            TextFormatFlags flags = TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak;
            TextRenderer.DrawText(e.Graphics, file1, Font, new Rectangle(0, 0, half, ClientSize.Height), ForeColor, flags);
            TextRenderer.DrawText(e.Graphics, file2, Font, new Rectangle(half, 0, ClientSize.Width - half, ClientSize.Height), ForeColor, flags);
            e.Graphics.DrawLine(SystemPens.ControlDark, half, 0, half, ClientSize.Height);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
