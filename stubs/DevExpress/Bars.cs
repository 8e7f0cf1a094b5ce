// Replacement of DevExpress written for this project (KassenbuchII): bar items (buttons, check items,
// static texts, edit items), their links, shortcuts and the popup menu.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
    public enum BarItemLinkAlignment { Default, Left, Right }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    /// <summary>A keyboard shortcut; an empty one (New BarShortcut()) is none.</summary>
    public class BarShortcut
    {
        public BarShortcut() { }
        public BarShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
        public bool IsExist => Key != Keys.None;
        public override string ToString() => IsExist ? new KeysConverter().ConvertToString(Key) : "";
    }

    /// <summary>Holds the editor that is open in a bar edit item.</summary>
    public class BarManager : Component
    {
        public BaseEdit ActiveEditor { get; internal set; }
    }

    /// <summary>
    /// Base of the bar items. A click on one of its links or PerformClick raises ItemClick; Changed
    /// tells the links to redraw after Caption, Enabled or Visibility changed.
    /// </summary>
    public class BarItem : Component
    {
        string caption = "";
        bool enabled = true;
        BarItemVisibility visibility = BarItemVisibility.Always;
        BarShortcut shortcut = new BarShortcut();

        public string Name { get; set; }
        public int Id { get; set; }
        public Image Glyph { get; set; }
        public Image LargeGlyph { get; set; }
        public RibbonItemStyles RibbonStyle { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public Guid CategoryGuid { get; set; }
        public BarManager Manager { get; internal set; }

        public string Caption { get => caption; set { caption = value ?? ""; OnChanged(); } }
        public bool Enabled { get => enabled; set { enabled = value; OnChanged(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; OnChanged(); } }
        public BarShortcut ItemShortcut { get => shortcut; set { shortcut = value ?? new BarShortcut(); OnChanged(); } }

        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemDoubleClick;
        /// <summary>Raised when something the links show changed.</summary>
        public event EventHandler Changed;

        protected void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);

        public void PerformClick() => OnClick(null);

        /// <summary>A click on a link (or PerformClick with no link); ignored while the item is disabled.</summary>
        protected internal virtual void OnClick(BarItemLink link)
        {
            if (!enabled) return;
            ItemClick?.Invoke(this, new ItemClickEventArgs(this, link));
        }
        protected internal virtual void OnDoubleClick(BarItemLink link)
        {
            if (!enabled) return;
            ItemDoubleClick?.Invoke(this, new ItemClickEventArgs(this, link));
        }
    }

    public class BarButtonItem : BarItem
    {
        public bool ActAsDropDown { get; set; }
        public BarButtonStyle ButtonStyle { get; set; }
        public PopupControl DropDownControl { get; set; }
    }

    /// <summary>A check button; a click toggles Checked, and any change of Checked raises CheckedChanged.</summary>
    public class BarCheckItem : BarItem
    {
        bool isChecked;
        public event ItemClickEventHandler CheckedChanged;
        public bool Checked
        {
            get => isChecked;
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                OnChanged();
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null));
            }
        }
        protected internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            Checked = !Checked;
            base.OnClick(link);
        }
    }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
    }

    /// <summary>
    /// An item that shows an editor made from Edit. EditValue set by code or changed in the editor
    /// raises EditValueChanged; focusing the editor raises ShownEditor with Manager.ActiveEditor set.
    /// </summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        RepositoryItem edit;
        bool canOpenEdit = true;

        public RepositoryItem Edit { get => edit; set { edit = value; OnChanged(); } }
        public int Width { get; set; } = 100;
        public HorzAlignment CaptionAlignment { get; set; }
        public bool CanOpenEdit { get => canOpenEdit; set { canOpenEdit = value; OnChanged(); } }

        public event EventHandler EditValueChanged;
        public event ItemClickEventHandler ShownEditor;
        public event ItemClickEventHandler HiddenEditor;
        /// <summary>Raised when EditValue changed, so every link's editor shows it.</summary>
        internal event EventHandler EditValueShown;

        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                EditValueShown?.Invoke(this, EventArgs.Empty);
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        internal void OnEditorShown(BaseEdit editor, BarItemLink link)
        {
            if (Manager != null) Manager.ActiveEditor = editor;
            ShownEditor?.Invoke(this, new ItemClickEventArgs(this, link));
        }
        internal void OnEditorHidden(BaseEdit editor, BarItemLink link)
        {
            HiddenEditor?.Invoke(this, new ItemClickEventArgs(this, link));
            if (Manager != null && Manager.ActiveEditor == editor) Manager.ActiveEditor = null;
        }
    }

    /// <summary>One appearance of an item in a group, status bar or menu.</summary>
    public class BarItemLink
    {
        public BarItemLink(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
        public string KeyTip { get; set; }
    }

    public class BarItemLinkCollection : Collection<BarItemLink>
    {
        public event EventHandler CollectionChanged;
        public BarItemLink Add(BarItem item) => Add(item, false);
        public BarItemLink Add(BarItem item, bool beginGroup) => Add(item, beginGroup, "", "", false);
        public BarItemLink Add(BarItem item, bool beginGroup, string keyTip, string dropDownKeyTip, bool ignore)
        {
            var link = new BarItemLink(item, beginGroup) { KeyTip = keyTip };
            Add(link);
            return link;
        }
        protected override void InsertItem(int index, BarItemLink item) { base.InsertItem(index, item); CollectionChanged?.Invoke(this, EventArgs.Empty); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); CollectionChanged?.Invoke(this, EventArgs.Empty); }
        protected override void ClearItems() { base.ClearItems(); CollectionChanged?.Invoke(this, EventArgs.Empty); }
    }

    public class PopupControl : Component { }

    /// <summary>A drop-down menu of item links, shown by its drop-down button or ShowPopup.</summary>
    public class PopupMenu : PopupControl, ISupportInitialize
    {
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public string Name { get; set; }
        public RibbonControl Ribbon { get; set; }
        public BarManager Manager { get; set; }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();

        public void ShowPopup(Point screenPoint)
        {
            var menu = new ContextMenuStrip();
            foreach (var link in ItemLinks)
            {
                var item = link.Item;
                if (item.Visibility == BarItemVisibility.Never) continue;
                if (link.BeginGroup && menu.Items.Count > 0) menu.Items.Add(new ToolStripSeparator());
                var mi = new ToolStripMenuItem(item.Caption.Replace("\r\n", " ")) { Enabled = item.Enabled, Image = item.Glyph };
                var l = link;
                mi.Click += (s, e) => l.Item.OnClick(l);
                menu.Items.Add(mi);
            }
            menu.Closed += (s, e) => menu.BeginInvoke(new Action(menu.Dispose));
            menu.Show(screenPoint);
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
