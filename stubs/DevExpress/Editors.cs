// Stand-in for DevExpress.XtraEditors (DateEdit, CheckedComboBoxEdit, PopupContainerEdit, PopupContainerControl),
// its Repository items and EditorButton, written from the project's calls: a text box with a drop-down button
// whose popup is a calendar, a checked list or the control the caller supplies.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph = 0, Combo = -5 }
    public enum CheckStyles { Standard = 0 }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Glyph) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
    }
    public class EditorButtonCollection : List<EditorButton>
    {
        public void AddRange(EditorButton[] buttons) => base.AddRange(buttons);
    }

    public class CheckedListBoxItem
    {
        public CheckedListBoxItem(object value, CheckState state, bool enabled) { Value = value; CheckState = state; Enabled = enabled; }
        public object Value { get; set; }
        public CheckState CheckState { get; set; }
        public bool Enabled { get; set; }
        public override string ToString() => Convert.ToString(Value);
    }
    public class CheckedListBoxItemCollection : List<CheckedListBoxItem>
    {
        public void Add(object value, CheckState state, bool enabled) => Add(new CheckedListBoxItem(value, state, enabled));
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItem : Component, ISupportInitialize
    {
        public string Name { get; set; } = "";
        /// <summary>
        /// ReadOnly and AutoHeight are only stored: the editors in this file never read them, so a
        /// read-only item still lets its editor's text be changed, unlike DevExpress.
        /// </summary>
        public bool ReadOnly { get; set; }
        public bool AutoHeight { get; set; } = true;
        public void BeginInit() { }
        public void EndInit() { }
    }
    public class RepositoryItemTextEdit : RepositoryItem
    {
        /// <summary>
        /// AllowNullInput is only stored and nothing in this file reads it, unlike DevExpress,
        /// where it decides whether the user may clear the value.
        /// </summary>
        public DefaultBoolean AllowNullInput { get; set; } = DefaultBoolean.Default;
    }
    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        /// <summary>
        /// Buttons is only a list: each edit in this stub shows its one fixed drop-down button
        /// whatever the list holds, unlike DevExpress, which draws a button for each entry.
        /// </summary>
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
    }
    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemDateEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
    }
    public class RepositoryItemPopupContainerEdit : RepositoryItemButtonEdit
    {
        public PopupContainerControl PopupControl { get; set; }
    }
    public class RepositoryItemCheckedComboBoxEdit : RepositoryItemButtonEdit
    {
        public CheckedListBoxItemCollection Items { get; } = new CheckedListBoxItemCollection();
    }

    /// <summary>Check box editor of a TreeList column: which cell values count as checked, unchecked or grayed.</summary>
    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public bool AllowFocused { get; set; } = true;
        public bool AllowGrayed { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }
        static bool Same(object a, object b) =>
            a != null && b != null && (Equals(a, b) || string.Equals(Convert.ToString(a), Convert.ToString(b), StringComparison.OrdinalIgnoreCase));
        internal bool IsGrayed(object v) => Same(v, ValueGrayed) || (v is CheckState cs && cs == CheckState.Indeterminate);
        internal bool IsChecked(object v)
        {
            if (Same(v, ValueChecked)) return true;
            if (v is CheckState cs) return cs == CheckState.Checked;
            if (v is bool b) return b;
            if (v is int i) return i == 1;
            return false;
        }
    }
}

namespace DevExpress.XtraEditors
{
    /// <summary>The container the caller fills with its own controls and hands to a PopupContainerEdit.</summary>
    public class PopupContainerControl : Panel
    {
        public PopupContainerControl() { Size = new Size(200, 200); BorderStyle = BorderStyle.FixedSingle; }
    }

    /// <summary>Text box with a drop-down button; subclasses supply the popup.</summary>
    public abstract class PopupBaseEdit : UserControl
    {
        protected readonly TextBox box = new TextBox();
        readonly Button drop = new Button();
        readonly ToolStripDropDown popup = new ToolStripDropDown { Padding = Padding.Empty };
        readonly ToolTip tip = new ToolTip();
        object editValue;
        bool syncing;

        protected PopupBaseEdit()
        {
            drop.Dock = DockStyle.Right; drop.Width = 18; drop.Text = "\u25BC"; drop.Font = new Font(FontFamily.GenericSansSerif, 6f);
            drop.TabStop = false; drop.FlatStyle = FlatStyle.System;
            box.Dock = DockStyle.Fill; box.BorderStyle = BorderStyle.Fixed3D;
            Controls.Add(box); Controls.Add(drop);
            Height = box.PreferredHeight;
            drop.Click += (s, e) => { if (popup.Visible) ClosePopup(); else ShowPopup(); };
            box.TextChanged += (s, e) => { OnTextChanged(e); if (!syncing) SetEditValue(ParseText(box.Text)); };
        }

        public override string Text { get => box.Text; set => box.Text = value ?? ""; }
        public string ToolTip { get => tip.GetToolTip(box); set { tip.SetToolTip(box, value); tip.SetToolTip(drop, value); } }

        /// <summary>The edited value; changing it updates the text and raises EditValueChanged.</summary>
        public object EditValue
        {
            get => editValue;
            set { SetEditValue(value); syncing = true; box.Text = FormatValue(value); syncing = false; }
        }
        void SetEditValue(object v)
        {
            if (Equals(v, editValue)) return;
            editValue = v;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }
        public event EventHandler EditValueChanged;
        public event CancelEventHandler QueryPopUp;

        protected virtual object ParseText(string text) => text;
        protected virtual string FormatValue(object value) => Convert.ToString(value);
        protected abstract Control PopupContent();
        protected virtual void OnPopupClosed() { }

        public void ShowPopup()
        {
            var e = new CancelEventArgs();
            QueryPopUp?.Invoke(this, e);
            if (e.Cancel) return;
            var content = PopupContent();
            if (content == null) return;
            popup.Items.Clear();
            content.Visible = true;
            popup.Items.Add(new ToolStripControlHost(content) { AutoSize = false, Size = content.Size, Margin = Padding.Empty, Padding = Padding.Empty });
            popup.Show(this, new Point(0, Height));
        }
        public void ClosePopup() { if (popup.Visible) { popup.Close(); OnPopupClosed(); } }

        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); box.Enabled = drop.Enabled = Enabled; }
        protected override void Dispose(bool disposing) { if (disposing) { popup.Dispose(); tip.Dispose(); } base.Dispose(disposing); }
    }

    /// <summary>Shows Properties.PopupControl under the text box; the caller sets Text/Tag and calls ClosePopup.</summary>
    public class PopupContainerEdit : PopupBaseEdit
    {
        public PopupContainerEdit() { box.ReadOnly = true; box.BackColor = SystemColors.Window; }
        public RepositoryItemPopupContainerEdit Properties { get; } = new RepositoryItemPopupContainerEdit();
        protected override Control PopupContent() => Properties.PopupControl;
    }

    /// <summary>A date box: EditValue is a Date or Nothing, shown in the short date pattern, picked on a calendar.</summary>
    public class DateEdit : PopupBaseEdit
    {
        readonly MonthCalendar calendar = new MonthCalendar { MaxSelectionCount = 1 };
        public DateEdit()
        {
            calendar.DateSelected += (s, e) => { EditValue = e.Start.Date; ClosePopup(); };
        }
        public RepositoryItemDateEdit Properties { get; } = new RepositoryItemDateEdit();
        public DateTime DateTime { get => EditValue is DateTime d ? d : DateTime.MinValue; set => EditValue = value; }
        protected override object ParseText(string text) =>
            DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) ? (object)d : null;
        protected override string FormatValue(object value) =>
            value is DateTime d ? d.ToString(CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern) : Convert.ToString(value);
        protected override Control PopupContent()
        {
            if (EditValue is DateTime d) calendar.SetDate(d);
            calendar.Size = calendar.PreferredSize;
            return calendar;
        }
        protected override void OnLeave(EventArgs e)
        {
            // Typed text is read back as a date when the box is left.
            if (EditValue is DateTime d) { var t = FormatValue(d); if (box.Text != t) box.Text = t; }
            base.OnLeave(e);
        }
    }

    /// <summary>A box listing the checked items of Properties.Items, separated by ", ", chosen in a checked list.</summary>
    public class CheckedComboBoxEdit : PopupBaseEdit
    {
        const string Sep = ", ";
        readonly CheckedListBox list = new CheckedListBox { CheckOnClick = true, BorderStyle = BorderStyle.None, IntegralHeight = false };
        public CheckedComboBoxEdit()
        {
            box.ReadOnly = true; box.BackColor = SystemColors.Window;
            list.ItemCheck += (s, e) =>
            {
                var item = (CheckedListBoxItem)list.Items[e.Index];
                if (!item.Enabled) { e.NewValue = e.CurrentValue; return; }
                item.CheckState = e.NewValue;
                BeginInvoke((Action)(() => EditValue = string.Join(Sep, Properties.Items.Where(i => i.CheckState == CheckState.Checked).Select(i => i.ToString()))));
            };
        }
        public RepositoryItemCheckedComboBoxEdit Properties { get; } = new RepositoryItemCheckedComboBoxEdit();
        /// <summary>Setting the text checks exactly the items it names.</summary>
        public override string Text
        {
            get => base.Text;
            set
            {
                var names = (value ?? "").Split(',').Select(x => x.Trim()).Where(x => x.Length > 0).ToList();
                foreach (var i in Properties.Items) i.CheckState = names.Contains(i.ToString()) ? CheckState.Checked : CheckState.Unchecked;
                EditValue = value ?? "";
            }
        }
        protected override Control PopupContent()
        {
            list.Items.Clear();
            foreach (var i in Properties.Items) list.Items.Add(i, i.CheckState);
            list.Size = new Size(Math.Max(Width, 120), Math.Min(200, Math.Max(1, Properties.Items.Count) * list.ItemHeight + 6));
            return list;
        }
    }
}
