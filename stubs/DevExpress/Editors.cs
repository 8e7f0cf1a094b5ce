// Replacement of DevExpress written for this project (KassenbuchII): XtraForm, XtraMessageBox and the
// XtraEditors controls, each a plain WinForms control around a TextBox, ComboBox, NumericUpDown or
// CheckBox, with EditValue, EditValueChanging/EditValueChanged and the repository item's events.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// An empty subclass of Form: unlike the DevExpress XtraForm, it applies no skins or
    /// look-and-feel.
    /// </summary>
    public class XtraForm : Form { }

    /// <summary>Shows a real message box and returns the answer; called from another thread it shows on the UI thread.</summary>
    public static class XtraMessageBox
    {
        /// <summary>
        /// Every overload shows the standard Windows MessageBox, whereas the DevExpress
        /// XtraMessageBox shows its own skinned dialog.
        /// </summary>
        public static DialogResult Show(string text) => Show(text, "", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1);
        public static DialogResult Show(string text, string caption) => Show(text, caption, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => Show(text, caption, buttons, MessageBoxIcon.None, MessageBoxDefaultButton.Button1);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => Show(text, caption, buttons, icon, MessageBoxDefaultButton.Button1);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton)
        {
            Form ui = Application.OpenForms.Count > 0 ? Application.OpenForms[0] : null;
            if (ui != null && ui.InvokeRequired)
                return (DialogResult)ui.Invoke(new Func<DialogResult>(() => MessageBox.Show(text, caption, buttons, icon, defaultButton)));
            return MessageBox.Show(text, caption, buttons, icon, defaultButton);
        }
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
            => MessageBox.Show(owner, text, caption, buttons, icon);
    }

    /// <summary>
    /// Base of the editors. EditValue holds the value; setting it (by code or by the user) raises
    /// EditValueChanging (cancelable) and EditValueChanged, on the editor and on its Properties with
    /// the editor as sender. The inner WinForms control shows the value.
    /// </summary>
    public class BaseEdit : Control
    {
        RepositoryItem properties;
        object editValue;
        bool updatingInner;
        protected Control inner;

        public BaseEdit()
        {
            properties = CreateProperties();
            inner = CreateInnerControl();
            if (inner != null)
            {
                inner.Dock = DockStyle.Fill;
                inner.KeyDown += (s, e) => OnKeyDown(e);
                inner.KeyUp += (s, e) => OnKeyUp(e);
                inner.KeyPress += (s, e) => OnKeyPress(e);
                inner.GotFocus += (s, e) => OnInnerEnter();
                inner.LostFocus += (s, e) => OnInnerLeave();
                Controls.Add(inner);
            }
            Size = new Size(120, 22);
            AttachProperties();
        }

        protected virtual RepositoryItem CreateProperties() => new RepositoryItemTextEdit();
        protected virtual Control CreateInnerControl() => null;

        public RepositoryItem Properties => properties;
        public virtual string EditorTypeName => properties.EditorTypeName;

        /// <summary>Makes this editor use the given item's settings and raise its events.</summary>
        internal void SetProperties(RepositoryItem item)
        {
            DetachProperties();
            properties = item;
            AttachProperties();
        }
        void AttachProperties()
        {
            properties.PropertiesChanged += PropertiesOnChanged;
            properties.Appearance.Changed += PropertiesOnChanged;
            PropertiesOnChanged(this, EventArgs.Empty);
        }
        void DetachProperties()
        {
            properties.PropertiesChanged -= PropertiesOnChanged;
            properties.Appearance.Changed -= PropertiesOnChanged;
        }
        void PropertiesOnChanged(object sender, EventArgs e)
        {
            if (IsDisposed) return;
            if (inner != null)
                inner.BackColor = properties.Appearance.BackColor.IsEmpty ? DefaultInnerBackColor : properties.Appearance.BackColor;
            OnPropertiesChanged();
            UpdateDisplay();
        }
        protected virtual Color DefaultInnerBackColor => SystemColors.Window;
        protected virtual void OnPropertiesChanged() { }

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;

        public object EditValue
        {
            get => editValue;
            set => SetEditValue(value, false);
        }

        /// <summary>Sets the value; returns False when an EditValueChanging handler cancelled it.</summary>
        protected bool SetEditValue(object value, bool fromInner)
        {
            if (Equals(editValue, value)) return true;
            var ce = new ChangingEventArgs(editValue, value);
            OnEditValueChanging(ce);
            if (ce.Cancel) { UpdateDisplay(); return false; }
            editValue = ce.NewValue;
            if (!fromInner) UpdateDisplay();
            OnEditValueChanged(EventArgs.Empty);
            return true;
        }

        /// <summary>Sets the value without events (used when an owner shows a value it holds).</summary>
        public void SetEditValueSilently(object value)
        {
            editValue = value;
            UpdateDisplay();
        }

        protected virtual void OnEditValueChanging(ChangingEventArgs e)
        {
            EditValueChanging?.Invoke(this, e);
            properties.RaiseEditValueChanging(this, e);
        }
        protected virtual void OnEditValueChanged(EventArgs e)
        {
            EditValueChanged?.Invoke(this, e);
            properties.RaiseEditValueChanged(this, e);
        }

        protected override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); properties.RaiseKeyDown(this, e); }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); properties.RaiseKeyUp(this, e); }
        protected override void OnKeyPress(KeyPressEventArgs e) { base.OnKeyPress(e); properties.RaiseKeyPress(this, e); }

        /// <summary>True while the inner control has the focus: the value is shown for editing, not formatted.</summary>
        public bool EditorHasFocus => inner != null && inner.Focused;
        protected virtual void OnInnerEnter() { UpdateDisplay(); }
        protected virtual void OnInnerLeave() { UpdateDisplay(); }

        /// <summary>The value as shown with the display format.</summary>
        public virtual string DisplayText => properties.GetDisplayText(editValue);

        public override string Text
        {
            get => inner != null ? inner.Text : DisplayText;
            set => EditValue = value;
        }

        /// <summary>Shows EditValue in the inner control.</summary>
        protected void UpdateDisplay()
        {
            if (inner == null || updatingInner) return;
            updatingInner = true;
            try { ShowValue(); } finally { updatingInner = false; }
        }
        protected virtual void ShowValue() { }
        /// <summary>True while ShowValue writes to the inner control, so its change events are not user input.</summary>
        protected bool UpdatingInner => updatingInner;

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); inner?.Focus(); }

        /// <summary>Selects the whole text when the editor is opened.</summary>
        public virtual void SelectAll() { }
        /// <summary>
        /// Always returns True and raises no validation events, whereas the DevExpress DoValidate
        /// validates the editor and returns whether its value was accepted.
        /// </summary>
        public virtual bool DoValidate() => true;
        public bool IsModified { get; set; }

        bool ownerReadOnly;
        /// <summary>Set by an owner (a ribbon edit item with CanOpenEdit False): the value is shown but cannot be edited.</summary>
        public bool OwnerReadOnly { get => ownerReadOnly; set { if (ownerReadOnly == value) return; ownerReadOnly = value; PropertiesOnChanged(this, EventArgs.Empty); } }
        protected bool IsReadOnly => ownerReadOnly || properties.ReadOnly;
    }

    public class TextEdit : BaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemTextEdit();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        protected TextBox TextBox => inner as TextBox;

        protected override Control CreateInnerControl()
        {
            var t = new TextBox { BorderStyle = BorderStyle.FixedSingle };
            t.TextChanged += (s, e) => { if (!UpdatingInner && t.Focused) { IsModified = true; if (CommitsWhileTyping) SetEditValue(ParseText(t.Text), true); } };
            t.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter && !CommitsWhileTyping) CommitText(); };
            return t;
        }

        /// <summary>True: EditValue follows every keystroke; False: the text is taken on Enter or when the editor is left.</summary>
        protected virtual bool CommitsWhileTyping => true;
        /// <summary>Takes the typed text as the value.</summary>
        public void CommitText()
        {
            if (IsModified && TextBox != null) SetEditValue(ParseText(TextBox.Text), true);
            UpdateDisplay();
        }
        public override bool DoValidate()
        {
            if (!CommitsWhileTyping) CommitText();
            return true;
        }
        protected override void OnInnerLeave()
        {
            if (!CommitsWhileTyping) CommitText();
            base.OnInnerLeave();
        }

        /// <summary>The value the typed text stands for; a text editor keeps the text.</summary>
        protected virtual object ParseText(string text) => text;

        protected override void OnPropertiesChanged()
        {
            var p = base.Properties as RepositoryItemTextEdit;
            if (p == null || TextBox == null) return;
            // A MaxLength of 0 becomes 32767, the TextBox default, so typed text is cut at 32767
            // characters; in DevExpress a MaxLength of 0 means no limit.
            TextBox.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            TextBox.PasswordChar = p.PasswordChar;
            TextBox.ReadOnly = IsReadOnly || (p is RepositoryItemButtonEdit b && b.TextEditStyle != TextEditStyles.Standard);
        }

        protected override void ShowValue()
        {
            TextBox.Text = EditorHasFocus ? EditText : DisplayText;
        }
        /// <summary>The value as shown while it is edited.</summary>
        protected virtual string EditText => EditValue == null || EditValue is DBNull ? "" : Convert.ToString(EditValue);

        public override void SelectAll() { TextBox.SelectAll(); }
        public new string Text { get => inner.Text; set => EditValue = value; }
    }

    public class MemoEdit : TextEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        protected override Control CreateInnerControl()
        {
            var t = (TextBox)base.CreateInnerControl();
            t.Multiline = true; t.ScrollBars = ScrollBars.Vertical; t.AcceptsReturn = true;
            return t;
        }
    }

    /// <summary>A text editor with buttons at its right; a click raises ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly FlowLayoutPanel buttonPanel = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false, Margin = Padding.Empty, Padding = Padding.Empty };

        public ButtonEdit()
        {
            Controls.Add(buttonPanel);
            buttonPanel.BringToFront();
            inner?.BringToFront();
            LoadButtons();
        }
        protected override RepositoryItem CreateProperties() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;

        public event ButtonPressedEventHandler ButtonClick;

        protected override void OnPropertiesChanged() { base.OnPropertiesChanged(); LoadButtons(); }

        /// <summary>Buttons this editor draws itself (a combo box has its own drop-down arrow).</summary>
        protected virtual bool ShowsButton(EditorButton b) => b.Visible && !IsReadOnly;

        void LoadButtons()
        {
            if (buttonPanel == null || !(base.Properties is RepositoryItemButtonEdit p)) return;
            buttonPanel.Controls.Clear();
            for (int i = 0; i < p.Buttons.Count; i++)
            {
                var eb = p.Buttons[i];
                if (!ShowsButton(eb)) continue;
                bool dropDown = IsDropDownButton(eb);
                var b = new Button { Width = 20, Height = 20, Margin = Padding.Empty, FlatStyle = FlatStyle.Flat, TabStop = false, Text = dropDown ? "" : GlyphText(eb) };
                if (dropDown) b.Paint += (s, e) => e.Graphics.FillPolygon(SystemBrushes.ControlText, new[] { new Point(5, 8), new Point(14, 8), new Point(9, 13) });
                var eButton = eb;
                b.Click += (s, e) => OnButtonPressed(eButton);
                buttonPanel.Controls.Add(b);
            }
        }
        static string GlyphText(EditorButton b)
        {
            switch (b.Kind)
            {
                case ButtonPredefines.Combo: case ButtonPredefines.DropDown: case ButtonPredefines.Down: return "v";
                case ButtonPredefines.Ellipsis: return "...";
                case ButtonPredefines.Plus: return "+";
                case ButtonPredefines.Minus: return "-";
                case ButtonPredefines.Close: case ButtonPredefines.Delete: case ButtonPredefines.Clear: return "x";
                case ButtonPredefines.Up: case ButtonPredefines.SpinUp: return "^";
                case ButtonPredefines.Left: case ButtonPredefines.SpinLeft: return "<";
                case ButtonPredefines.Right: case ButtonPredefines.SpinRight: return ">";
                default: return b.Caption ?? "";
            }
        }

        /// <summary>True for the button that opens a popup editor's drop-down: a Combo or DropDown button, or its first button.</summary>
        protected virtual bool IsDropDownButton(EditorButton b) => false;

        protected virtual void OnButtonPressed(EditorButton button)
        {
            var e = new ButtonPressedEventArgs(button);
            ButtonClick?.Invoke(this, e);
            Properties.RaiseButtonClick(this, e);
        }
    }

    namespace Popup
    {
        /// <summary>The drop-down window of a popup editor: a borderless form shown below the editor.</summary>
        public class PopupBaseForm : Form
        {
            public PopupBaseForm(PopupBaseEdit ownerEdit)
            {
                OwnerEdit = ownerEdit;
                FormBorderStyle = FormBorderStyle.None;
                ShowInTaskbar = false;
                StartPosition = FormStartPosition.Manual;
                KeyPreview = true;
            }
            public PopupBaseEdit OwnerEdit { get; }
            protected override void OnDeactivate(EventArgs e) { base.OnDeactivate(e); OwnerEdit.ClosePopup(); }
            protected override void OnKeyDown(KeyEventArgs e)
            {
                base.OnKeyDown(e);
                if (e.KeyCode == Keys.Escape) OwnerEdit.ClosePopup();
            }
        }
    }

    /// <summary>An editor with a drop-down window (PopupWindow), opened by its drop-down button, Alt+Down or ShowPopup.</summary>
    public class PopupBaseEdit : ButtonEdit, DevExpress.Utils.Win.IPopupControl
    {
        Popup.PopupBaseForm popupForm;

        public event EventHandler Popup;
        public event EventHandler Closed;

        public virtual Popup.PopupBaseForm PopupWindow => popupForm;
        public virtual bool IsPopupOpen => popupForm != null && popupForm.Visible;

        /// <summary>The form shown as drop-down, or Nothing when the editor has none.</summary>
        protected virtual Popup.PopupBaseForm CreatePopupForm() => null;

        public virtual void ShowPopup()
        {
            if (IsPopupOpen || IsReadOnly) return;
            if (popupForm == null || popupForm.IsDisposed) popupForm = CreatePopupForm();
            if (popupForm == null) return;
            var p = PointToScreen(new Point(0, Height));
            popupForm.Location = p;
            popupForm.Show(FindForm());
            Popup?.Invoke(this, EventArgs.Empty);
        }

        public virtual void ClosePopup()
        {
            if (!IsPopupOpen) return;
            popupForm.Hide();
            Closed?.Invoke(this, EventArgs.Empty);
            inner?.Focus();
        }

        protected override void OnButtonPressed(EditorButton button)
        {
            base.OnButtonPressed(button);
            if (IsDropDownButton(button)) ShowPopup();
        }

        protected override bool IsDropDownButton(EditorButton b)
            => b.Kind == ButtonPredefines.Combo || b.Kind == ButtonPredefines.DropDown || (Properties.Buttons.Count > 0 && Properties.Buttons[0] == b);

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Alt && e.KeyCode == Keys.Down) { ShowPopup(); e.Handled = true; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) popupForm?.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>
    /// A date editor: typed text is read as a date in the current culture, Up/Down raise Spin and,
    /// unless a handler sets Handled, move the date by a day; the drop-down shows a calendar.
    /// </summary>
    public class DateEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemDateEdit();
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;

        public event SpinEventHandler Spin;

        public DateTime DateTime
        {
            get => EditValue is DateTime d ? d : DateTime.MinValue;
            set => EditValue = value;
        }

        protected override object ParseText(string text)
        {
            if (string.IsNullOrWhiteSpace(text)) return null;
            return DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) ? (object)d : EditValue;
        }

        protected override string EditText => EditValue is DateTime d ? d.ToShortDateString() : base.EditText;
        protected override bool CommitsWhileTyping => false;

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled || e.Alt || IsReadOnly || (e.KeyCode != Keys.Up && e.KeyCode != Keys.Down)) return;
            e.Handled = true;
            var se = new SpinEventArgs(e.KeyCode == Keys.Up);
            Spin?.Invoke(this, se);
            if (!se.Handled && EditValue is DateTime d) EditValue = d.AddDays(se.IsSpinUp ? 1 : -1);
        }

        protected override Popup.PopupBaseForm CreatePopupForm()
        {
            var f = new Popup.PopupBaseForm(this);
            var cal = new CalendarView { Dock = DockStyle.Fill };
            cal.DateSelected += (s, e) => { IsModified = true; EditValue = cal.Date; ClosePopup(); };
            f.Controls.Add(cal);
            f.ClientSize = cal.PreferredSize;
            return f;
        }

        public override void ShowPopup()
        {
            base.ShowPopup();
            if (PopupWindow != null) foreach (Control c in PopupWindow.Controls) if (c is CalendarView cal) cal.Date = EditValue is DateTime d ? d : DateTime.Today;
        }
    }

    /// <summary>A month of days to pick from; the arrows in the header change the month.</summary>
    internal class CalendarView : Control
    {
        const int Cell = 26, Head = 24;
        DateTime date = DateTime.Today, month;
        public event EventHandler DateSelected;
        public CalendarView() { DoubleBuffered = true; BackColor = SystemColors.Window; month = new DateTime(date.Year, date.Month, 1); }
        public DateTime Date { get => date; set { date = value.Date; month = new DateTime(date.Year, date.Month, 1); Invalidate(); } }
        public override Size GetPreferredSize(Size proposed) => new Size(7 * Cell + 2, Head + 7 * Cell + 2);
        /// <summary>
        /// The week always starts on Monday: ((int)DayOfWeek + 6) % 7 is 0 for Monday and 6 for
        /// Sunday, so a month beginning on a Sunday shows six days of the month before. The header
        /// at 1018 uses the same order. The DevExpress calendar takes the first weekday from the
        /// culture by default.
        /// </summary>
        DateTime FirstShown => month.AddDays(-(((int)month.DayOfWeek + 6) % 7));

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            var culture = CultureInfo.CurrentCulture;
            TextRenderer.DrawText(g, month.ToString("MMMM yyyy", culture), Font, new Rectangle(0, 0, Width, Head), ForeColor);
            TextRenderer.DrawText(g, "<", Font, new Rectangle(0, 0, Cell, Head), ForeColor);
            TextRenderer.DrawText(g, ">", Font, new Rectangle(Width - Cell, 0, Cell, Head), ForeColor);
            for (int i = 0; i < 7; i++)
                TextRenderer.DrawText(g, culture.DateTimeFormat.GetShortestDayName((DayOfWeek)((i + 1) % 7)), Font, new Rectangle(i * Cell, Head, Cell, Cell), SystemColors.GrayText);
            var d = FirstShown;
            for (int r = 1; r <= 6; r++)
                for (int c = 0; c < 7; c++, d = d.AddDays(1))
                {
                    var rect = new Rectangle(c * Cell, Head + r * Cell, Cell, Cell);
                    if (d == date) g.FillRectangle(SystemBrushes.Highlight, rect);
                    var color = d == date ? SystemColors.HighlightText : d.Month == month.Month ? ForeColor : SystemColors.GrayText;
                    TextRenderer.DrawText(g, d.Day.ToString(), Font, rect, color);
                }
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Y < Head)
            {
                if (e.X < Cell) month = month.AddMonths(-1);
                else if (e.X > Width - Cell) month = month.AddMonths(1);
                Invalidate();
                return;
            }
            int r = (e.Y - Head) / Cell, c = e.X / Cell;
            if (r < 1 || r > 6 || c > 6) return;
            date = FirstShown.AddDays((r - 1) * 7 + c);
            DateSelected?.Invoke(this, EventArgs.Empty);
        }
    }

    /// <summary>A combo box of Properties.Items; a free text is allowed only with TextEditStyle Standard.</summary>
    public class ComboBoxEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        ComboBox Combo => (ComboBox)inner;

        protected override Control CreateInnerControl()
        {
            var c = new ComboBox { FlatStyle = FlatStyle.Flat };
            c.SelectedIndexChanged += (s, e) => { if (!UpdatingInner && c.SelectedIndex >= 0) { IsModified = true; SetEditValue(c.SelectedItem, true); } };
            c.TextChanged += (s, e) => { if (!UpdatingInner && c.Focused && c.DropDownStyle == ComboBoxStyle.DropDown && c.SelectedIndex < 0) { IsModified = true; SetEditValue(c.Text, true); } };
            return c;
        }
        protected override bool ShowsButton(EditorButton b) => base.ShowsButton(b) && !IsDropDownButton(b);

        protected override void OnPropertiesChanged()
        {
            var p = base.Properties as RepositoryItemComboBox;
            if (p == null || Combo == null) return;
            Combo.DropDownStyle = p.TextEditStyle == TextEditStyles.Standard && !p.ReadOnly ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            Combo.Enabled = !OwnerReadOnly;
            Combo.BeginUpdate();
            Combo.Items.Clear();
            foreach (var o in p.Items) Combo.Items.Add(o);
            Combo.EndUpdate();
            base.OnPropertiesChanged();
        }

        protected override void ShowValue()
        {
            int i = EditValue == null ? -1 : Combo.Items.IndexOf(EditValue);
            if (i < 0 && EditValue != null) for (int k = 0; k < Combo.Items.Count; k++) if (Equals(Convert.ToString(Combo.Items[k]), Convert.ToString(EditValue))) i = k;
            Combo.SelectedIndex = i;
            if (i < 0 && Combo.DropDownStyle == ComboBoxStyle.DropDown) Combo.Text = EditorHasFocus ? EditText : DisplayText;
        }

        public int SelectedIndex { get => Combo.SelectedIndex; set => EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null; }
        public object SelectedItem { get => Combo.SelectedItem; set => EditValue = value; }
        public override bool IsPopupOpen => Combo.DroppedDown;
        public override void ShowPopup() { Combo.DroppedDown = true; }
        public override void ClosePopup() { Combo.DroppedDown = false; }
        public override void SelectAll() { if (Combo.DropDownStyle == ComboBoxStyle.DropDown) Combo.SelectAll(); }
    }

    /// <summary>A number editor; EditValue is a Decimal between MinValue and MaxValue (0 and 0: no limits).</summary>
    public class SpinEdit : BaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        NumericUpDown Num => (NumericUpDown)inner;

        protected override Control CreateInnerControl()
        {
            var n = new NumericUpDown { BorderStyle = BorderStyle.FixedSingle, Minimum = decimal.MinValue, Maximum = decimal.MaxValue };
            n.ValueChanged += (s, e) => { if (!UpdatingInner) { IsModified = true; SetEditValue(n.Value, true); } };
            // Typed digits reach Value only when the box validates its text: take them as they are typed.
            n.TextChanged += (s, e) => { if (!UpdatingInner && n.ContainsFocus && decimal.TryParse(n.Text, out var v) && v >= n.Minimum && v <= n.Maximum) { IsModified = true; SetEditValue(v, true); } };
            return n;
        }
        protected override void OnPropertiesChanged()
        {
            var p = base.Properties as RepositoryItemSpinEdit;
            if (p == null || Num == null) return;
            bool limits = p.MinValue != 0 || p.MaxValue != 0;
            Num.Minimum = limits ? p.MinValue : decimal.MinValue;
            Num.Maximum = limits ? p.MaxValue : decimal.MaxValue;
            Num.Increment = p.Increment;
            // Shows two decimals whenever IsFloatValue is set and none otherwise; in DevExpress
            // the shown decimals follow the mask or display format instead.
            Num.DecimalPlaces = p.IsFloatValue ? 2 : 0;
            Num.ReadOnly = IsReadOnly;
        }
        protected override void ShowValue()
        {
            decimal v = 0;
            if (EditValue != null && !(EditValue is DBNull)) decimal.TryParse(Convert.ToString(EditValue), out v);
            Num.Value = Math.Max(Num.Minimum, Math.Min(Num.Maximum, v));
        }
        public decimal Value { get => EditValue == null || EditValue is DBNull ? 0 : Convert.ToDecimal(EditValue); set => EditValue = value; }
    }

    /// <summary>A check box; EditValue and Checked are the same Boolean, Properties.Caption its text.</summary>
    public class CheckEdit : BaseEdit
    {
        protected override RepositoryItem CreateProperties() => new RepositoryItemCheckEdit();
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        CheckBox Box => (CheckBox)inner;
        protected override Color DefaultInnerBackColor => Color.Transparent;

        public event EventHandler CheckedChanged;

        protected override Control CreateInnerControl()
        {
            var c = new CheckBox();
            c.CheckedChanged += (s, e) => { if (!UpdatingInner) { IsModified = true; SetEditValue(c.Checked, true); } };
            return c;
        }
        protected override void OnPropertiesChanged()
        {
            if (Box == null || !(base.Properties is RepositoryItemCheckEdit p)) return;
            Box.Text = p.Caption;
            Box.Enabled = !IsReadOnly;
        }
        protected override void ShowValue() { Box.Checked = Checked; }
        protected override void OnEditValueChanged(EventArgs e)
        {
            base.OnEditValueChanged(e);
            CheckedChanged?.Invoke(this, e);
        }
        public bool Checked { get => EditValue is bool b && b; set => EditValue = value; }
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
        /// <summary>
        /// This Appearance is never applied to the label, so its settings change nothing here,
        /// unlike in DevExpress, where the label draws with them.
        /// </summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>
    /// An empty subclass of Button with no skinning, unlike the DevExpress SimpleButton.
    /// </summary>
    public class SimpleButton : Button { }
}
