// Stand-in for Crownwood DotNetMagic (not to be had here), written from UIL.Integration FrmMain's calls: a DockingManager that
// docks titled content panels (with a splitter) to the sides of a form inside its OuterControl, and a TreeControl
// with keyed nodes and document indicators, built on a WinForms TreeView.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Crownwood.DotNetMagic.Common
{
    public enum VisualStyle { IDE = 0, Plain = 1 }
}

namespace Crownwood.DotNetMagic.Docking
{
    using Crownwood.DotNetMagic.Common;

    public enum State { Floating, DockTop, DockBottom, DockLeft, DockRight }

    /// <summary>A control with a title, shown by the docking manager.</summary>
    public class Content
    {
        internal Panel host;
        internal Content(Control control, string title) { Control = control; Title = title; }
        public Control Control { get; }
        public string Title { get; set; }
    }

    public class ContentCollection : IEnumerable
    {
        readonly List<Content> list = new List<Content>();
        public Content Add(Control control, string title) { var c = new Content(control, title); list.Add(c); return c; }
        public int Count => list.Count;
        public Content this[int index] => list[index];
        public IEnumerator GetEnumerator() => list.GetEnumerator();
    }

    public class DockingManager
    {
        readonly ContainerControl container;
        /// <summary>
        /// The visual style is only stored here and nothing reads it, so every docked panel gets
        /// the same title bar and splitter whichever style is passed, whereas the real library
        /// draws its IDE and Plain styles differently.
        /// </summary>
        public DockingManager(ContainerControl container, VisualStyle style) { this.container = container; Style = style; }
        public VisualStyle Style { get; }
        public ContentCollection Contents { get; } = new ContentCollection();
        /// <summary>Docked panels are placed inside this control (it stays at the form's edge).</summary>
        public Control OuterControl { get; set; }

        /// <summary>Docks the content to a side of the container in a titled panel with a splitter.</summary>
        public void AddContentWithState(Content c, State state)
        {
            var dock = state == State.DockTop ? DockStyle.Top : state == State.DockBottom ? DockStyle.Bottom : state == State.DockRight ? DockStyle.Right : DockStyle.Left;
            if (state == State.Floating)
            {
                var f = new Form { Text = c.Title, Owner = container.FindForm(), ShowInTaskbar = false, FormBorderStyle = FormBorderStyle.SizableToolWindow, ClientSize = c.Control.Size };
                c.Control.Dock = DockStyle.Fill;
                f.Controls.Add(c.Control);
                f.FormClosing += (s, e) => { if (e.CloseReason == CloseReason.UserClosing) { e.Cancel = true; f.Hide(); } };
                c.host = null; floating[c] = f; f.Show();
                return;
            }
            var panel = new Panel { Dock = dock, Size = c.Control.Size };
            var title = new Label { Text = c.Title, Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleLeft, BackColor = SystemColors.ActiveCaption, ForeColor = SystemColors.ActiveCaptionText };
            var close = new Button { Text = "\u00D7", Dock = DockStyle.Right, Width = 20, FlatStyle = FlatStyle.Flat, TabStop = false };
            close.Click += (s, e) => Hide(c);
            title.Controls.Add(close);
            c.Control.Dock = DockStyle.Fill;
            panel.Controls.Add(c.Control); panel.Controls.Add(title);
            var splitter = new Splitter { Dock = dock };
            c.host = panel; splitters[c] = splitter;
            container.Controls.Add(splitter); container.Controls.Add(panel);
            // Controls with a higher index dock first: the outer control keeps the edge, then the panel, then the splitter.
            int outer = OuterControl != null && container.Controls.Contains(OuterControl) ? container.Controls.GetChildIndex(OuterControl) : container.Controls.Count;
            container.Controls.SetChildIndex(panel, Math.Max(0, outer - 1));
            container.Controls.SetChildIndex(splitter, Math.Max(0, container.Controls.GetChildIndex(panel) - 1));
        }
        readonly Dictionary<Content, Splitter> splitters = new Dictionary<Content, Splitter>();
        readonly Dictionary<Content, Form> floating = new Dictionary<Content, Form>();

        void Hide(Content c)
        {
            if (c.host != null) c.host.Visible = false;
            if (splitters.TryGetValue(c, out var s)) s.Visible = false;
        }
        /// <summary>Shows again every content that was closed.</summary>
        public void ShowAllContents()
        {
            foreach (Content c in Contents)
            {
                if (c.host != null) c.host.Visible = true;
                if (splitters.TryGetValue(c, out var s)) s.Visible = true;
                if (floating.TryGetValue(c, out var f)) f.Show();
            }
        }
    }
}

namespace Crownwood.DotNetMagic.Controls
{
    public enum TreeControlStyles { Standard, Flat }
    public enum TreeBorderStyle { None, System, Solid }
    public enum Indicators { None, Display }
    public enum Indicator { None, SingleDocument, MultipleDocuments }

    /// <summary>A tree node with a key, tag and indicator glyph.</summary>
    public class Node
    {
        internal readonly TreeNode tn;
        Indicator indicator;
        public Node(string text) { tn = new TreeNode(text) { Tag = this }; Nodes = new NodeCollection(tn); }
        public string Text { get => tn.Text; set => tn.Text = value; }
        public object Key { get; set; }
        public object Tag { get; set; }
        public NodeCollection Nodes { get; }
        public bool Expanded { get => expandWanted || tn.IsExpanded; set { expandWanted = value; if (value) tn.Expand(); else tn.Collapse(); } }
        internal bool expandWanted;
        public Indicator Indicator { get => indicator; set { indicator = value; tn.ImageIndex = tn.SelectedImageIndex = (int)value; } }
        public int GetNodeCount() => tn.Nodes.Count;
        public void Remove() => tn.Remove();
    }

    public class NodeCollection : IEnumerable
    {
        readonly TreeNodeCollection nodes;
        internal NodeCollection(TreeNodeCollection nodes) { this.nodes = nodes; }
        internal NodeCollection(TreeNode parent) : this(parent.Nodes) { }
        public int Count => nodes.Count;
        public Node this[int index] => (Node)nodes[index].Tag;
        public Node Add(Node node)
        {
            nodes.Add(node.tn);
            if (node.expandWanted) node.tn.Expand();
            return node;
        }
        public IEnumerator GetEnumerator() { foreach (TreeNode t in nodes) yield return t.Tag; }
    }

    /// <summary>A tree of Nodes on a WinForms TreeView; Indicators.Display shows each node's document glyph.</summary>
    public class TreeControl : UserControl
    {
        readonly TreeView view = new TreeView { Dock = DockStyle.Fill, HideSelection = false };
        readonly ImageList glyphs = new ImageList { ImageSize = new Size(16, 16) };
        Indicators indicators;
        TreeBorderStyle border = TreeBorderStyle.System;

        public TreeControl()
        {
            Nodes = new NodeCollection(view.Nodes);
            for (int k = 0; k < 3; k++) glyphs.Images.Add(Glyph(k));
            view.DoubleClick += (s, e) => OnDoubleClick(e);
            view.Click += (s, e) => OnClick(e);
            view.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            view.AfterExpand += (s, e) => { if (e.Node.Tag is Node n) n.expandWanted = true; };
            view.AfterCollapse += (s, e) => { if (e.Node.Tag is Node n) n.expandWanted = false; };
            Controls.Add(view);
        }
        static Bitmap Glyph(int kind)
        {
            var b = new Bitmap(16, 16);
            using (var g = Graphics.FromImage(b))
                for (int i = kind - 1; i >= 0; i--)
                {
                    var r = new Rectangle(3 + i * 3, 1 + i * 2, 9, 12);
                    g.FillRectangle(Brushes.White, r); g.DrawRectangle(Pens.DimGray, r);
                    for (int y = r.Y + 3; y < r.Bottom - 1; y += 2) g.DrawLine(Pens.SteelBlue, r.X + 2, y, r.Right - 2, y);
                }
            return b;
        }

        public NodeCollection Nodes { get; }
        public Node SelectedNode { get => view.SelectedNode?.Tag as Node; set => view.SelectedNode = value?.tn; }
        public bool AutoEdit { get => view.LabelEdit; set => view.LabelEdit = value; }
        public Indicators Indicators
        {
            get => indicators;
            set { indicators = value; view.ImageList = value == Indicators.Display ? glyphs : null; }
        }
        public new TreeBorderStyle BorderStyle
        {
            get => border;
            set { border = value; view.BorderStyle = value == TreeBorderStyle.None ? System.Windows.Forms.BorderStyle.None : value == TreeBorderStyle.Solid ? System.Windows.Forms.BorderStyle.FixedSingle : System.Windows.Forms.BorderStyle.Fixed3D; }
        }
        /// <summary>Flat draws no lines between nodes, Standard the usual lines.</summary>
        public void SetTreeControlStyle(TreeControlStyles style) { view.ShowLines = style == TreeControlStyles.Standard; view.ShowPlusMinus = true; }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); view.Font = Font; }
    }
}
