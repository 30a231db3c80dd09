// Stand-in for DevExpress.XtraTreeList (TreeList, TreeListNode, TreeListColumn and their options, hit info and
// events), written from the project's calls: a custom-painted tree with columns, node values by column, images,
// check-box columns, focus and multi-selection, expand on demand (BeforeExpand), sorting and node dragging.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList
{
    public enum HitInfoType { None, Empty, Column, ColumnFilterButton, Button, StateImage, SelectImage, Cell, CheckBox }
    public enum LineStyle { None, Percent50, Dark, Light, Wide, Large, Solid }

    public class TreeListHitInfo
    {
        public TreeListNode Node { get; internal set; }
        public TreeListColumn Column { get; internal set; }
        public HitInfoType HitInfoType { get; internal set; } = HitInfoType.None;
    }

    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(TreeListNode node) { Node = node; }
        public TreeListNode Node { get; }
    }
    public class BeforeExpandEventArgs : NodeEventArgs
    {
        public BeforeExpandEventArgs(TreeListNode node) : base(node) { }
        public bool CanExpand { get; set; } = true;
    }
    public class FocusedNodeChangedEventArgs : NodeEventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) : base(node) { OldNode = oldNode; }
        public TreeListNode OldNode { get; }
    }
    public class GetStateImageEventArgs : NodeEventArgs
    {
        public GetStateImageEventArgs(TreeListNode node) : base(node) { NodeImageIndex = node.StateImageIndex; }
        public int NodeImageIndex { get; set; }
    }
    public class CustomDrawNodeCellEventArgs : NodeEventArgs
    {
        public CustomDrawNodeCellEventArgs(TreeListNode node, TreeListColumn column, string text, AppearanceObject appearance) : base(node)
        { Column = column; CellText = text; Appearance = appearance; }
        public TreeListColumn Column { get; }
        public string CellText { get; set; }
        public object CellValue => Node.GetValue(Column);
        public AppearanceObject Appearance { get; }
    }
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);
    public delegate void BeforeExpandEventHandler(object sender, BeforeExpandEventArgs e);
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);
    public delegate void GetStateImageEventHandler(object sender, GetStateImageEventArgs e);
    public delegate void CustomDrawNodeCellEventHandler(object sender, CustomDrawNodeCellEventArgs e);

    /// <summary>
    /// In this stub, only Editable and DragNodes are ever read. Editable only gates the check-box
    /// toggle, because no in-place editor opens. AutoChangeParent, AutoSelectAllInEditor,
    /// ExpandNodeOnDrag and ImmediateEditor only store their values, whereas DevExpress opens cell
    /// editors and acts on these options.
    /// </summary>
    public class TreeListOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool DragNodes { get; set; }
        public bool AutoChangeParent { get; set; } = true;
        public bool AutoSelectAllInEditor { get; set; } = true;
        public bool ExpandNodeOnDrag { get; set; } = true;
        public bool ImmediateEditor { get; set; } = true;
    }
    /// <summary>
    /// MultiSelect is the only option here that the stub reads. EnableAppearanceFocusedCell and
    /// UseIndicatorForSelection only keep their values and change no painting, unlike in
    /// DevExpress.
    /// </summary>
    public class TreeListOptionsSelection
    {
        public bool MultiSelect { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; }
    }
    public class TreeListOptionsView
    {
        public bool AutoWidth { get; set; } = true;
        public bool ShowFocusedFrame { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowRoot { get; set; } = true;
    }
    public class TreeListOptionsPrint { public bool AutoWidth { get; set; } = true; }
    public class TreeListAppearanceCollection { public AppearanceObject SelectedRow { get; } = new AppearanceObject(); }

    /// <summary>Items for the column editors, as the designers add them.</summary>
    public class RepositoryItemCollection : List<RepositoryItem>
    {
        public void AddRange(RepositoryItem[] items) => base.AddRange(items);
    }

    /// <summary>The selected nodes, in the order they were selected.</summary>
    public class TreeListMultiSelection : IEnumerable
    {
        readonly TreeList owner;
        internal readonly List<TreeListNode> list = new List<TreeListNode>();
        internal TreeListMultiSelection(TreeList owner) { this.owner = owner; }
        public int Count => list.Count;
        public TreeListNode this[int index] => list[index];
        public void Clear() { foreach (var n in list) n.selected = false; list.Clear(); owner.Invalidate(); }
        public void Add(TreeListNode node) { if (node != null && !node.selected) { node.selected = true; list.Add(node); owner.Invalidate(); } }
        public void Remove(TreeListNode node) { if (node != null && node.selected) { node.selected = false; list.Remove(node); owner.Invalidate(); } }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }

    public class TreeList : Control, ISupportInitialize
    {
        readonly VScrollBar vbar = new VScrollBar();
        readonly HScrollBar hbar = new HScrollBar();
        TreeListNode focused;
        int updateDepth, topIndex, xOffset;
        List<TreeListNode> rows;
        Point dragStart = Point.Empty;
        TreeListNode dragNode;

        public TreeList()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            Columns = new TreeListColumnCollection(this);
            Nodes = new TreeListNodes(this, null);
            Selection = new TreeListMultiSelection(this);
            LookAndFeel = new UserLookAndFeel(this);
            vbar.Dock = DockStyle.Right; hbar.Dock = DockStyle.Bottom;
            vbar.Visible = hbar.Visible = false;
            vbar.Scroll += (s, e) => { topIndex = vbar.Value; Invalidate(); };
            hbar.Scroll += (s, e) => { xOffset = hbar.Value; Invalidate(); };
            Controls.Add(vbar); Controls.Add(hbar);
        }

        public TreeListColumnCollection Columns { get; }
        public TreeListNodes Nodes { get; }
        public TreeListMultiSelection Selection { get; }
        public UserLookAndFeel LookAndFeel { get; }
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public TreeListOptionsPrint OptionsPrint { get; } = new TreeListOptionsPrint();
        public TreeListAppearanceCollection Appearance { get; } = new TreeListAppearanceCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object SelectImageList { get; set; }
        public object StateImageList { get; set; }
        public LineStyle TreeLineStyle { get; set; } = LineStyle.Percent50;
        public bool BestFitVisibleOnly { get; set; }
        /// <summary>Field whose value identifies a node for FindNodeByKeyID.</summary>
        public string KeyFieldName { get; set; } = "";

        public event NodeEventHandler AfterExpand;
        public event BeforeExpandEventHandler BeforeExpand;
        public event FocusedNodeChangedEventHandler FocusedNodeChanged;
        public event GetStateImageEventHandler GetStateImage;
        public event CustomDrawNodeCellEventHandler CustomDrawNodeCell;

        /// <summary>
        /// BeginInit and EndInit are empty in this stub, so every change made between them recounts
        /// rows and repaints at once, while DevExpress holds layout updates until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { }
        public void BeginUpdate() { updateDepth++; }
        public void EndUpdate() { if (updateDepth > 0) updateDepth--; Changed(); }
        public void BeginUnboundLoad() => BeginUpdate();
        public void EndUnboundLoad() => EndUpdate();

        internal void Changed()
        {
            rows = null;
            if (updateDepth == 0) { UpdateBars(); Invalidate(); }
        }

        // ---- nodes ----
        /// <summary>Adds a node whose values (one per column, by column index) come from nodeData; parentNodeId -1 adds a root node.</summary>
        public TreeListNode AppendNode(object nodeData, int parentNodeId) =>
            AppendNode(nodeData, parentNodeId < 0 ? null : FindNodeByID(parentNodeId));
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode)
        {
            var node = new TreeListNode(this);
            if (nodeData is IEnumerable seq && !(nodeData is string)) foreach (var v in seq) node.values.Add(v);
            else if (nodeData != null) node.values.Add(nodeData);
            (parentNode == null ? Nodes : parentNode.Nodes).Attach(node);
            return node;
        }
        public TreeListNode AppendNode(object nodeData, int parentNodeId, int imageIndex, int selectImageIndex, int stateImageIndex)
        {
            var n = AppendNode(nodeData, parentNodeId);
            n.imageIndex = imageIndex; n.selectImageIndex = selectImageIndex; n.stateImageIndex = stateImageIndex;
            return n;
        }
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, int imageIndex, int selectImageIndex, int stateImageIndex)
        {
            var n = AppendNode(nodeData, parentNode);
            n.imageIndex = imageIndex; n.selectImageIndex = selectImageIndex; n.stateImageIndex = stateImageIndex;
            return n;
        }

        IEnumerable<TreeListNode> All(TreeListNodes nodes)
        {
            foreach (TreeListNode n in nodes.list.ToList()) { yield return n; foreach (var c in All(n.Nodes)) yield return c; }
        }
        public TreeListNode FindNodeByID(int id) => All(Nodes).FirstOrDefault(n => n.Id == id);
        /// <summary>The first node whose KeyFieldName value equals keyID.</summary>
        public TreeListNode FindNodeByKeyID(object keyID)
        {
            var col = Columns[KeyFieldName];
            if (col == null || keyID == null) return null;
            return All(Nodes).FirstOrDefault(n => Equals(n.GetValue(col), keyID) || string.Equals(Convert.ToString(n.GetValue(col)), Convert.ToString(keyID)));
        }
        /// <summary>Removes the selected nodes (with their children).</summary>
        public void DeleteSelectedNodes()
        {
            BeginUpdate();
            foreach (TreeListNode n in Selection.list.ToList()) n.owner?.Remove(n);
            Selection.Clear();
            EndUpdate();
        }
        internal void Detached(TreeListNode node)
        {
            foreach (var n in new[] { node }.Concat(All(node.Nodes)))
            {
                if (n.selected) Selection.Remove(n);
                if (n == focused) FocusedNode = null;
            }
        }

        public TreeListNode FocusedNode
        {
            get => focused;
            set
            {
                if (value == focused) return;
                var old = focused;
                focused = value;
                if (value != null)
                {
                    if (!value.selected) { Selection.Clear(); Selection.Add(value); }
                    for (var p = value.ParentNode; p != null; p = p.ParentNode) if (!p.Expanded) p.Expanded = true;
                    MakeVisible(value);
                }
                Invalidate();
                FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, value));
            }
        }
        /// <summary>Focuses the first visible node and returns it.</summary>
        public TreeListNode MoveFirst() { var r = Rows(); if (r.Count > 0) FocusedNode = r[0]; return FocusedNode; }
        /// <summary>Focuses the visible node after the focused one and returns the focused node.</summary>
        public TreeListNode MoveNext()
        {
            var next = focused == null ? null : focused.NextVisibleNode;
            if (next != null) FocusedNode = next;
            return FocusedNode;
        }
        public void ExpandAll() { BeginUpdate(); foreach (var n in All(Nodes)) if (n.HasChildren) n.Expanded = true; EndUpdate(); }

        internal bool Expand(TreeListNode node)
        {
            var e = new BeforeExpandEventArgs(node);
            BeforeExpand?.Invoke(this, e);
            if (!e.CanExpand) return false;
            node.expanded = true; Changed();
            AfterExpand?.Invoke(this, new NodeEventArgs(node));
            return true;
        }

        internal List<TreeListNode> Rows()
        {
            if (rows != null) return rows;
            var list = new List<TreeListNode>();
            Action<TreeListNodes> add = null;
            add = ns =>
            {
                foreach (var n in Sorted(ns.list)) if (n.Visible) { list.Add(n); if (n.expanded) add(n.Nodes); }
            };
            add(Nodes);
            return rows = list;
        }
        /// <summary>
        /// Only the first column with a sort order counts, and nodes are ordered by the text of
        /// their values, ignoring case, so 10 sorts before 9. DevExpress sorts by the values
        /// themselves and can sort by several columns at once.
        /// </summary>
        IEnumerable<TreeListNode> Sorted(List<TreeListNode> nodes)
        {
            var col = Columns.Cast<TreeListColumn>().FirstOrDefault(c => c.SortOrder != SortOrder.None);
            if (col == null) return nodes;
            Func<TreeListNode, string> key = n => Convert.ToString(n.GetValue(col));
            return col.SortOrder == SortOrder.Ascending ? nodes.OrderBy(key, StringComparer.CurrentCultureIgnoreCase) : nodes.OrderByDescending(key, StringComparer.CurrentCultureIgnoreCase);
        }

        // ---- layout ----
        internal List<TreeListColumn> VisibleColumns() =>
            Columns.Cast<TreeListColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
        int HeaderHeight => Font.Height + 8;
        int RowHeight
        {
            get
            {
                int h = Font.Height + 4;
                if (SelectImageList is ImageList il) h = Math.Max(h, il.ImageSize.Height + 2);
                if (StateImageList is ImageList sl) h = Math.Max(h, sl.ImageSize.Height + 2);
                return h;
            }
        }
        int IndicatorWidth => OptionsView.ShowIndicator ? 12 : 0;
        const int Indent = 18;
        int LevelIndent(TreeListNode n) => (n.Level + (OptionsView.ShowRoot ? 1 : 0)) * Indent;
        int VisibleRowCount => Math.Max(1, (ClientSize.Height - HeaderHeight - (hbar.Visible ? hbar.Height : 0)) / RowHeight);
        int TotalWidth => IndicatorWidth + VisibleColumns().Sum(c => c.Width);

        void UpdateBars()
        {
            int count = Rows().Count, visible = VisibleRowCount;
            vbar.Visible = count > visible;
            vbar.LargeChange = visible; vbar.Maximum = Math.Max(0, count - 1);
            topIndex = Math.Max(0, Math.Min(topIndex, count - visible));
            vbar.Value = Math.Min(topIndex, vbar.Maximum);
            int room = ClientSize.Width - (vbar.Visible ? vbar.Width : 0);
            hbar.Visible = !OptionsView.AutoWidth && TotalWidth > room;
            hbar.LargeChange = Math.Max(1, room); hbar.Maximum = Math.Max(0, TotalWidth - 1);
            xOffset = hbar.Visible ? Math.Min(xOffset, Math.Max(0, TotalWidth - room)) : 0;
            hbar.Value = Math.Min(xOffset, hbar.Maximum);
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if (vbar != null) UpdateBars(); }

        void MakeVisible(TreeListNode node)
        {
            int i = Rows().IndexOf(node);
            if (i < 0) return;
            if (i < topIndex) topIndex = i;
            else if (i >= topIndex + VisibleRowCount) topIndex = i - VisibleRowCount + 1;
            UpdateBars(); Invalidate();
        }

        /// <summary>Column bounds (x, width) as drawn, AutoWidth stretching the columns to the control's width.</summary>
        List<(TreeListColumn col, int x, int w)> ColumnBounds()
        {
            var cols = VisibleColumns();
            var res = new List<(TreeListColumn, int, int)>();
            int room = ClientSize.Width - (vbar.Visible ? vbar.Width : 0) - IndicatorWidth, total = cols.Sum(c => c.Width), x = IndicatorWidth - xOffset;
            foreach (var c in cols)
            {
                int w = OptionsView.AutoWidth && total > 0 ? (int)((long)c.Width * room / total) : c.Width;
                res.Add((c, x, w)); x += w;
            }
            return res;
        }

        public TreeListHitInfo CalcHitInfo(Point pt)
        {
            var hi = new TreeListHitInfo();
            var bounds = ColumnBounds();
            foreach (var b in bounds) if (pt.X >= b.x && pt.X < b.x + b.w) hi.Column = b.col;
            if (pt.Y < HeaderHeight) { hi.HitInfoType = hi.Column != null ? HitInfoType.Column : HitInfoType.Empty; return hi; }
            int i = topIndex + (pt.Y - HeaderHeight) / RowHeight;
            var r = Rows();
            if (i >= r.Count || pt.X < IndicatorWidth) { hi.HitInfoType = HitInfoType.Empty; if (i < r.Count) hi.Node = r[i]; else hi.Column = null; return hi; }
            hi.Node = r[i];
            hi.HitInfoType = HitInfoType.Cell;
            if (hi.Column == null) { hi.HitInfoType = HitInfoType.Empty; return hi; }
            int cx = pt.X;
            if (bounds.Count > 0 && hi.Column == bounds[0].col)
            {
                int x = bounds[0].x + LevelIndent(hi.Node);
                if (cx < x && cx >= x - Indent && hi.Node.HasChildren) hi.HitInfoType = HitInfoType.Button;
                else if (cx < x) hi.HitInfoType = HitInfoType.Empty;
                else
                {
                    if (StateImageList is ImageList sl) { if (cx < x + sl.ImageSize.Width) { hi.HitInfoType = HitInfoType.StateImage; return hi; } x += sl.ImageSize.Width + 2; }
                    if (SelectImageList is ImageList il && hi.Node.ImageIndex >= 0) { if (cx < x + il.ImageSize.Width) { hi.HitInfoType = HitInfoType.SelectImage; return hi; } }
                }
            }
            if (hi.HitInfoType == HitInfoType.Cell && hi.Column.ColumnEdit is RepositoryItemCheckEdit)
            {
                var b = bounds.First(t => t.col == hi.Column);
                int cxm = b.x + b.w / 2, cym = HeaderHeight + (i - topIndex) * RowHeight + RowHeight / 2;
                if (Math.Abs(pt.X - cxm) <= 8 && Math.Abs(pt.Y - cym) <= 8) hi.HitInfoType = HitInfoType.CheckBox;
            }
            return hi;
        }

        public void BestFitColumns()
        {
            using (var g = CreateGraphics())
                foreach (var c in VisibleColumns())
                {
                    int w = (int)g.MeasureString(c.Caption, Font).Width + 12;
                    foreach (var n in Rows()) w = Math.Max(w, (int)g.MeasureString(Convert.ToString(n.GetValue(c)), Font).Width + 8 + (c == VisibleColumns()[0] ? LevelIndent(n) + 20 : 0));
                    c.Width = w;
                }
            Changed();
        }

        // ---- mouse and keys ----
        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            var hi = CalcHitInfo(e.Location);
            object before = hi.HitInfoType == HitInfoType.CheckBox ? hi.Node.GetValue(hi.Column) : null;
            if (hi.Node != null && e.Button == MouseButtons.Left)
            {
                if (hi.HitInfoType == HitInfoType.Button) hi.Node.Expanded = !hi.Node.Expanded;
                else Click(hi.Node);
                dragStart = e.Location; dragNode = hi.Node;
            }
            else if (hi.Node == null && hi.HitInfoType == HitInfoType.Column && e.Button == MouseButtons.Left && hi.Column.OptionsColumn.AllowSort)
            {
                var next = hi.Column.SortOrder == SortOrder.Ascending ? SortOrder.Descending : SortOrder.Ascending;
                foreach (TreeListColumn c in Columns) c.sortOrder = SortOrder.None;
                hi.Column.SortOrder = next;
            }
            base.OnMouseDown(e);
            // The check editor takes the click after the MouseDown handlers ran, toggling the value it had before them.
            if (before != null || hi.HitInfoType == HitInfoType.CheckBox)
            {
                var edit = (RepositoryItemCheckEdit)hi.Column.ColumnEdit;
                if (OptionsBehavior.Editable && hi.Column.OptionsColumn.AllowEdit && !hi.Column.OptionsColumn.ReadOnly && !edit.ReadOnly)
                    hi.Node.SetValue(hi.Column, edit.IsChecked(before) ? edit.ValueUnchecked : edit.ValueChecked);
            }
        }
        void Click(TreeListNode node)
        {
            bool multi = OptionsSelection.MultiSelect;
            if (multi && (ModifierKeys & Keys.Control) != 0)
            {
                if (node.selected) Selection.Remove(node); else Selection.Add(node);
                focused = node; Invalidate(); return;
            }
            if (multi && (ModifierKeys & Keys.Shift) != 0 && focused != null)
            {
                var r = Rows(); int a = r.IndexOf(focused), b = r.IndexOf(node);
                Selection.Clear();
                for (int i = Math.Min(a, b); i <= Math.Max(a, b); i++) if (i >= 0) Selection.Add(r[i]);
                var old = focused; focused = node; Invalidate();
                FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, node));
                return;
            }
            if (!(node.selected && Selection.Count > 1 && node == focused)) { Selection.Clear(); Selection.Add(node); }
            FocusedNode = node;
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // The stub only starts a drag with the node as data and moves nothing on drop. With
            // DragNodes set, DevExpress moves the dropped node within the tree itself.
            if (OptionsBehavior.DragNodes && dragNode != null && e.Button == MouseButtons.Left &&
                (Math.Abs(e.X - dragStart.X) > SystemInformation.DragSize.Width || Math.Abs(e.Y - dragStart.Y) > SystemInformation.DragSize.Height))
            {
                var n = dragNode; dragNode = null;
                DoDragDrop(n, DragDropEffects.Copy | DragDropEffects.Move);
            }
        }
        protected override void OnMouseUp(MouseEventArgs e) { dragNode = null; base.OnMouseUp(e); }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            topIndex = Math.Max(0, topIndex - Math.Sign(e.Delta) * 3);
            UpdateBars(); Invalidate();
        }
        protected override bool IsInputKey(Keys keyData) =>
            (keyData & Keys.KeyCode) is Keys.Up or Keys.Down or Keys.Left or Keys.Right || base.IsInputKey(keyData);
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            var r = Rows(); int i = focused == null ? -1 : r.IndexOf(focused);
            switch (e.KeyCode)
            {
                case Keys.Down: if (i + 1 < r.Count) Click(r[i + 1]); break;
                case Keys.Up: if (i > 0) Click(r[i - 1]); break;
                case Keys.Home: if (r.Count > 0) Click(r[0]); break;
                case Keys.End: if (r.Count > 0) Click(r[r.Count - 1]); break;
                case Keys.Right: if (focused != null && focused.HasChildren) focused.Expanded = true; break;
                case Keys.Left:
                    if (focused == null) break;
                    if (focused.Expanded) focused.Expanded = false; else if (focused.ParentNode != null) Click(focused.ParentNode);
                    break;
            }
        }

        // ---- painting ----
        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(BackColor);
            var bounds = ColumnBounds();
            int rh = RowHeight, hh = HeaderHeight, right = ClientSize.Width - (vbar.Visible ? vbar.Width : 0);
            g.FillRectangle(SystemBrushes.Control, 0, 0, right, hh);
            foreach (var b in bounds)
            {
                var rc = new Rectangle(b.x, 0, b.w, hh);
                ControlPaint.DrawBorder3D(g, rc, Border3DStyle.RaisedInner);
                var ha = b.col.AppearanceHeader.Options.UseTextOptions ? b.col.AppearanceHeader.TextOptions.HAlignment : HorzAlignment.Near;
                string cap = b.col.Caption + (b.col.SortOrder == SortOrder.Ascending ? " \u25B2" : b.col.SortOrder == SortOrder.Descending ? " \u25BC" : "");
                TextRenderer.DrawText(g, cap, Font, Rectangle.Inflate(rc, -3, 0), SystemColors.ControlText, Align(ha) | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
            }
            var r = Rows();
            for (int i = topIndex, y = hh; i < r.Count && y < ClientSize.Height; i++, y += rh)
            {
                var node = r[i];
                bool sel = node.selected, foc = node == focused && Focused;
                if (IndicatorWidth > 0)
                {
                    g.FillRectangle(SystemBrushes.Control, 0, y, IndicatorWidth, rh);
                    if (node == focused) g.FillPolygon(SystemBrushes.ControlText, new[] { new Point(3, y + rh / 2 - 4), new Point(8, y + rh / 2), new Point(3, y + rh / 2 + 4) });
                }
                for (int k = 0; k < bounds.Count; k++)
                {
                    var (col, x, w) = bounds[k];
                    var cell = new Rectangle(x, y, w, rh);
                    var app = col.AppearanceCell.Clone();
                    if (sel && !Appearance.SelectedRow.ForeColor.IsEmpty) app.ForeColor = Appearance.SelectedRow.ForeColor;
                    var cd = new CustomDrawNodeCellEventArgs(node, col, Convert.ToString(node.GetValue(col)), app);
                    CustomDrawNodeCell?.Invoke(this, cd);
                    Color back = sel ? SystemColors.Highlight : app.Options.UseBackColor ? app.BackColor : BackColor;
                    Color fore = !app.ForeColor.IsEmpty ? app.ForeColor : sel ? SystemColors.HighlightText : ForeColor;
                    if (k == 0) { DrawTreePart(g, node, ref cell, foc); }
                    using (var bb = new SolidBrush(back)) g.FillRectangle(bb, cell);
                    if (col.ColumnEdit is RepositoryItemCheckEdit ce)
                    {
                        var v = node.GetValue(col);
                        var st = ce.IsGrayed(v) ? ButtonState.Checked | ButtonState.Inactive : ce.IsChecked(v) ? ButtonState.Checked : ButtonState.Normal;
                        ControlPaint.DrawCheckBox(g, cell.X + cell.Width / 2 - 7, y + rh / 2 - 7, 14, 14, st | ButtonState.Flat);
                    }
                    else
                        TextRenderer.DrawText(g, cd.CellText, Font, Rectangle.Inflate(cell, -2, 0), fore,
                            Align(col.AppearanceCell.Options.UseTextOptions ? col.AppearanceCell.TextOptions.HAlignment : HorzAlignment.Near) | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | TextFormatFlags.SingleLine);
                    if (OptionsView.ShowVertLines) g.DrawLine(SystemPens.ControlLight, x + w - 1, y, x + w - 1, y + rh - 1);
                }
                if (OptionsView.ShowHorzLines) g.DrawLine(SystemPens.ControlLight, IndicatorWidth, y + rh - 1, right, y + rh - 1);
                if (foc && OptionsView.ShowFocusedFrame && bounds.Count > 0) ControlPaint.DrawFocusRectangle(g, new Rectangle(IndicatorWidth, y, Math.Min(right, bounds.Last().x + bounds.Last().w) - IndicatorWidth, rh));
            }
            if (LookAndFeel.Style == LookAndFeelStyle.Style3D) ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken);
            else g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1);
        }

        static TextFormatFlags Align(HorzAlignment a) =>
            a == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : a == HorzAlignment.Far ? TextFormatFlags.Right : TextFormatFlags.Left;

        /// <summary>Draws the expand button, state image and node image in front of the first column's text and narrows cell to the text part.</summary>
        void DrawTreePart(Graphics g, TreeListNode node, ref Rectangle cell, bool focusedNode)
        {
            int x = cell.X + LevelIndent(node), y = cell.Y, rh = cell.Height;
            g.FillRectangle(new SolidBrush(BackColor), cell.X, y, Math.Max(0, Math.Min(cell.Width, x - cell.X)), rh);
            // Each node gets only a short horizontal connector, dotted for every style but Solid,
            // whereas DevExpress also draws the vertical lines that join siblings to their parent.
            if (TreeLineStyle != LineStyle.None && node.Level + (OptionsView.ShowRoot ? 1 : 0) > 0)
                using (var pen = new Pen(SystemColors.GrayText) { DashStyle = TreeLineStyle == LineStyle.Solid ? System.Drawing.Drawing2D.DashStyle.Solid : System.Drawing.Drawing2D.DashStyle.Dot })
                    g.DrawLine(pen, x - Indent / 2, y + rh / 2, x - 2, y + rh / 2);
            if (node.HasChildren && (OptionsView.ShowRoot || node.Level > 0))
            {
                var box = new Rectangle(x - Indent / 2 - 4, y + rh / 2 - 4, 8, 8);
                g.FillRectangle(SystemBrushes.Window, box);
                g.DrawRectangle(SystemPens.ControlDark, box);
                g.DrawLine(SystemPens.ControlText, box.X + 2, box.Y + 4, box.Right - 2, box.Y + 4);
                if (!node.Expanded) g.DrawLine(SystemPens.ControlText, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2);
            }
            if (StateImageList is ImageList sl)
            {
                var a = new GetStateImageEventArgs(node);
                GetStateImage?.Invoke(this, a);
                if (a.NodeImageIndex >= 0 && a.NodeImageIndex < sl.Images.Count) sl.Draw(g, x, y + (rh - sl.ImageSize.Height) / 2, a.NodeImageIndex);
                x += sl.ImageSize.Width + 2;
            }
            if (SelectImageList is ImageList il)
            {
                int idx = focusedNode || node == focused ? node.SelectImageIndex : node.ImageIndex;
                if (idx >= 0 && idx < il.Images.Count) { il.Draw(g, x, y + (rh - il.ImageSize.Height) / 2, idx); x += il.ImageSize.Width + 2; }
            }
            int right = cell.Right;
            cell = new Rectangle(Math.Min(x, right), y, Math.Max(0, right - x), rh);
        }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    /// <summary>A node: its values by column (index, FieldName or Name), images, children and state.</summary>
    public class TreeListNode
    {
        /// <summary>
        /// Ids come from one counter shared by every TreeList and never reset, so the first node of
        /// a second tree does not get 0, unlike DevExpress, which numbers ids within each tree.
        /// </summary>
        static int lastId;
        internal readonly List<object> values = new List<object>();
        internal TreeListNodes owner;
        internal bool expanded, selected;
        internal int imageIndex = -1, selectImageIndex = -1, stateImageIndex = -1;
        bool? hasChildren;
        bool visible = true;

        internal TreeListNode(TreeList tree) { TreeList = tree; Nodes = new TreeListNodes(tree, this); Id = lastId++; }

        public TreeList TreeList { get; }
        public int Id { get; }
        public TreeListNodes Nodes { get; }
        public TreeListNode ParentNode => owner?.parent;
        public int Level => ParentNode == null ? 0 : ParentNode.Level + 1;
        public object Tag { get; set; }

        public object this[object columnID] { get => GetValue(columnID); set => SetValue(columnID, value); }
        int Index(object columnID)
        {
            if (columnID is TreeListColumn c) return c.AbsoluteIndex;
            if (columnID is string s)
            {
                var col = TreeList.Columns[s];
                if (col == null) throw new ArgumentException("No column " + s);
                return col.AbsoluteIndex;
            }
            return Convert.ToInt32(columnID);
        }
        public object GetValue(object columnID)
        {
            int i = Index(columnID);
            return i >= 0 && i < values.Count ? values[i] : null;
        }
        public void SetValue(object columnID, object value)
        {
            int i = Index(columnID);
            if (i < 0) return;
            while (values.Count <= i) values.Add(null);
            values[i] = value;
            TreeList.Invalidate();
        }

        public int ImageIndex { get => imageIndex; set { imageIndex = value; TreeList.Invalidate(); } }
        public int SelectImageIndex { get => selectImageIndex; set { selectImageIndex = value; TreeList.Invalidate(); } }
        public int StateImageIndex { get => stateImageIndex; set { stateImageIndex = value; TreeList.Invalidate(); } }
        /// <summary>True when the node has children or was marked as having some (loaded on BeforeExpand).</summary>
        public bool HasChildren { get => hasChildren ?? Nodes.Count > 0; set { hasChildren = value; TreeList.Changed(); } }
        public bool Expanded
        {
            get => expanded;
            set
            {
                if (value == expanded) return;
                if (value) TreeList.Expand(this);
                else { expanded = false; TreeList.Changed(); }
            }
        }
        public bool Visible { get => visible; set { visible = value; TreeList.Changed(); } }
        public bool Selected
        {
            get => selected;
            set { if (value) TreeList.Selection.Add(this); else TreeList.Selection.Remove(this); }
        }
        public bool Focused => TreeList.FocusedNode == this;
        public TreeListNode NextVisibleNode
        {
            get { var r = TreeList.Rows(); int i = r.IndexOf(this); return i >= 0 && i + 1 < r.Count ? r[i + 1] : null; }
        }
    }

    public class TreeListNodes : IEnumerable
    {
        readonly TreeList tree;
        internal readonly TreeListNode parent;
        internal readonly List<TreeListNode> list = new List<TreeListNode>();
        internal TreeListNodes(TreeList tree, TreeListNode parent) { this.tree = tree; this.parent = parent; }
        public int Count => list.Count;
        public TreeListNode this[int index] => list[index];
        public TreeListNode ParentNode => parent;
        internal void Attach(TreeListNode n) { n.owner = this; list.Add(n); tree.Changed(); }
        public void Remove(TreeListNode node)
        {
            if (node == null || !list.Remove(node)) return;
            tree.Detached(node); node.owner = null; tree.Changed();
        }
        public void Clear()
        {
            foreach (var n in list.ToList()) tree.Detached(n);
            foreach (var n in list) n.owner = null;
            list.Clear(); tree.Changed();
        }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }
}

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListOptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool ReadOnly { get; set; }
    }

    /// <summary>A column: FieldName/Name pick it from node values, VisibleIndex orders the shown columns (-1 hides).</summary>
    public class TreeListColumn : Component
    {
        internal TreeList tree;
        internal TreeListColumnCollection owner;
        internal SortOrder sortOrder = SortOrder.None;
        int visibleIndex = -1, width = 75;
        bool visible;
        string caption;

        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        public string Caption { get => caption ?? FieldName; set { caption = value; tree?.Invalidate(); } }
        public int AbsoluteIndex => owner == null ? -1 : owner.list.IndexOf(this);
        public int Width { get => width; set { width = Math.Max(1, value); tree?.Changed(); } }
        public bool Visible
        {
            get => visible;
            set
            {
                if (value == visible) return;
                visible = value;
                if (!value) visibleIndex = -1;
                else if (visibleIndex < 0) visibleIndex = owner == null ? 0 : owner.list.Count(c => c.visible && c != this);
                tree?.Changed();
            }
        }
        public int VisibleIndex
        {
            get => visibleIndex;
            set { visibleIndex = value < 0 ? -1 : value; visible = value >= 0; tree?.Changed(); }
        }
        public SortOrder SortOrder { get => sortOrder; set { sortOrder = value; tree?.Changed(); } }
        public RepositoryItem ColumnEdit { get; set; }
        public TreeListOptionsColumn OptionsColumn { get; } = new TreeListOptionsColumn();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
    }

    public class TreeListColumnCollection : IEnumerable
    {
        readonly TreeList tree;
        internal readonly List<TreeListColumn> list = new List<TreeListColumn>();
        internal TreeListColumnCollection(TreeList tree) { this.tree = tree; }
        public int Count => list.Count;
        public TreeListColumn this[int index] => list[index];
        /// <summary>The column with this FieldName, else with this Name; Nothing when none.</summary>
        public TreeListColumn this[string fieldName] =>
            list.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) ??
            list.FirstOrDefault(c => string.Equals(c.Name, fieldName, StringComparison.OrdinalIgnoreCase));
        /// <summary>Adds a hidden column bound to fieldName; setting VisibleIndex shows it.</summary>
        public TreeListColumn AddField(string fieldName)
        {
            var c = new TreeListColumn { FieldName = fieldName ?? "" };
            Add(c);
            return c;
        }
        public void Add(TreeListColumn c) { c.tree = tree; c.owner = this; list.Add(c); tree.Changed(); }
        public void AddRange(TreeListColumn[] columns) { foreach (var c in columns) Add(c); }
        public void Clear() { foreach (var c in list) { c.owner = null; } list.Clear(); tree.Changed(); }
        public IEnumerator GetEnumerator() => list.ToList().GetEnumerator();
    }
}
