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
        public IEnumerator GetEnumerator() => groups.ToArray().GetEnumerator();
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
        RibbonPage selectedPage;
        internal readonly RibbonBarManager Manager;

        public RibbonControl()
        {
            Manager = new RibbonBarManager(this);
            Items = new RibbonBarItems(this);
            Pages = new RibbonPageCollection(this);
            Dock = DockStyle.Top;
            Height = 117;
        }

        public RibbonBarItems Items { get; }
        public RibbonPageCollection Pages { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public RibbonExpandCollapseItem ExpandCollapseItem { get; } = new RibbonExpandCollapseItem();
        public RibbonStatusBar StatusBar { get; set; }
        public string ApplicationCaption { get; set; }
        public int MaxItemId { get; set; }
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
                if (e.Cancel) return;
                selectedPage = value;
                OnStructureChanged();
                SelectedPageChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        internal void PageChanged(object sender, EventArgs e) => OnStructureChanged();
        internal virtual void OnStructureChanged() { }

        public void BeginInit() { }
        public void EndInit()
        {
            if (selectedPage == null) foreach (var p in Pages) if (p.Visible) { selectedPage = p; break; }
            OnStructureChanged();
        }
    }

    /// <summary>The status bar of a ribbon form, showing its item links.</summary>
    public class RibbonStatusBar : Control
    {
        public RibbonStatusBar() { Dock = DockStyle.Bottom; Height = 23; }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public RibbonControl Ribbon { get; set; }
    }
}
