// Replacement of DevExpress written for this project (KassenbuchII): LayoutView, a card of the focused
// row. The card shows the template card's items from top to bottom: each field as its column's
// caption and an editor made from the column's repository item, each label item as text. An editor
// that gets the focus becomes the view's ActiveEditor; when it loses the focus (or on PostEditor /
// ValidateEditor) its value goes through ValidatingEditor into the row. A column that does not allow
// editing shows its value in a disabled editor.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraLayout;

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutViewOptionsView
    {
        public bool ShowCardExpandButton { get; set; } = true;
        public bool ShowCardFieldBorders { get; set; }
        public bool ShowHeaderPanel { get; set; } = true;
    }
    public class OptionsItemText { public int TextToControlDistance { get; set; } }
    public class LayoutViewOptionsSingleRecordMode
    {
        public bool StretchCardToViewHeight { get; set; }
        public bool StretchCardToViewWidth { get; set; }
    }

    public class LayoutViewField : BaseLayoutItem
    {
        public int EditorPreferredWidth { get; set; }
    }

    public class LayoutViewCardItemCollection : System.Collections.ObjectModel.Collection<BaseLayoutItem>
    {
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
    }

    public class LayoutViewCard : BaseLayoutItem
    {
        public LayoutViewCardItemCollection Items { get; } = new LayoutViewCardItemCollection();
        public GroupElementLocation HeaderButtonsLocation { get; set; }
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
    }

    public class LayoutView : DevExpress.XtraGrid.Views.Base.ColumnView
    {
        public LayoutViewCard TemplateCard { get; set; }
        public LayoutViewOptionsView OptionsView { get; } = new LayoutViewOptionsView();
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
        public LayoutViewOptionsSingleRecordMode OptionsSingleRecordMode { get; } = new LayoutViewOptionsSingleRecordMode();
        public bool ActiveFilterEnabled { get; set; } = true;
        public string CardCaptionFormat { get; set; } = "";
        public string PaintStyleName { get; set; } = "";

        LayoutCardControl Card => ViewControlCreated ? (LayoutCardControl)ViewControl : null;
        internal override Control CreateViewControl() => new LayoutCardControl(this);
        internal override void OnLayoutChanged() => Card?.UpdateStates();
        internal override void OnDataChanged() => Card?.ShowValues();
        internal override void OnFocusChanged() => Card?.ShowValues();

        /// <summary>The card's editors stay; closing one only ends its editing and shows the row's value again.</summary>
        internal override void HideEditor()
        {
            ActiveEditor = null;
            EditingColumn = null;
            Card?.ShowValues();
        }

        internal void BeginCardEdit(BaseEdit editor, GridColumn col)
        {
            if (ActiveEditor == editor) return;
            if (ActiveEditor != null) CloseEditor(false);
            FocusedColumn = col;
            AttachEditor(editor, FocusedRowHandle, col);
            RaiseShownEditor();
        }
    }

    /// <summary>The card: a caption and, for each template item, a label and an editor.</summary>
    internal sealed class LayoutCardControl : Panel
    {
        const int LabelWidth = 210, EditorWidth = 320, ItemHeight = 30;
        readonly LayoutView view;
        readonly Dictionary<GridColumn, BaseEdit> editors = new Dictionary<GridColumn, BaseEdit>();
        readonly Panel card = new Panel { Location = new Point(12, 12), BorderStyle = BorderStyle.FixedSingle, BackColor = SystemColors.Window };

        public LayoutCardControl(LayoutView view)
        {
            this.view = view;
            AutoScroll = true;
            BackColor = SystemColors.Control;
            Controls.Add(card);
            Build();
        }

        /// <summary>The template items in their order on the card, or every column when there is no template.</summary>
        IEnumerable<object> Items()
        {
            if (view.TemplateCard == null || view.TemplateCard.Items.Count == 0) return view.Columns.Cast<object>();
            return view.TemplateCard.Items.OrderBy(i => i.Location.Y).ThenBy(i => i.Location.X)
                       .Select(i => i is LayoutViewField f ? (object)view.Columns.Cast<GridColumn>().OfType<LayoutViewColumn>().FirstOrDefault(c => c.LayoutViewField == f) : i)
                       .Where(i => i != null);
        }

        void Build()
        {
            int y = 0;
            var caption = new Label { Text = view.CardCaptionFormat, Font = new Font(Font, FontStyle.Bold), Location = new Point(0, 0), Size = new Size(LabelWidth + EditorWidth + 30, 24),
                                      TextAlign = ContentAlignment.MiddleLeft, Padding = new Padding(8, 0, 0, 0), BackColor = SystemColors.ControlLight };
            card.Controls.Add(caption);
            y = caption.Height + 8;
            foreach (var item in Items())
            {
                if (item is GridColumn col)
                {
                    card.Controls.Add(new Label { Text = col.Caption, Location = new Point(10, y + 4), Size = new Size(LabelWidth - 10, 20) });
                    var editor = (col.ColumnEdit ?? new RepositoryItemTextEdit()).CreateEditor();
                    editor.Location = new Point(LabelWidth, y);
                    editor.Size = new Size(EditorWidth, 22);
                    foreach (Control part in editor.Controls)
                    {
                        part.GotFocus += (s, e) => view.BeginCardEdit(editor, col);
                        part.LostFocus += (s, e) => { if (view.ActiveEditor == editor) view.CloseEditor(true); };
                    }
                    editors[col] = editor;
                    card.Controls.Add(editor);
                    y += ItemHeight;
                }
                else if (item is SimpleLabelItem label)
                {
                    card.Controls.Add(new Label { Text = label.Text, Location = new Point(10, y + 4), Size = new Size(LabelWidth + EditorWidth, 20) });
                    y += ItemHeight;
                }
                else if (item is BaseLayoutItem space) y += Math.Min(space.Size.Height, ItemHeight);
            }
            card.Size = new Size(LabelWidth + EditorWidth + 30, y + 8);
            UpdateStates();
            ShowValues();
        }

        /// <summary>Enables each editor whose column (and the view) allows editing.</summary>
        internal void UpdateStates()
        {
            foreach (var p in editors) p.Value.Enabled = view.CanEdit(view.FocusedRowHandle, p.Key);
        }

        /// <summary>Shows the focused row's values in the editors, except in one holding a typed value.</summary>
        internal void ShowValues()
        {
            foreach (var p in editors)
            {
                if (p.Value == view.ActiveEditor && p.Value.IsModified) continue;
                var value = view.GetRowCellValue(view.FocusedRowHandle, p.Key.FieldName);
                if (!Equals(p.Value.EditValue, value)) p.Value.SetEditValueSilently(value);
            }
            UpdateStates();
        }
    }
}
