// Replacement of DevExpress written for this project (KassenbuchII): the grid lookup editor and its
// repository item. The drop-down shows Properties.View over Properties.DataSource (a list of objects);
// typing filters it (by the start of DisplayMember with PopupFilterMode.StartsWith, else anywhere)
// and opens it with ImmediatePopup. Down/Up move in the list, Enter or a click takes the row: the
// view's focused row is that object and EditValue becomes its ValueMember. A typed text that matches
// no row raises ProcessNewValue when the editor is left; a handled text is kept as the value.
using System;
using System.Collections;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// Typing sets textTyped and leaves EditValue unchanged. While textTyped is set, ShowPopup and
    /// ApplyFilter filter the list by the typed text; otherwise ShowPopup focuses the row of the
    /// current value. DoValidate or AcceptRow clear the flag once a row, or the text that
    /// ProcessNewValue handled, is taken. In this stub the list is a child control of the editor's
    /// form, unlike DevExpress, whose drop-down is its own top-level window. PlacePopup therefore
    /// sizes the list and moves it above the editor when it would pass the bottom of the form's
    /// client area.
    /// </summary>
    public enum PopupFilterMode { Default, StartsWith, Contains }

    public class GridLookUpEdit : PopupBaseEdit
    {
        Popup.PopupGridLookUpEditForm popup;
        bool textTyped;

        protected override RepositoryItem CreateProperties() => new RepositoryItemGridLookUpEdit();
        public new RepositoryItemGridLookUpEdit Properties => (RepositoryItemGridLookUpEdit)base.Properties;

        public override Popup.PopupBaseForm PopupWindow => popup;
        public override bool IsPopupOpen => popup != null && !popup.IsDisposed && popup.Visible;

        GridView View => Properties.View;

        /// <summary>Typing does not change the value; it filters the list (and opens it).</summary>
        protected override object ParseText(string text)
        {
            textTyped = true;
            if (!IsPopupOpen && Properties.ImmediatePopup && text.Length > 0) ShowPopup();
            else if (IsPopupOpen) ApplyFilter(true);
            return EditValue;
        }

        protected override string EditText => Properties.GetDisplayText(EditValue);

        string TypedText => inner?.Text ?? "";

        /// <summary>Shows the list below the editor inside its form, filtered by the typed text if any.</summary>
        public override void ShowPopup()
        {
            var form = FindForm();
            if (IsPopupOpen || Properties.ReadOnly || form == null) return;
            if (popup == null || popup.IsDisposed) popup = new Popup.PopupGridLookUpEditForm(this);
            popup.Grid.MainView = View;
            popup.Grid.DataSource = Properties.DataSource;
            if (popup.Parent != form) form.Controls.Add(popup);
            ApplyFilter(false);
            if (!textTyped) View.SetFocusedRow(FindRow(EditValue, Properties.ValueMember));
            popup.Show();
            popup.BringToFront();
            PlacePopup();
            inner.Focus();
        }

        public override void ClosePopup()
        {
            if (IsPopupOpen) popup.Hide();
        }

        void ApplyFilter(bool raise)
        {
            var view = View;
            string text = textTyped ? TypedText : "";
            var col = view.Columns[Properties.DisplayMember];
            view.FilterValues.Clear();
            view.FindText = "";
            if (col != null && Properties.PopupFilterMode == PopupFilterMode.StartsWith) view.FilterValues[col] = text;
            else view.FindText = text;
            view.BuildRows();
            view.SetFocusedRow(GridControl.InvalidRowHandle);
            if (!raise) return;
            PlacePopup();
            view.RaiseColumnFilterChanged();
        }

        /// <summary>Sizes the list to its columns and rows and puts it below (or above) the editor.</summary>
        void PlacePopup()
        {
            var form = FindForm();
            if (!IsPopupOpen || form == null) return;
            int width = Width;
            if (Properties.BestFitMode == BestFitMode.BestFitResizePopup)
            {
                foreach (var c in View.VisibleColumns) c.Width = BestWidth(c);
                width = Math.Max(width, Math.Min(700, View.VisibleColumns.Sum(c => c.Width) + 24));
            }
            var info = (XtraGrid.Views.Grid.ViewInfo.GridViewInfo)View.GetViewInfo();
            popup.Size = new Size(width, info.CalcRealViewHeight(new Rectangle(0, 0, width, 300), true) + popup.CloseButton.Height + 10);
            var below = form.PointToClient(PointToScreen(new Point(0, Height)));
            if (below.Y + popup.Height > form.ClientSize.Height) below.Y = Math.Max(0, below.Y - Height - popup.Height);
            popup.Location = below;
        }

        int BestWidth(XtraGrid.Columns.GridColumn col)
        {
            int w = TextRenderer.MeasureText(col.Caption + " ▲", Font).Width;
            for (int i = 0; i < Math.Min(View.RowCount, 200); i++)
                w = Math.Max(w, TextRenderer.MeasureText(View.GetDisplayText(View.RowAt(i), col), Font).Width);
            return w + 12;
        }

        int FindRow(object value, string member)
        {
            for (int i = 0; i < View.RowCount; i++)
                if (SameValue(View.GetRowValue(View.RowAt(i), member), value)) return i;
            return GridControl.InvalidRowHandle;
        }

        internal static bool SameValue(object a, object b) =>
            Equals(a, b) || (a != null && b != null && !(a is DBNull) && !(b is DBNull) && string.Equals(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCultureIgnoreCase));

        /// <summary>Takes a row of the list: focuses it in the view and makes its ValueMember the value.</summary>
        internal void AcceptRow(int handle)
        {
            var row = View.RowAt(handle);
            if (row == null) return;
            ClosePopup();
            textTyped = false;
            View.SetFocusedRow(handle);
            IsModified = true;
            if (!SetEditValue(View.GetRowValue(row, Properties.ValueMember), false)) UpdateDisplay();
        }

        /// <summary>Ends the typing: takes the chosen or matching row, else offers the text to ProcessNewValue.</summary>
        public override bool DoValidate()
        {
            if (!textTyped) return true;
            int chosen = IsPopupOpen ? View.FocusedRowHandle : GridControl.InvalidRowHandle;
            string text = TypedText;
            ClosePopup();
            if (View.RowAt(chosen) != null) { AcceptRow(chosen); return true; }
            textTyped = false;
            ShowAll();
            int match = FindRow(text, Properties.DisplayMember);
            if (match < 0 && text.Length > 0)
            {
                var e = new ProcessNewValueEventArgs(text);
                Properties.RaiseProcessNewValue(this, e);
                if (e.Handled)
                {
                    ShowAll();
                    match = FindRow(e.DisplayValue, Properties.DisplayMember);
                    if (match < 0) { IsModified = true; SetEditValue(e.DisplayValue, false); return true; }
                }
            }
            if (match >= 0) AcceptRow(match);
            else if (text.Length == 0) { IsModified = true; SetEditValue(null, false); }
            else UpdateDisplay();
            return true;
        }

        void ShowAll()
        {
            View.FilterValues.Clear();
            View.FindText = "";
            View.BuildRows();
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
           
            if (IsPopupOpen)
            {
                switch (keyData)
                {
                    case Keys.Down:
                    case Keys.Up:
                        if (View.RowCount == 0) return true;
                        int h = View.FocusedRowHandle < 0 ? 0 : View.FocusedRowHandle + (keyData == Keys.Down ? 1 : -1);
                        View.SetFocusedRow(Math.Max(0, Math.Min(View.RowCount - 1, h)));
                        return true;
                    case Keys.Enter:
                        if (View.FocusedRowHandle >= 0) AcceptRow(View.FocusedRowHandle); else DoValidate();
                        return true;
                    case Keys.Escape:
                        ClosePopup();
                        return true;
                }
            }
            else if (keyData == (Keys.Alt | Keys.Down) || keyData == Keys.F4)
            {
                ShowPopup();
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>While a text is typed the box keeps it; the list may take the focus for a moment.</summary>
        protected override void OnInnerEnter()
        {
            if (!textTyped) base.OnInnerEnter();
        }

        /// <summary>Leaving the editor (not for the list) ends the typing.</summary>
        protected override void OnInnerLeave()
        {
            var form = FindForm();
            if (form == null || !form.IsHandleCreated) return;
            form.BeginInvoke((Action)(() =>
            {
                if (IsDisposed || inner.Focused || (popup != null && popup.ContainsFocus)) return;
                DoValidate();
                ClosePopup();
                UpdateDisplay();
            }));
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && popup != null)
            {
                popup.Grid.MainView = null;
                popup.Parent?.Controls.Remove(popup);
                popup.Dispose();
            }
            base.Dispose(disposing);
        }
    }

    namespace Popup
    {
        /// <summary>The list of a GridLookUpEdit: a grid that keeps the focus in the editor, and a close button.</summary>
        public class PopupGridLookUpEditForm : PopupBaseForm
        {
            internal readonly GridControl Grid = new GridControl { IsPopupGrid = true, Dock = DockStyle.Fill };

            public PopupGridLookUpEditForm(GridLookUpEdit ownerEdit) : base(ownerEdit)
            {
                // The popup form is made a child window here, so it is clipped to the hosting
                // form, whereas a DevExpress popup window can reach past the form's edges.
                TopLevel = false;
                Padding = new Padding(1);
                BackColor = SystemColors.ControlDark;
                var bottom = new Panel { Dock = DockStyle.Bottom, Height = CloseButton.Height + 4, BackColor = SystemColors.Control };
                CloseButton.Text = "×";
                CloseButton.Width = 24;
                ((Button)CloseButton).FlatStyle = FlatStyle.Flat;
                CloseButton.Padding = Padding.Empty;
                CloseButton.Location = new Point(2, 2);
                CloseButton.Click += (s, e) => OwnerEdit.ClosePopup();
                bottom.Controls.Add(CloseButton);
                Controls.Add(Grid);
                Controls.Add(bottom);
                Grid.ControlAdded += (s, e) => HookRows();
            }

            public Control CloseButton { get; } = new Button { Height = 20, TabStop = false };

            void HookRows()
            {
                if (Grid.MainView?.ViewControl is GridViewControl c)
                {
                    c.RowClicked -= RowClicked;
                    c.RowClicked += RowClicked;
                }
            }

            void RowClicked(int handle) => ((GridLookUpEdit)OwnerEdit).AcceptRow(handle);
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public class ProcessNewValueEventArgs : EventArgs
    {
        public ProcessNewValueEventArgs(object displayValue) { DisplayValue = displayValue; }
        public object DisplayValue { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ProcessNewValueEventHandler(object sender, ProcessNewValueEventArgs e);
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBase
    {
        public object DataSource { get; set; }
        public string DisplayMember { get; set; } = "";
        public string ValueMember { get; set; } = "";
        public BestFitMode BestFitMode { get; set; }
        public bool ImmediatePopup { get; set; }
        public event ProcessNewValueEventHandler ProcessNewValue;
        protected internal void RaiseProcessNewValue(object sender, ProcessNewValueEventArgs e) => ProcessNewValue?.Invoke(sender, e);
    }

    public class RepositoryItemGridLookUpEdit : RepositoryItemLookUpEditBase
    {
        readonly Hashtable propertyStore = new Hashtable();
        public override string EditorTypeName => "GridLookUpEdit";
        protected override BaseEdit CreateEditorInstance() => new GridLookUpEdit();
        public GridView View { get; set; } = new GridView();
        public PopupFilterMode PopupFilterMode { get; set; }
        public bool AutoComplete { get; set; } = true;
        /// <summary>Stored settings; the program clears it by reflection.</summary>
        protected IDictionary PropertyStore => propertyStore;

        /// <summary>The DisplayMember of the list's row whose ValueMember is the value, else the value itself.</summary>
        public override string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return NullText ?? "";
            if (DataSource is IEnumerable rows && DisplayMember != ValueMember)
                foreach (var row in rows)
                    if (GridLookUpEdit.SameValue(View.GetRowValue(row, ValueMember), value))
                        return Convert.ToString(View.GetRowValue(row, DisplayMember));
            return base.GetDisplayText(value);
        }
    }
}
