// Replacement of DevExpress written for this project (KassenbuchII): the WinForms controls that show
// bar item links in the ribbon and the status bar (buttons, check buttons, texts, edit items).
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// The control of one item link. It follows the item's Caption, Enabled, Visibility and Checked;
    /// a click raises the item's click; an edit item shows an editor made from its Edit and keeps it
    /// in step with the item's EditValue.
    /// </summary>
    internal sealed class LinkView : IDisposable
    {
        public const int RowHeight = 22;
        public readonly BarItemLink Link;
        public readonly Control Control;
        /// <summary>The item may be shown large (RibbonStyle Large); Large is how it is shown now.</summary>
        public readonly bool CanBeLarge;
        public bool Large { get; private set; }
        readonly Func<bool> ownerEnabled;
        readonly Action relayout;
        readonly ToolTip tip;
        readonly Label caption;
        readonly BaseEdit editor;
        bool editorShown;

        BarItem Item => Link.Item;

        public LinkView(BarItemLink link, bool large, Func<bool> ownerEnabled, Action relayout, ToolTip tip)
        {
            Link = link; CanBeLarge = Large = large; this.ownerEnabled = ownerEnabled; this.relayout = relayout; this.tip = tip;
            switch (link.Item)
            {
                case BarEditItem be:
                    var panel = new Panel { Height = RowHeight, BackColor = Color.Transparent };
                    caption = new Label { AutoSize = true, Location = new Point(0, 4), BackColor = Color.Transparent };
                    caption.DoubleClick += (s, e) => be.OnDoubleClick(Link);
                    editor = be.Edit != null ? be.Edit.CreateEditor() : new TextEdit();
                    editor.SetEditValueSilently(be.EditValue);
                    editor.EditValueChanged += (s, e) => be.EditValue = editor.EditValue;
                    editor.Enter += (s, e) => { if (!editorShown) { editorShown = true; be.OnEditorShown(editor, Link); } };
                    editor.Leave += (s, e) => { if (editorShown) { editorShown = false; be.OnEditorHidden(editor, Link); } };
                    be.EditValueShown += ShowEditValue;
                    panel.Controls.Add(caption);
                    panel.Controls.Add(editor);
                    Control = panel;
                    break;
                case BarCheckItem ci:
                    var cb = new CheckBox { AutoCheck = false, Appearance = large ? Appearance.Button : Appearance.Normal, TextAlign = ContentAlignment.MiddleCenter, FlatStyle = FlatStyle.Flat };
                    cb.FlatAppearance.CheckedBackColor = Color.FromArgb(255, 214, 120);
                    cb.Click += (s, e) => ci.OnClick(Link);
                    Control = cb;
                    break;
                case BarStaticItem _:
                    Control = new Label { AutoSize = false, TextAlign = ContentAlignment.MiddleLeft, Height = RowHeight, BackColor = Color.Transparent };
                    break;
                default:
                    var b = new Button { FlatStyle = FlatStyle.Flat, TextImageRelation = TextImageRelation.ImageAboveText, UseMnemonic = false };
                    b.FlatAppearance.BorderSize = 0;
                    b.Click += (s, e) => OnButtonClick(b);
                    Control = b;
                    break;
            }
            Item.Changed += ItemChanged;
            Update();
        }

        void OnButtonClick(Control b)
        {
            if (Item is BarButtonItem bb && bb.DropDownControl is PopupMenu menu && (bb.ActAsDropDown || bb.ButtonStyle == BarButtonStyle.DropDown))
            {
                if (bb.Enabled) menu.ShowPopup(b.PointToScreen(new Point(0, b.Height)));
                if (bb.ActAsDropDown) return;
            }
            Item.OnClick(Link);
        }

        void ShowEditValue(object sender, EventArgs e)
        {
            var v = ((BarEditItem)Item).EditValue;
            if (!Equals(editor.EditValue, v)) editor.SetEditValueSilently(v);
            int w = Control.Width;
            Update();
            if (w != Control.Width) relayout();
        }

        /// <summary>The item's Width, widened so that the shown value fits.</summary>
        int EditorWidth(BarEditItem be)
        {
            int text = TextRenderer.MeasureText(editor.DisplayText, editor.Font).Width + 10;
            if (editor is ButtonEdit && !editor.OwnerReadOnly) text += 20;
            return Math.Max(be.Width, text);
        }

        void ItemChanged(object sender, EventArgs e)
        {
            if (Control.IsDisposed) return;
            bool wasVisible = Visible;
            string oldText = Control.Text;
            Update();
            if (wasVisible != Visible || oldText != Control.Text) relayout();
        }

        public bool Visible => Item.Visibility != BarItemVisibility.Never;

        public void SetLarge(bool large)
        {
            if (Large == large) return;
            Large = large;
            if (Control is CheckBox cb) cb.Appearance = large ? Appearance.Button : Appearance.Normal;
            Update();
        }

        /// <summary>Shows the item's current state.</summary>
        public void Update()
        {
            string text = Item.Caption;
            bool enabled = Item.Enabled && ownerEnabled();
            if (!Large) text = text.Replace("\r\n", " ").Replace("\n", " ");
            if (Item is BarEditItem be)
            {
                caption.Text = text;
                editor.Enabled = enabled;
                editor.OwnerReadOnly = !be.CanOpenEdit;
                editor.Width = EditorWidth(be);
                editor.Location = new Point(text.Trim().Length == 0 ? 0 : caption.PreferredWidth + 2, 0);
                editor.Height = RowHeight;
                Control.Width = editor.Right;
            }
            else
            {
                Control.Text = text;
                Control.Enabled = enabled;
                if (Control is CheckBox cb) cb.Checked = ((BarCheckItem)Item).Checked;
                var img = Large ? Item.LargeGlyph ?? Item.Glyph : Item.Glyph;
                if (Control is ButtonBase bb && !(Control is CheckBox)) bb.Image = img;
                var size = TextRenderer.MeasureText(text.Length == 0 ? " " : text, Control.Font);
                Control.Width = Math.Max(Large ? 52 : 20, size.Width + (Control is Label ? 8 : Control is CheckBox && !Large ? 26 : 14));
                Control.Height = Large ? 3 * RowHeight + 4 : RowHeight;
            }
            Control.Visible = Visible;
            string tipText = Item.SuperTip?.ToString();
            if (Item.ItemShortcut.IsExist) tipText = (tipText ?? Item.Caption) + " (" + Item.ItemShortcut + ")";
            tip?.SetToolTip(Item is BarEditItem ? (Control)editor : Control, tipText);
        }

        public void Dispose()
        {
            Item.Changed -= ItemChanged;
            if (Item is BarEditItem be)
            {
                be.EditValueShown -= ShowEditValue;
                if (editorShown) be.OnEditorHidden(editor, Link);
            }
            Control.Dispose();
        }
    }
}
