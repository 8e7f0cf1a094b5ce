// Replacement of DevExpress written for this project (KassenbuchII): the control that draws a GridView
// (header, auto filter row, rows with the format condition, errors, footer summaries, find panel)
// and takes its mouse and keys: a click focuses a cell and opens its in-place editor, Tab/Enter/arrows
// move the focus (after GridControl.ProcessGridKey), typing opens the editor with the typed character,
// dragging a header border sets the column width, a header click sorts where the view allows it.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid.Columns;

namespace DevExpress.XtraGrid.Views.Grid
{
    /// <summary>
    /// Column rectangles are kept in layout, which UpdateLayout rebuilds on resize and horizontal
    /// scrolling. Rows are painted from topRow, the first displayed position, which UpdateScroll
    /// clamps and copies into the vertical scroll bar. The view calls in through DataChanged,
    /// FocusChanged, PlaceEditor and TypeInto. Mouse and key handlers drive the view through
    /// FocusCell, ShowEditor and CloseEditor. In a lookup's drop-down the control takes no focus,
    /// marks no focused cell and only reports clicked rows through RowClicked.
    /// </summary>
    internal sealed class GridViewControl : Control
    {
        /// <summary>
        /// Header and row heights are fixed pixel counts here, whatever the font, while DevExpress
        /// derives row height from the font and the appearance settings.
        /// </summary>
        internal const int RowHeight = 20, HeaderHeight = 22;
        readonly GridView view;
        readonly VScrollBar vScroll = new VScrollBar { Dock = DockStyle.Right };
        readonly HScrollBar hScroll = new HScrollBar { Dock = DockStyle.Bottom };
        /// <summary>
        /// The find panel in this stub is only a label and a text box that filters on every change,
        /// whereas the DevExpress find panel also shows Find and Clear buttons.
        /// </summary>
        readonly Panel findPanel = new Panel { Dock = DockStyle.Top, Height = 28, Visible = false };
        readonly TextBox findBox = new TextBox { Left = 60, Top = 4, Width = 250 };
        readonly ToolTip toolTip = new ToolTip();
        readonly List<KeyValuePair<GridColumn, Rectangle>> layout = new List<KeyValuePair<GridColumn, Rectangle>>();
        Dictionary<GridColumn, string> footer;
        string toolTipText;
        int topRow, hOffset;
        GridColumn resizing;
        int resizeStartX, resizeStartWidth;
        bool settingFind;

        /// <summary>Raised in a drop-down list when a row is clicked.</summary>
        internal event Action<int> RowClicked;

        public GridViewControl(GridView view)
        {
            this.view = view;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            BackColor = SystemColors.Window;
            findPanel.Controls.Add(new Label { Text = "Suchen:", Left = 6, Top = 7, AutoSize = true });
            findPanel.Controls.Add(findBox);
            findBox.TextChanged += (s, e) => { if (!settingFind) view.ApplyFindFilter(findBox.Text); };
            Controls.Add(vScroll);
            Controls.Add(hScroll);
            Controls.Add(findPanel);
            vScroll.ValueChanged += (s, e) => { if (topRow != vScroll.Value) { view.CloseEditor(false); topRow = vScroll.Value; Invalidate(); } };
            hScroll.ValueChanged += (s, e) => { if (hOffset != hScroll.Value) { view.CloseEditor(false); hOffset = hScroll.Value; UpdateLayout(); } };
        }

        bool IsPopup => view.GridControl != null && view.GridControl.IsPopupGrid;

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            if (IsPopup) SetStyle(ControlStyles.Selectable, false);
        }

        // ---- geometry --------------------------------------------------------------------------

        Rectangle Area => new Rectangle(0, findPanel.Visible ? findPanel.Height : 0,
                                        ClientSize.Width - (vScroll.Visible ? vScroll.Width : 0),
                                        ClientSize.Height - (findPanel.Visible ? findPanel.Height : 0) - (hScroll.Visible ? hScroll.Height : 0));
        int FilterTop => Area.Top + HeaderHeight;
        int RowsTop => FilterTop + (view.OptionsView.ShowAutoFilterRow ? RowHeight : 0);
        int FooterHeight => view.OptionsView.ShowFooter ? RowHeight + 4 : 0;
        int RowsBottom => Area.Bottom - FooterHeight;
        int VisibleRowCount => Math.Max(1, (RowsBottom - RowsTop) / RowHeight);

        internal void UpdateLayout()
        {
            findPanel.Visible = view.IsFindPanelVisible;
            var cols = view.VisibleColumns;
            int total = cols.Sum(c => c.Width);
            int width = ClientSize.Width - vScroll.Width;
            bool auto = view.OptionsView.ColumnAutoWidth || IsPopup;
            hScroll.Visible = !auto && total > width;
            if (hScroll.Visible) { hScroll.Maximum = total; hScroll.LargeChange = Math.Max(1, width); }
            else hOffset = 0;
            layout.Clear();
            int x = -hOffset, used = 0;
            for (int i = 0; i < cols.Count; i++)
            {
                int w = cols[i].Width;
                if (auto && total > 0) w = i == cols.Count - 1 ? width - used : cols[i].Width * width / total;
                layout.Add(new KeyValuePair<GridColumn, Rectangle>(cols[i], new Rectangle(x, 0, w, 0)));
                x += w; used += w;
            }
            UpdateScroll();
            PlaceActiveEditor();
            Invalidate();
        }

        void UpdateScroll()
        {
            int visible = VisibleRowCount;
            vScroll.Visible = view.DisplayCount > visible;
            if (vScroll.Visible)
            {
                vScroll.LargeChange = visible;
                vScroll.Maximum = view.DisplayCount - 1;
            }
            topRow = Math.Max(0, Math.Min(topRow, view.DisplayCount - visible));
            if (vScroll.Visible && vScroll.Value != topRow) vScroll.Value = topRow;
        }

        Rectangle ColumnBounds(GridColumn col) => layout.FirstOrDefault(p => p.Key == col).Value;

        Rectangle CellBounds(int handle, GridColumn col)
        {
            var c = ColumnBounds(col);
            int y = handle == GridControl.AutoFilterRowHandle ? FilterTop : RowsTop + (view.PositionOf(handle) - topRow) * RowHeight;
            return new Rectangle(c.X, y, c.Width, RowHeight);
        }

        /// <summary>The row handle and column under a point; the handle is InvalidRowHandle outside the rows.</summary>
        int HitTest(Point p, out GridColumn col)
        {
            col = layout.Where(l => p.X >= l.Value.Left && p.X < l.Value.Right).Select(l => l.Key).FirstOrDefault();
            if (view.OptionsView.ShowAutoFilterRow && p.Y >= FilterTop && p.Y < RowsTop) return GridControl.AutoFilterRowHandle;
            if (p.Y < RowsTop || p.Y >= RowsBottom) return GridControl.InvalidRowHandle;
            int pos = topRow + (p.Y - RowsTop) / RowHeight;
            return pos < view.DisplayCount ? view.HandleAt(pos) : GridControl.InvalidRowHandle;
        }

        void EnsureVisible(int handle)
        {
            int pos = view.PositionOf(handle);
            if (pos < 0) return;
            if (pos < topRow) topRow = pos;
            else if (pos >= topRow + VisibleRowCount) topRow = pos - VisibleRowCount + 1;
            UpdateScroll();
        }

        // ---- notifications from the view -------------------------------------------------------

        internal void DataChanged()
        {
            footer = null;
            UpdateScroll();
            Invalidate();
        }

        internal void FocusChanged()
        {
            EnsureVisible(view.FocusedRowHandle);
            Invalidate();
        }

        internal void FocusFindBox() { findPanel.Visible = true; findBox.Focus(); }

        internal void ShowFindText(string text)
        {
            if (findBox.Text == text) return;
            settingFind = true;
            findBox.Text = text;
            settingFind = false;
        }

        internal void PlaceEditor(BaseEdit editor)
        {
            EnsureVisible(view.FocusedRowHandle);
            editor.Bounds = CellBounds(view.EditingRowHandle, view.EditingColumn);
            Controls.Add(editor);
            editor.BringToFront();
            editor.Focus();
            editor.SelectAll();
        }

        void PlaceActiveEditor()
        {
            if (view.ActiveEditor != null && view.EditingColumn != null) view.ActiveEditor.Bounds = CellBounds(view.EditingRowHandle, view.EditingColumn);
        }

        /// <summary>Puts the character that opened the editor into its text box, as if typed there.</summary>
        internal void TypeInto(BaseEdit editor, char c)
        {
            var box = Descendants(editor).OfType<TextBox>().FirstOrDefault(t => !t.ReadOnly);
            if (box == null) return;
            box.Focus();
            box.Text = c.ToString();
            box.SelectionStart = box.Text.Length;
            if (!box.Focused) { editor.EditValue = box.Text; editor.IsModified = true; }
        }

        static IEnumerable<Control> Descendants(Control c)
        {
            foreach (Control child in c.Controls)
            {
                yield return child;
                foreach (var d in Descendants(child)) yield return d;
            }
        }

        // ---- painting --------------------------------------------------------------------------

        protected override void OnResize(EventArgs e) { base.OnResize(e); UpdateLayout(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            var area = Area;
            g.SetClip(area);
            g.Clear(BackColor);
            if (footer == null && view.OptionsView.ShowFooter) footer = CalcFooter();
            using (var grid = new Pen(Color.FromArgb(216, 216, 216)))
            using (var headerBack = new SolidBrush(Color.FromArgb(240, 240, 240)))
            {
                var fmt = new StringFormat { LineAlignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisCharacter, FormatFlags = StringFormatFlags.NoWrap };
                foreach (var l in layout)
                {
                    var r = new Rectangle(l.Value.X, area.Top, l.Value.Width, HeaderHeight);
                    g.FillRectangle(headerBack, r);
                    g.DrawRectangle(Pens.Silver, r.X, r.Y, r.Width - 1, r.Height - 1);
                    string caption = l.Key.Caption + (l.Key.SortOrder == Data.ColumnSortOrder.Ascending && l.Key.SortIndex >= 0 ? " ▲" : l.Key.SortOrder == Data.ColumnSortOrder.Descending && l.Key.SortIndex >= 0 ? " ▼" : "");
                    g.DrawString(caption, Font, SystemBrushes.ControlText, Inset(r), fmt);
                }
                if (view.OptionsView.ShowAutoFilterRow)
                    foreach (var l in layout)
                    {
                        var r = CellBounds(GridControl.AutoFilterRowHandle, l.Key);
                        bool focused = view.FocusedRowHandle == GridControl.AutoFilterRowHandle && view.FocusedColumn == l.Key;
                        g.FillRectangle(focused ? Brushes.LightSteelBlue : Brushes.AliceBlue, r);
                        g.DrawRectangle(grid, r.X, r.Y, r.Width - 1, r.Height - 1);
                        // Only string filter values are drawn in the auto filter row here, so a
                        // cell holding another type stays blank, while DevExpress shows the filter
                        // value of any column type.
                        var v = view.GetRowCellValue(GridControl.AutoFilterRowHandle, l.Key.FieldName) as string;
                        g.DrawString(string.IsNullOrEmpty(v) ? "" : v, Font, SystemBrushes.ControlText, Inset(r), fmt);
                    }
                int last = Math.Min(view.DisplayCount, topRow + VisibleRowCount + 1);
                for (int pos = topRow; pos < last; pos++) PaintRow(g, view.HandleAt(pos), grid, fmt);
                if (view.OptionsView.ShowFooter)
                {
                    var fr = new Rectangle(area.X, RowsBottom, area.Width, FooterHeight);
                    g.FillRectangle(headerBack, fr);
                    g.DrawLine(Pens.Silver, fr.X, fr.Y, fr.Right, fr.Y);
                    foreach (var l in layout)
                        if (footer != null && footer.TryGetValue(l.Key, out var text))
                        {
                            var r = new Rectangle(l.Value.X + 1, fr.Y + 2, l.Value.Width - 2, RowHeight);
                            g.DrawRectangle(Pens.Silver, r);
                            fmt.Alignment = StringAlignment.Far;
                            g.DrawString(text, Font, SystemBrushes.ControlText, Inset(r), fmt);
                            fmt.Alignment = StringAlignment.Near;
                        }
                }
            }
            g.ResetClip();
        }

        void PaintRow(Graphics g, int h, Pen grid, StringFormat fmt)
        {
            var row = view.RowAt(h);
            bool focusedRow = h == view.FocusedRowHandle;
            foreach (var l in layout)
            {
                var col = l.Key;
                var r = CellBounds(h, col);
                var cond = view.ConditionFor(row, col);
                Color back = focusedRow ? Color.FromArgb(220, 235, 252) : BackColor;
                if (cond != null && cond.Appearance.Options.UseBackColor) back = cond.Appearance.BackColor;
                if (focusedRow && col == view.FocusedColumn && view.OptionsSelection.EnableAppearanceFocusedCell && !IsPopup) back = Color.FromArgb(190, 215, 245);
                using (var b = new SolidBrush(back)) g.FillRectangle(b, r);
                g.DrawRectangle(grid, r.X, r.Y, r.Width - 1, r.Height - 1);
                object value = view.GetRowValue(row, col.FieldName);
                if (value is bool check && (col.ColumnEdit == null || col.ColumnEdit is XtraEditors.Repository.RepositoryItemCheckEdit))
                {
                    ControlPaint.DrawCheckBox(g, r.X + (r.Width - 13) / 2, r.Y + (r.Height - 13) / 2, 13, 13, (check ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
                }
                else
                {
                    var font = cond != null && cond.Appearance.Options.UseFont ? cond.Appearance.Font : Font;
                    var fore = cond != null && cond.Appearance.Options.UseForeColor ? cond.Appearance.ForeColor : ForeColor;
                    fmt.Alignment = value is double || value is decimal || value is int || value is long || value is float ? StringAlignment.Far : StringAlignment.Near;
                    string text = view.GetDisplayText(row, col);
                    var inset = Inset(r);
                    using (var b = new SolidBrush(fore)) g.DrawString(text, font, b, inset, fmt);
                    if (font.Strikeout && text.Length > 0)
                    {
                        // libgdiplus draws no strikeout, so the line is drawn here
                        int w = Math.Min(inset.Width, (int)g.MeasureString(text, font).Width);
                        int x = fmt.Alignment == StringAlignment.Far ? inset.Right - w : inset.X;
                        using (var p = new Pen(fore)) g.DrawLine(p, x, r.Y + r.Height / 2, x + w, r.Y + r.Height / 2);
                    }
                    fmt.Alignment = StringAlignment.Near;
                }
                if (view.GetCellError(row, col) != null)
                {
                    var icon = new Rectangle(r.Right - 16, r.Y + 3, 13, 13);
                    g.FillEllipse(Brushes.Red, icon);
                    g.DrawString("!", new Font(Font, FontStyle.Bold), Brushes.White, icon.X + 3, icon.Y);
                }
            }
        }

        static Rectangle Inset(Rectangle r) => new Rectangle(r.X + 3, r.Y, Math.Max(0, r.Width - 6), r.Height);

        Dictionary<GridColumn, string> CalcFooter()
        {
            var result = new Dictionary<GridColumn, string>();
            footer = result;
            foreach (var l in layout)
                if (l.Key.Summary.Count > 0)
                    result[l.Key] = string.Join("  ", l.Key.Summary.Select(i => Views.Base.ColumnView.FormatSummary(i, view.CalcSummary(l.Key, i))));
            return result;
        }

        // ---- mouse -----------------------------------------------------------------------------

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            int h = HitTest(e.Location, out var col);
            if (IsPopup)
            {
                if (h >= 0) RowClicked?.Invoke(h);
                return;
            }
            if (!ContainsFocus) Focus();
            if (e.Y >= Area.Top && e.Y < Area.Top + HeaderHeight)
            {
                var border = layout.FirstOrDefault(l => Math.Abs(e.X - l.Value.Right) <= 3).Key;
                if (border != null) { resizing = border; resizeStartX = e.X; resizeStartWidth = border.Width; return; }
                // A header click sorts by that one column and clears every other column's sort. A
                // repeated click on the first sort column flips it from ascending to descending.
                // DevExpress also lets Shift+click add a column to the sort and Ctrl+click clear
                // it, which this stub does not do.
                if (col != null && view.OptionsCustomization.AllowSort && view.CloseEditor(true)) SortBy(col);
                return;
            }
            if (h == GridControl.InvalidRowHandle) return;
            if (col != null && !col.OptionsColumn.AllowFocus) col = null;
            if (!view.FocusCell(h, col)) return;
            if (col != null) view.ShowEditor();
        }

        void SortBy(GridColumn col)
        {
            var order = col.SortIndex == 0 && col.SortOrder == Data.ColumnSortOrder.Ascending ? Data.ColumnSortOrder.Descending : Data.ColumnSortOrder.Ascending;
            foreach (GridColumn c in view.Columns) if (c != col) c.SortIndex = -1;
            col.SortIndex = 0;
            col.SortOrder = order;
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (resizing != null)
            {
                resizing.Width = resizeStartWidth + e.X - resizeStartX;
                return;
            }
            bool onBorder = !IsPopup && e.Y >= Area.Top && e.Y < Area.Top + HeaderHeight && layout.Any(l => Math.Abs(e.X - l.Value.Right) <= 3);
            Cursor = onBorder ? Cursors.VSplit : Cursors.Default;
            int h = HitTest(e.Location, out var col);
            string tip = col == null ? null : view.GetCellError(view.RowAt(h), col);
            if (tip != toolTipText) { toolTipText = tip; toolTip.SetToolTip(this, tip ?? ""); }
        }

        protected override void OnMouseUp(MouseEventArgs e) { base.OnMouseUp(e); resizing = null; }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (!vScroll.Visible || !view.CloseEditor(false)) return;
            vScroll.Value = Math.Max(0, Math.Min(vScroll.Maximum - vScroll.LargeChange + 1, vScroll.Value - Math.Sign(e.Delta) * 3));
        }

        // ---- keys ------------------------------------------------------------------------------

        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData & Keys.KeyCode)
            {
                case Keys.Up: case Keys.Down: case Keys.Left: case Keys.Right: case Keys.Tab: case Keys.Enter: case Keys.Escape:
                case Keys.PageUp: case Keys.PageDown: case Keys.Home: case Keys.End:
                    return true;
            }
            return base.IsInputKey(keyData);
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            Keys key = keyData & Keys.KeyCode;
            bool shift = (keyData & Keys.Shift) != 0;
            var editor = view.ActiveEditor;
            // Keys held with Ctrl or Alt go straight to the base handling here, so, unlike
            // DevExpress, Ctrl+Home and Ctrl+End do not jump to the first or last row.
            if (IsPopup || (keyData & (Keys.Control | Keys.Alt)) != 0 || findBox.Focused) return base.ProcessCmdKey(ref msg, keyData);
            if (editor is PopupBaseEdit p && p.IsPopupOpen && (key == Keys.Up || key == Keys.Down || key == Keys.Enter || key == Keys.Escape))
                return base.ProcessCmdKey(ref msg, keyData);
            bool editing = editor != null;
            switch (key)
            {
                case Keys.Escape:
                    if (!editing) return base.ProcessCmdKey(ref msg, keyData);
                    view.SetCellError(view.RowAt(view.EditingRowHandle), view.EditingColumn, null);
                    view.HideEditor();
                    return true;
                case Keys.Left: case Keys.Right: case Keys.Home: case Keys.End: case Keys.F2:
                    if (editing) return base.ProcessCmdKey(ref msg, keyData);
                    break;
                case Keys.Tab: case Keys.Enter: case Keys.Up: case Keys.Down: case Keys.PageUp: case Keys.PageDown:
                    break;
                default:
                    return base.ProcessCmdKey(ref msg, keyData);
            }
            if (editing && !view.CloseEditor(true)) return true;
            var rowBefore = view.RowAt(view.FocusedRowHandle);
            var ke = new KeyEventArgs(keyData);
            view.GridControl?.RaiseProcessGridKey(ke);
            if (ke.Handled) return true;
            if (view.RowAt(view.FocusedRowHandle) != rowBefore && (key == Keys.Tab || key == Keys.Enter))
            {
                view.FocusCell(view.FocusedRowHandle, view.FocusableColumns().FirstOrDefault());
                return true;
            }
            switch (key)
            {
                case Keys.Tab: MoveColumn(shift ? -1 : 1, true); break;
                case Keys.Left: MoveColumn(-1, false); break;
                case Keys.Right: MoveColumn(1, false); break;
                case Keys.Home: view.FocusCell(view.FocusedRowHandle, view.FocusableColumns().FirstOrDefault()); break;
                case Keys.End: view.FocusCell(view.FocusedRowHandle, view.FocusableColumns().LastOrDefault()); break;
                case Keys.Enter: case Keys.F2: if (!editing) view.ShowEditor(); break;
                case Keys.Up: MoveRow(-1); break;
                case Keys.Down: MoveRow(1); break;
                case Keys.PageUp: MoveRow(-VisibleRowCount); break;
                case Keys.PageDown: MoveRow(VisibleRowCount); break;
            }
            return true;
        }

        void MoveRow(int delta)
        {
            int h = view.FocusedRowHandle;
            if (view.DisplayCount == 0) return;
            if (h == GridControl.AutoFilterRowHandle) { if (delta > 0) view.FocusCell(view.HandleAt(0), null); return; }
            int pos = view.PositionOf(h) + delta;
            if (pos < 0 && view.OptionsView.ShowAutoFilterRow) { view.FocusCell(GridControl.AutoFilterRowHandle, null); return; }
            view.FocusCell(view.HandleAt(Math.Max(0, Math.Min(view.DisplayCount - 1, pos))), null);
        }

        void MoveColumn(int delta, bool wrap)
        {
            var cols = view.FocusableColumns().ToList();
            if (cols.Count == 0) return;
            int i = cols.IndexOf(view.FocusedColumn) + delta;
            int h = view.FocusedRowHandle;
            if (i >= cols.Count || i < 0)
            {
                int pos = view.PositionOf(h) + delta;
                if (!wrap || view.PositionOf(h) < 0 || pos < 0 || pos >= view.DisplayCount) return;
                h = view.HandleAt(pos);
                i = delta > 0 ? 0 : cols.Count - 1;
            }
            view.FocusCell(h, cols[i]);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            base.OnKeyPress(e);
            if (IsPopup || view.ActiveEditor != null || char.IsControl(e.KeyChar)) return;
            e.Handled = view.ShowEditor(e.KeyChar);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) toolTip.Dispose();
            base.Dispose(disposing);
        }
    }
}
