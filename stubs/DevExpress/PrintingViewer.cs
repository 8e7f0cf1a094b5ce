// Plain stand-in for the DevExpress document viewer, written for this project (KassenbuchII): a
// control that shows the pages of a printing system one below the other at a zoom, with the page at
// the top of the view as the selected page; its ribbon controller adds a page "Druckvorschau" whose
// groups (named Print, Export, Navigation, Zoom, Background, Document, Close) print, export as text,
// page and zoom.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraBars;
using DevExpress.XtraBars.Ribbon;
using DevExpress.XtraReports.UI;

namespace DevExpress.XtraPrinting.Preview
{
    public class DocumentViewer : ScrollableControl
    {
        const int Gap = 12;
        float zoom = 1f;
        int selectedPageIndex, pagesShown;
        object documentSource;
        PrintingSystemBase printingSystem;

        public DocumentViewer()
        {
            AutoScroll = true;
            BackColor = Color.DimGray;
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw, true);
        }

        /// <summary>A report (its PrintingSystem is shown) or a printing system.</summary>
        public object DocumentSource
        {
            get => documentSource;
            set { documentSource = value; PrintingSystem = value is XtraReport r ? r.PrintingSystem : value as PrintingSystemBase; }
        }

        public PrintingSystemBase PrintingSystem
        {
            get => printingSystem;
            set
            {
                if (value == printingSystem) return;
                if (printingSystem != null) printingSystem.Changed -= DocumentChangedHandler;
                printingSystem = value;
                if (value != null) value.Changed += DocumentChangedHandler;
                DocumentChangedHandler(this, EventArgs.Empty);
            }
        }

        public float Zoom
        {
            get => zoom;
            set
            {
                value = Math.Max(0.1f, Math.Min(5f, value));
                if (value == zoom) return;
                zoom = value;
                UpdateScrollSize();
                ZoomChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public int SelectedPageIndex
        {
            get => selectedPageIndex;
            set
            {
                Select(value);
                AutoScrollPosition = new Point(-AutoScrollPosition.X, Gap + selectedPageIndex * (PageSizePx.Height + Gap) - Gap / 2);
            }
        }

        public event EventHandler ZoomChanged;
        public event EventHandler SelectedPageChanged;
        /// <summary>The printing system or its pages, watermark or commands changed.</summary>
        internal event EventHandler DocumentChanged;

        int PageCount => printingSystem?.PageCount ?? 0;

        Size PageSizePx
        {
            get
            {
                var size = printingSystem?.PageSize ?? new SizeF(827, 1169);
                return new Size((int)(size.Width * 0.96f * zoom), (int)(size.Height * 0.96f * zoom));
            }
        }

        void Select(int index)
        {
            index = Math.Max(0, Math.Min(PageCount - 1, index));
            if (index == selectedPageIndex) return;
            selectedPageIndex = index;
            SelectedPageChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>A new document (another printing system or page count) shows from its first page.</summary>
        void DocumentChangedHandler(object sender, EventArgs e)
        {
            UpdateScrollSize();
            if (sender == this || pagesShown != PageCount)
            {
                pagesShown = PageCount;
                selectedPageIndex = -1;
                Select(0);
                AutoScrollPosition = Point.Empty;
            }
            DocumentChanged?.Invoke(this, EventArgs.Empty);
        }

        void UpdateScrollSize()
        {
            var page = PageSizePx;
            AutoScrollMinSize = new Size(page.Width + 2 * Gap, PageCount * (page.Height + Gap) + Gap);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (PageCount == 0) return;
            var page = PageSizePx;
            int x = Math.Max(Gap, (ClientSize.Width - page.Width) / 2) + AutoScrollPosition.X;
            for (int i = 0; i < PageCount; i++)
            {
                var bounds = new Rectangle(x, Gap + i * (page.Height + Gap) + AutoScrollPosition.Y, page.Width, page.Height);
                if (bounds.IntersectsWith(e.ClipRectangle)) printingSystem.DrawPage(e.Graphics, i, bounds);
            }
        }

        protected override void OnScroll(ScrollEventArgs se)
        {
            base.OnScroll(se);
            SelectTopPage();
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            if ((ModifierKeys & Keys.Control) != 0) { Zoom *= e.Delta > 0 ? 1.1f : 1 / 1.1f; return; }
            base.OnMouseWheel(e);
            SelectTopPage();
        }

        void SelectTopPage() => Select((-AutoScrollPosition.Y + ClientSize.Height / 3) / (PageSizePx.Height + Gap));

        protected override void OnMouseDown(MouseEventArgs e) { base.OnMouseDown(e); Focus(); }

        protected override bool IsInputKey(Keys keyData) => keyData == Keys.PageDown || keyData == Keys.PageUp || base.IsInputKey(keyData);

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.PageDown) SelectedPageIndex++;
            else if (e.KeyCode == Keys.PageUp) SelectedPageIndex--;
            else if (e.Control && (e.KeyCode == Keys.Add || e.KeyCode == Keys.Oemplus)) Zoom *= 1.25f;
            else if (e.Control && (e.KeyCode == Keys.Subtract || e.KeyCode == Keys.OemMinus)) Zoom /= 1.25f;
        }
    }

    /// <summary>Adds the preview page to a ribbon and runs its commands on the viewer's document.</summary>
    public class DocumentViewerRibbonController : Component, ISupportInitialize
    {
        DocumentViewer viewer;
        readonly Dictionary<PrintingSystemCommand, BarItem> commandItems = new Dictionary<PrintingSystemCommand, BarItem>();

        public DocumentViewer DocumentViewer
        {
            get => viewer;
            set
            {
                if (viewer != null) viewer.DocumentChanged -= ShowCommands;
                viewer = value;
                if (viewer != null) viewer.DocumentChanged += ShowCommands;
                ShowCommands(this, EventArgs.Empty);
            }
        }

        public void Initialize(RibbonControl ribbon, RibbonStatusBar statusBar)
        {
            var page = new RibbonPage("Druckvorschau") { Name = "rpDruckvorschau" };
            page.Groups.AddRange(new[] {
                Group("Print", "Drucken", Button("Drucken…", PrintingSystemCommand.Print, ps => ps.Print())),
                Group("Export", "Exportieren", Button("Als Text exportieren…", PrintingSystemCommand.ExportDirect, Export)),
                Group("Navigation", "Navigation", Button("Erste Seite", () => viewer.SelectedPageIndex = 0), Button("Vorherige Seite", () => viewer.SelectedPageIndex--),
                    Button("Nächste Seite", () => viewer.SelectedPageIndex++), Button("Letzte Seite", () => viewer.SelectedPageIndex = int.MaxValue)),
                Group("Zoom", "Zoom", Button("Vergrößern", () => viewer.Zoom *= 1.25f), Button("Verkleinern", () => viewer.Zoom /= 1.25f)),
                Group("Background", "Seitenhintergrund"),
                Group("Document", "Dokument", Button("Speichern…", PrintingSystemCommand.SaveFile, Export)),
                Group("Close", "Schließen", Button("Vorschau schließen", Close)) });
            foreach (RibbonPageGroup g in page.Groups) foreach (var link in g.ItemLinks) ribbon.Items.Add(link.Item);
            ribbon.Pages.Add(page);
        }

        static RibbonPageGroup Group(string name, string text, params BarItem[] items)
        {
            var group = new RibbonPageGroup(text) { Name = name };
            foreach (var item in items) group.ItemLinks.Add(item);
            return group;
        }

        BarItem Button(string caption, Action action)
        {
            var item = new BarButtonItem { Caption = caption };
            item.ItemClick += (s, e) => { if (viewer != null) action(); };
            return item;
        }

        BarItem Button(string caption, PrintingSystemCommand command, Action<PrintingSystemBase> action)
        {
            var item = Button(caption, () => { if (viewer.PrintingSystem?.PageCount > 0) action(viewer.PrintingSystem); });
            commandItems[command] = item;
            return item;
        }

        static void Export(PrintingSystemBase ps)
        {
            using (var dlg = new SaveFileDialog { Filter = "Textdatei (*.txt)|*.txt", FileName = "Bericht.txt" })
                if (dlg.ShowDialog() == DialogResult.OK) ps.ExportToText(dlg.FileName);
        }

        /// <summary>Closes the preview: empties the viewer.</summary>
        void Close()
        {
            viewer.DocumentSource = null;
        }

        void ShowCommands(object sender, EventArgs e)
        {
            foreach (var pair in commandItems)
                pair.Value.Visibility = viewer?.PrintingSystem == null || viewer.PrintingSystem.IsVisible(pair.Key) ? BarItemVisibility.Always : BarItemVisibility.Never;
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
