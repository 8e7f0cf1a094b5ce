// Replacement of DevExpress written for this project (KassenbuchII): the ribbon (pages, groups, items,
// page switching with SelectedPageChanging/SelectedPageChanged) and its status bar.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars.Ribbon
{
    [Flags] public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }
    public enum ShowPageHeadersMode { Default, Show, ShowOnMultiplePages, Hide }
    public enum RibbonQuickAccessToolbarLocation { Default, Above, Below, Hidden }

    public class RibbonPageChangingEventArgs : CancelEventArgs
    {
        public RibbonPageChangingEventArgs(RibbonPage page) { Page = page; }
        public RibbonPage Page { get; }
    }
    public delegate void RibbonPageChangingEventHandler(object sender, RibbonPageChangingEventArgs e);

    /// <summary>The item that collapses the ribbon; it only exists so that designers can list it.</summary>
    public class RibbonExpandCollapseItem : BarItem { }

    public class RibbonBarManager : BarManager
    {
        public RibbonBarManager(RibbonControl ribbon) { Ribbon = ribbon; }
        public RibbonControl Ribbon { get; }
    }

    public class RibbonBarItems : Collection<BarItem>
    {
        readonly RibbonControl ribbon;
        internal RibbonBarItems(RibbonControl ribbon) { this.ribbon = ribbon; }
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, BarItem item) { base.InsertItem(index, item); item.Manager = ribbon.Manager; ribbon.OnStructureChanged(); }
    }

    /// <summary>A group of item links on a page.</summary>
    public class RibbonPageGroup : Component
    {
        string text = "";
        bool enabled = true, visible = true;
        public RibbonPageGroup() { ItemLinks.CollectionChanged += (s, e) => OnChanged(); }
        public RibbonPageGroup(string text) : this() { this.text = text; }
        public string Name { get; set; }
        public string Text { get => text; set { text = value ?? ""; OnChanged(); } }
        public bool Enabled { get => enabled; set { enabled = value; OnChanged(); } }
        public bool Visible { get => visible; set { visible = value; OnChanged(); } }
        /// <summary>
        /// AllowMinimize is only stored: LayoutGroups never collapses a group into a single
        /// drop-down button, as DevExpress does for groups that allow it when the ribbon is too
        /// narrow.
        /// </summary>
        public bool AllowMinimize { get; set; } = true;
        public bool AllowTextClipping { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonPage Page { get; internal set; }
        internal event EventHandler Changed;
        void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);
    }

    /// <summary>The groups of a page; Item(name) finds a group by Name. Enumerating walks a snapshot, so groups may move meanwhile.</summary>
    public class RibbonPageGroupCollection : IEnumerable
    {
        readonly RibbonPage page;
        readonly List<RibbonPageGroup> groups = new List<RibbonPageGroup>();
        internal RibbonPageGroupCollection(RibbonPage page) { this.page = page; }
        internal event EventHandler CollectionChanged;
        void OnChanged() => CollectionChanged?.Invoke(this, EventArgs.Empty);

        public int Count => groups.Count;
        public RibbonPageGroup this[int index] => groups[index];
        public RibbonPageGroup this[string name] => groups.Find(g => g.Name == name);

        /// <summary>Adds the group to this page, taking it off the page it was on.</summary>
        public void Add(RibbonPageGroup group)
        {
            if (group.Page != null && group.Page != page) group.Page.Groups.Remove(group);
            if (!groups.Contains(group)) groups.Add(group);
            group.Page = page;
            group.Changed -= GroupChanged;
            group.Changed += GroupChanged;
            OnChanged();
        }
        public void AddRange(RibbonPageGroup[] items) { foreach (var g in items) Add(g); }
        public void Remove(RibbonPageGroup group)
        {
            if (!groups.Remove(group)) return;
            group.Changed -= GroupChanged;
            group.Page = null;
            OnChanged();
        }
        public bool Contains(RibbonPageGroup group) => groups.Contains(group);
        public int IndexOf(RibbonPageGroup group) => groups.IndexOf(group);
        void GroupChanged(object sender, EventArgs e) => OnChanged();
        public IEnumerator GetEnumerator() => groups.GetEnumerator();
    }

    public class RibbonPage : Component
    {
        string text = "";
        bool visible = true;
        public RibbonPage() { Groups = new RibbonPageGroupCollection(this); Groups.CollectionChanged += (s, e) => OnChanged(); }
        public RibbonPage(string text) : this() { this.text = text; }
        public string Name { get; set; }
        public string Text { get => text; set { text = value ?? ""; OnChanged(); } }
        public bool Visible { get => visible; set { visible = value; OnChanged(); } }
        public RibbonPageGroupCollection Groups { get; }
        public RibbonControl Ribbon { get; internal set; }
        internal event EventHandler Changed;
        void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);
    }

    /// <summary>The pages of a ribbon; Item(text) finds a page by its Text.</summary>
    public class RibbonPageCollection : Collection<RibbonPage>
    {
        readonly RibbonControl ribbon;
        internal RibbonPageCollection(RibbonControl ribbon) { this.ribbon = ribbon; }
        public RibbonPage this[string text] { get { foreach (var p in this) if (p.Text == text) return p; return null; } }
        public void AddRange(RibbonPage[] pages) { foreach (var p in pages) Add(p); }
        protected override void InsertItem(int index, RibbonPage item)
        {
            base.InsertItem(index, item);
            item.Ribbon = ribbon;
            item.Changed += ribbon.PageChanged;
            ribbon.OnStructureChanged();
        }
        protected override void RemoveItem(int index)
        {
            this[index].Changed -= ribbon.PageChanged;
            base.RemoveItem(index);
            ribbon.OnStructureChanged();
        }
    }

    /// <summary>
    /// The ribbon: a row of page tabs above the selected page's groups with their items. Selecting a
    /// page (by a click or by code) raises SelectedPageChanging, which can cancel, and then
    /// SelectedPageChanged. Item shortcuts work as shortcuts of the form the ribbon is on.
    /// </summary>
    public class RibbonControl : Control, ISupportInitialize
    {
        const int TabHeight = 24, CaptionHeight = 16;
        RibbonPage selectedPage;
        readonly FlowLayoutPanel tabStrip = new FlowLayoutPanel { Dock = DockStyle.Top, Height = TabHeight, WrapContents = false, Padding = new Padding(4, 2, 0, 0) };
        readonly Panel groupArea = new Panel { Dock = DockStyle.Fill };
        readonly List<GroupView> groupViews = new List<GroupView>();
        readonly ToolTip toolTip = new ToolTip();
        bool rebuildPending, relayoutPending, initializing;
        Form hookedForm;

        public RibbonControl()
        {
            Manager = new RibbonBarManager(this);
            Items = new RibbonBarItems(this);
            Pages = new RibbonPageCollection(this);
            Dock = DockStyle.Top;
            Height = 117;
            Controls.Add(groupArea);
            Controls.Add(tabStrip);
            LookAndFeel.UserLookAndFeel.Default.StyleChanged += SkinChanged;
            ApplySkin();
        }

        public RibbonBarManager Manager { get; }
        public RibbonBarItems Items { get; }
        public RibbonPageCollection Pages { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public RibbonExpandCollapseItem ExpandCollapseItem { get; } = new RibbonExpandCollapseItem();
        public RibbonStatusBar StatusBar { get; set; }
        /// <summary>
        /// ApplicationCaption is only stored here, and nothing shows it, while DevExpress shows it
        /// in the title bar of a ribbon form.
        /// </summary>
        public string ApplicationCaption { get; set; }
        public int MaxItemId { get; set; }
        /// <summary>
        /// ShowPageHeadersMode and ToolbarLocation are only stored: Rebuild draws the page tabs in
        /// every mode, Hide included, and this ribbon has no quick access toolbar to move or hide,
        /// whereas DevExpress hides the headers or places the toolbar by these values.
        /// </summary>
        public ShowPageHeadersMode ShowPageHeadersMode { get; set; }
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }

        public event EventHandler SelectedPageChanged;
        public event RibbonPageChangingEventHandler SelectedPageChanging;

        public RibbonPage SelectedPage
        {
            get => selectedPage;
            set
            {
                if (value == selectedPage) return;
                var e = new RibbonPageChangingEventArgs(value);
                SelectedPageChanging?.Invoke(this, e);
                if (e.Cancel) { RequestRebuild(); return; }
                selectedPage = value;
                RequestRebuild();
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        internal void PageChanged(object sender, EventArgs e) => OnStructureChanged();
        internal void OnStructureChanged() => RequestRebuild();

        public void BeginInit() { initializing = true; }
        public void EndInit()
        {
            initializing = false;
            if (selectedPage == null) foreach (var p in Pages) if (p.Visible) { selectedPage = p; break; }
            RequestRebuild();
        }

        // ---- view ----

        void SkinChanged(object sender, EventArgs e) { if (!IsDisposed) { ApplySkin(); StatusBar?.ApplySkin(); } }
        void ApplySkin()
        {
            var skin = LookAndFeel.UserLookAndFeel.Default.ActiveSkin;
            BackColor = skin.BackColor; ForeColor = skin.ForeColor;
            tabStrip.BackColor = skin.BackColor;
            groupArea.BackColor = ControlPaint.Light(skin.BackColor, 0.6f);
            groupArea.ForeColor = skin.ForeColor.GetBrightness() > 0.5f ? Color.Black : skin.ForeColor;
            RequestRebuild();
        }

        /// <summary>Rebuilds tabs and groups once the current event has been handled.</summary>
        void RequestRebuild()
        {
            if (initializing || !IsHandleCreated || rebuildPending) return;
            rebuildPending = true;
            BeginInvoke(new Action(Rebuild));
        }
        void RequestRelayout()
        {
            if (!IsHandleCreated || relayoutPending) return;
            relayoutPending = true;
            BeginInvoke(new Action(() => { relayoutPending = false; LayoutGroups(); }));
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            Rebuild();
        }

        /// <summary>The page tabs and the controls of the selected page's groups.</summary>
        void Rebuild()
        {
            rebuildPending = false;
            if (IsDisposed) return;
            SuspendLayout();
            tabStrip.Controls.Clear();
            foreach (var page in Pages)
            {
                if (!page.Visible) continue;
                bool sel = page == selectedPage;
                var tab = new Button
                {
                    Text = page.Text, FlatStyle = FlatStyle.Flat, AutoSize = true, Height = TabHeight - 2, Margin = new Padding(0, 0, 2, 0),
                    BackColor = sel ? groupArea.BackColor : BackColor, ForeColor = sel ? groupArea.ForeColor : ForeColor, TabStop = false,
                    Font = sel ? new Font(Font, FontStyle.Bold) : Font, Tag = page
                };
                tab.FlatAppearance.BorderSize = sel ? 1 : 0;
                var p = page;
                tab.Click += (s, e) => SelectedPage = p;
                tabStrip.Controls.Add(tab);
            }
            foreach (var gv in groupViews) gv.Dispose();
            groupViews.Clear();
            groupArea.Controls.Clear();
            if (selectedPage != null)
                foreach (RibbonPageGroup g in selectedPage.Groups)
                    if (g.Visible) groupViews.Add(new GroupView(g, groupArea, RequestRelayout, toolTip, Manager));
            LayoutGroups();
            ResumeLayout();
        }

        /// <summary>Places the groups side by side; when they do not fit, large items are shown small.</summary>
        void LayoutGroups()
        {
            // When the groups are too wide, every group switches its large items to small ones at
            // once, and whatever is still too wide is cut off at the right edge; DevExpress
            // instead reduces groups one after another and finally collapses them into drop-down
            // buttons.
            int x = 2;
            foreach (var gv in groupViews) x = gv.Layout(x, groupArea.Height, false) + 2;
            if (x <= groupArea.Width) return;
            x = 2;
            foreach (var gv in groupViews) x = gv.Layout(x, groupArea.Height, true) + 2;
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); if (IsHandleCreated) LayoutGroups(); }

        /// <summary>The shown controls of an item's links (for tests and for the status bar).</summary>
        internal IEnumerable<Control> LinkControls(BarItem item)
        {
            foreach (var gv in groupViews) foreach (var lv in gv.Links) if (lv.Link.Item == item) yield return lv.Control;
        }

        // ---- shortcuts ----

        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            hookedForm = FindForm();
            if (hookedForm != null && shortcutFilter == null)
            {
                shortcutFilter = new ShortcutFilter(this);
                Application.AddMessageFilter(shortcutFilter);
            }
        }

        /// <summary>Every item reachable from the ribbon: its Items and the links of its pages.</summary>
        IEnumerable<BarItem> AllItems()
        {
            var seen = new HashSet<BarItem>();
            foreach (var i in Items) if (seen.Add(i)) yield return i;
            foreach (var p in Pages) foreach (RibbonPageGroup g in p.Groups) foreach (var l in g.ItemLinks) if (seen.Add(l.Item)) yield return l.Item;
        }

        /// <summary>Clicks the enabled item whose shortcut is keyData; True when there was one.</summary>
        bool ProcessShortcut(Keys keyData)
        {
            foreach (var item in AllItems())
            {
                if (!item.ItemShortcut.IsExist || item.ItemShortcut.Key != keyData) continue;
                if (!item.Enabled || item.Visibility == BarItemVisibility.Never) continue;
                item.OnClick(null);
                return true;
            }
            return false;
        }

        ShortcutFilter shortcutFilter;

        /// <summary>Sees the key presses of every control on the ribbon's form (a focused combo box does not pass them to the form's KeyPreview).</summary>
        sealed class ShortcutFilter : IMessageFilter
        {
            const int WM_KEYDOWN = 0x100, WM_SYSKEYDOWN = 0x104;
            readonly RibbonControl ribbon;
            public ShortcutFilter(RibbonControl ribbon) { this.ribbon = ribbon; }
            public bool PreFilterMessage(ref Message m)
            {
                if (m.Msg != WM_KEYDOWN && m.Msg != WM_SYSKEYDOWN) return false;
                var form = ribbon.hookedForm;
                if (form == null || !form.Enabled || ribbon.IsDisposed) return false;
                var target = Control.FromHandle(m.HWnd);
                if (target == null || target.FindForm() != form) return false;
                var key = (Keys)((long)m.WParam & 0xFFFF) | Control.ModifierKeys;
                return ribbon.ProcessShortcut(key);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                LookAndFeel.UserLookAndFeel.Default.StyleChanged -= SkinChanged;
                if (shortcutFilter != null) Application.RemoveMessageFilter(shortcutFilter);
                foreach (var gv in groupViews) gv.Dispose();
                toolTip.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>A group's panel: its links laid out as large buttons or columns of three small rows, its caption below.</summary>
        sealed class GroupView : IDisposable
        {
            readonly RibbonPageGroup group;
            readonly Panel panel = new Panel { BorderStyle = BorderStyle.FixedSingle };
            readonly Label caption = new Label { AutoSize = false, TextAlign = ContentAlignment.MiddleCenter, Dock = DockStyle.Bottom, Height = CaptionHeight };
            public readonly List<LinkView> Links = new List<LinkView>();

            public GroupView(RibbonPageGroup group, Control parent, Action relayout, ToolTip tip, BarManager manager)
            {
                this.group = group;
                caption.Text = group.Text;
                panel.Controls.Add(caption);
                foreach (var link in group.ItemLinks)
                {
                    if (link.Item.Manager == null) link.Item.Manager = manager;
                    bool large = (link.Item.RibbonStyle & RibbonItemStyles.Large) != 0 && !(link.Item is BarEditItem) && !(link.Item is BarStaticItem);
                    var lv = new LinkView(link, large, () => group.Enabled, relayout, tip);
                    Links.Add(lv);
                    panel.Controls.Add(lv.Control);
                }
                parent.Controls.Add(panel);
            }

            /// <summary>Places the group at x and returns its right edge; compact shows large items small.</summary>
            public int Layout(int x, int height, bool compact)
            {
                int cx = 3, row = 0, colWidth = 0;
                foreach (var lv in Links)
                {
                    if (!lv.Visible) continue;
                    lv.SetLarge(lv.CanBeLarge && !compact);
                    if (lv.Large)
                    {
                        if (row > 0) { cx += colWidth + 3; row = 0; colWidth = 0; }
                        lv.Control.Location = new Point(cx, 2);
                        cx += lv.Control.Width + 3;
                    }
                    else
                    {
                        if (row > 0 && lv.Link.BeginGroup) { cx += colWidth + 3; row = 0; colWidth = 0; }
                        lv.Control.Location = new Point(cx, 2 + row * (LinkView.RowHeight + 2));
                        colWidth = Math.Max(colWidth, lv.Control.Width);
                        if (++row == 3) { cx += colWidth + 3; row = 0; colWidth = 0; }
                    }
                }
                if (row > 0) cx += colWidth + 3;
                int w = Math.Max(cx, TextRenderer.MeasureText(group.Text, caption.Font).Width + 10);
                panel.Bounds = new Rectangle(x, 1, w, Math.Max(height - 3, 3 * (LinkView.RowHeight + 2) + CaptionHeight + 4));
                return panel.Right;
            }

            public void Dispose()
            {
                foreach (var lv in Links) lv.Dispose();
                panel.Dispose();
            }
        }
    }

    /// <summary>The status bar of a ribbon form, showing its item links (right-aligned ones at the right).</summary>
    public class RibbonStatusBar : Control
    {
        readonly FlowLayoutPanel left = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
        readonly FlowLayoutPanel right = new FlowLayoutPanel { Dock = DockStyle.Right, WrapContents = false, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
        readonly List<LinkView> links = new List<LinkView>();
        readonly ToolTip toolTip = new ToolTip();
        bool rebuildPending;

        public RibbonStatusBar()
        {
            Dock = DockStyle.Bottom; Height = 27;
            Controls.Add(left); Controls.Add(right);
            ItemLinks.CollectionChanged += (s, e) => RequestRebuild();
            ApplySkin();
        }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        /// <summary>
        /// Ribbon is only stored: Rebuild gives the status bar's items no Manager from it, while in
        /// DevExpress a status bar bound to a ribbon shares that ribbon's bar manager and items.
        /// </summary>
        public RibbonControl Ribbon { get; set; }

        internal void ApplySkin()
        {
            var skin = LookAndFeel.UserLookAndFeel.Default.ActiveSkin;
            BackColor = skin.BackColor; ForeColor = skin.ForeColor;
        }

        void RequestRebuild()
        {
            if (!IsHandleCreated || rebuildPending) return;
            rebuildPending = true;
            BeginInvoke(new Action(Rebuild));
        }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); Rebuild(); }

        void Rebuild()
        {
            rebuildPending = false;
            foreach (var lv in links) lv.Dispose();
            links.Clear();
            foreach (var link in ItemLinks)
            {
                var lv = new LinkView(link, false, () => true, () => { }, toolTip);
                lv.Control.Margin = new Padding(4, 2, 4, 0);
                links.Add(lv);
                (link.Item.Alignment == BarItemLinkAlignment.Right ? right : left).Controls.Add(lv.Control);
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) { foreach (var lv in links) lv.Dispose(); toolTip.Dispose(); }
            base.Dispose(disposing);
        }
    }
}
