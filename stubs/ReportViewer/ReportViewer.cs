// Stand-in for the ReportViewer control (Microsoft.Reporting.WinForms), written for this project.
// The real control is a report renderer that lays data out by an .rdlc definition; none ships here.
// This plain stand-in needs no .rdlc: the viewer shows the report's parameters and the rows of each
// data source as plain tables, and LocalReport renders the same tables as pages for printing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public sealed class ReportParameter
    {
        public ReportParameter(string name, string value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; }
        public string Value { get; }
    }

    public sealed class ReportDataSource
    {
        public ReportDataSource() { }

        public ReportDataSource(string name, object value)
        {
            Name = name;
            Value = value;
        }

        public string Name { get; set; }
        /// <summary>A BindingSource, DataTable, DataView or other list whose rows the report shows.</summary>
        public object Value { get; set; }

        /// <summary>Column names and the rows' values of the bound list.</summary>
        internal void Read(out PropertyDescriptor[] columns, out List<object[]> rows)
        {
            IList list = Value == null ? new object[0] : ListBindingHelper.GetList(Value) as IList ?? new object[0];
            columns = ListBindingHelper.GetListItemProperties(list).Cast<PropertyDescriptor>()
                .Where(p => !typeof(IList).IsAssignableFrom(p.PropertyType)).ToArray();
            rows = new List<object[]>();
            foreach (object item in list)
            {
                PropertyDescriptor[] cols = columns;
                rows.Add(cols.Select(c => c.GetValue(item)).ToArray());
            }
        }
    }

    public sealed class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        public ReportDataSource this[string name]
        {
            get { return this.FirstOrDefault(d => d.Name == name); }
        }
    }

    public sealed class LocalReport
    {
        readonly List<ReportParameter> parameters = new List<ReportParameter>();

        /// <summary>Name of the report definition; the stand-in only shows it as the title.</summary>
        public string ReportEmbeddedResource { get; set; }

        public ReportDataSourceCollection DataSources { get; } = new ReportDataSourceCollection();

        /// <summary>Sets each parameter, replacing an earlier value of the same name.</summary>
        public void SetParameters(IEnumerable<ReportParameter> values)
        {
            foreach (ReportParameter p in values)
            {
                parameters.RemoveAll(q => q.Name == p.Name);
                parameters.Add(p);
            }
        }

        internal IList<ReportParameter> Parameters { get { return parameters; } }

        /// <summary>The report's name: the file name of ReportEmbeddedResource without namespace and extension.</summary>
        public string DisplayName
        {
            get
            {
                string[] parts = (ReportEmbeddedResource ?? "").Split('.');
                return parts.Length > 1 ? parts[parts.Length - 2] : parts[0];
            }
        }

        // The pages of the print under way: laid out at its first page, kept until its last.
        List<List<PageLine>> layout;

        /// <summary>
        /// Lays the report out on pages of the size of bounds (anew at page 0), draws page pageIndex
        /// (from 0) into bounds on g and returns the number of pages.
        /// </summary>
        public int RenderPage(Graphics g, Rectangle bounds, int pageIndex)
        {
            if (pageIndex == 0 || layout == null)
            {
                if (layout != null)
                    PageLayout.Dispose(layout);
                layout = PageLayout.Build(this, g, bounds);
            }
            int count = layout.Count;
            if (pageIndex < count)
                PageLayout.Draw(g, bounds, layout[pageIndex], pageIndex, count);
            if (pageIndex >= count - 1)
            {
                PageLayout.Dispose(layout);
                layout = null;
            }
            return count;
        }

        internal static string Format(object value)
        {
            if (value == null || value is DBNull)
                return "";
            if (value is DateTime)
            {
                DateTime d = (DateTime)value;
                return d.TimeOfDay == TimeSpan.Zero ? d.ToString("d") : d.ToString("g");
            }
            if (value is double || value is decimal || value is float)
                return Convert.ToDecimal(value).ToString("N2");
            return value.ToString();
        }

        /// <summary>A column is right-aligned when all its values are numbers.</summary>
        internal static bool IsNumber(List<object[]> rows, int column)
        {
            IEnumerable<object> values = rows.Select(r => r[column]).Where(v => v != null && !(v is DBNull));
            return values.Any() && values.All(v => v is decimal || v.GetType().IsPrimitive && !(v is bool) && !(v is char));
        }
    }

    /// <summary>One printed line: a text or a table row.</summary>
    sealed class PageLine
    {
        public string[] Cells;
        public float[] Widths;
        public bool[] Right;
        public Font Font;
        public bool Header;
    }

    static class PageLayout
    {
        const float BaseSize = 8f;

        public static List<List<PageLine>> Build(LocalReport report, Graphics g, Rectangle bounds)
        {
            List<PageLine> lines = new List<PageLine>();
            Font title = new Font(FontFamily.GenericSansSerif, 12f, FontStyle.Bold);
            Font heading = new Font(FontFamily.GenericSansSerif, 9f, FontStyle.Bold);
            lines.Add(Text(report.DisplayName, title, bounds.Width));
            AddTable(lines, g, bounds.Width, heading, "Parameter", new[] { "Parameter", "Wert" }, new[] { false, false },
                report.Parameters.SelectMany(p => (p.Value ?? "").Split('\n').Select((v, i) => new[] { i == 0 ? p.Name : "", v })).ToList());
            foreach (ReportDataSource source in report.DataSources)
            {
                PropertyDescriptor[] columns;
                List<object[]> rows;
                source.Read(out columns, out rows);
                // a single row (a receipt, the client) is laid out as one field a line
                if (rows.Count == 1)
                    AddTable(lines, g, bounds.Width, heading, source.Name + " (1)", new[] { "Feld", "Wert" }, new[] { false, false },
                        columns.Select((c, i) => new[] { c.Name, LocalReport.Format(rows[0][i]) }).ToList());
                else
                    AddTable(lines, g, bounds.Width, heading, source.Name + " (" + rows.Count + ")",
                        columns.Select(c => c.Name).ToArray(), columns.Select((c, i) => LocalReport.IsNumber(rows, i)).ToArray(),
                        rows.Select(r => r.Select(LocalReport.Format).ToArray()).ToList());
            }

            // Break the lines into pages; a table row that starts a page repeats its table's header.
            List<List<PageLine>> pages = new List<List<PageLine>> { new List<PageLine>() };
            float footer = heading.GetHeight(g) * 1.5f, y = 0;
            PageLine header = null;
            foreach (PageLine line in lines)
            {
                if (line.Widths == null || line.Header)
                    header = line.Widths == null ? null : line;
                float h = Height(line, g);
                if (y + h > bounds.Height - footer && pages[pages.Count - 1].Count > 0)
                {
                    pages.Add(new List<PageLine>());
                    y = 0;
                    if (header != null && header != line)
                    {
                        pages[pages.Count - 1].Add(header);
                        y += Height(header, g);
                    }
                }
                pages[pages.Count - 1].Add(line);
                y += h;
            }
            return pages;
        }

        static PageLine Text(string text, Font font, float width)
        {
            return new PageLine { Cells = new[] { text }, Font = font };
        }

        static void AddTable(List<PageLine> lines, Graphics g, float width, Font heading, string caption,
            string[] columns, bool[] right, List<string[]> rows)
        {
            lines.Add(Text(" ", heading, width));
            lines.Add(Text(caption, heading, width));
            if (columns.Length == 0)
                return;
            // Column widths from the widest text in the font it is drawn in (bold for the header); the
            // font shrinks (down to 30 %) until the table fits.
            Font probe = new Font(FontFamily.GenericSansSerif, BaseSize), bold = new Font(probe, FontStyle.Bold);
            float digit = g.MeasureString("0", probe).Width;
            float[] widths = columns.Select((c, i) => digit * 2 + Math.Max(g.MeasureString(c, bold).Width,
                rows.Count == 0 ? 0 : rows.Max(r => g.MeasureString(r[i], probe).Width))).ToArray();
            probe.Dispose();
            bold.Dispose();
            float scale = Math.Max(0.3f, Math.Min(1f, width / widths.Sum()));
            Font font = new Font(FontFamily.GenericSansSerif, BaseSize * scale);
            widths = widths.Select(w => w * scale).ToArray();
            lines.Add(new PageLine { Cells = columns, Widths = widths, Right = right, Font = new Font(font, FontStyle.Bold), Header = true });
            foreach (string[] row in rows)
                lines.Add(new PageLine { Cells = row, Widths = widths, Right = right, Font = font });
        }

        static float Height(PageLine line, Graphics g)
        {
            return line.Font.GetHeight(g) * 1.2f;
        }

        public static void Draw(Graphics g, Rectangle bounds, List<PageLine> page, int index, int count)
        {
            float y = bounds.Top;
            foreach (PageLine line in page)
            {
                float h = Height(line, g), x = bounds.Left;
                for (int i = 0; i < line.Cells.Length && x < bounds.Right; i++)
                {
                    float w = Math.Min(line.Widths == null ? bounds.Width : line.Widths[i], bounds.Right - x);
                    Text(g, line.Cells[i], line.Font, x, y, w - 2, line.Right != null && line.Right[i]);
                    x += w;
                }
                y += h;
            }
            using (Font font = new Font(FontFamily.GenericSansSerif, BaseSize))
                Text(g, "Seite " + (index + 1) + " von " + count, font, bounds.Left, bounds.Bottom - font.GetHeight(g), bounds.Width, true);
        }

        // Draws text from a point, shortened to the width; a layout rectangle or clip would be
        // misplaced on a printer's Graphics under libgdiplus.
        static void Text(Graphics g, string text, Font font, float x, float y, float width, bool right)
        {
            float w = g.MeasureString(text, font).Width;
            while (w > width && text.Length > 1)
            {
                text = text.Substring(0, Math.Max(1, Math.Min(text.Length - 2, (int)(text.Length * width / w)))) + "…";
                w = g.MeasureString(text, font).Width;
            }
            g.DrawString(text, font, Brushes.Black, right ? x + width - w : x, y);
        }

        public static void Dispose(List<List<PageLine>> pages)
        {
            foreach (Font f in pages.SelectMany(p => p).Select(l => l.Font).Distinct())
                f.Dispose();
        }
    }

    /// <summary>
    /// The viewer: the report's title, its parameters and each data source's rows as plain tables,
    /// one under the other in a scrolling panel.
    /// </summary>
    public class ReportViewer : UserControl
    {
        readonly FlowLayoutPanel panel = new FlowLayoutPanel
        {
            Dock = DockStyle.Fill, AutoScroll = true, FlowDirection = FlowDirection.TopDown, WrapContents = false, BackColor = Color.White
        };

        public ReportViewer()
        {
            Controls.Add(panel);
            panel.Resize += (s, e) => { foreach (Control c in panel.Controls) c.Width = Inner; };
        }

        public LocalReport LocalReport { get; } = new LocalReport();
        public bool ShowRefreshButton { get; set; }
        public bool ShowStopButton { get; set; }

        int Inner { get { return Math.Max(100, panel.ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 8); } }

        /// <summary>Shows the report anew from its current data sources and parameters.</summary>
        public void RefreshReport()
        {
            panel.SuspendLayout();
            foreach (Control c in panel.Controls.Cast<Control>().ToList())
                c.Dispose();
            panel.Controls.Clear();
            panel.Controls.Add(Caption(LocalReport.DisplayName, 12f));
            DataGridView parameters = Grid();
            parameters.Columns.Add("Parameter", "Parameter");
            parameters.Columns.Add("Wert", "Wert");
            parameters.Columns[1].DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            parameters.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells;
            foreach (ReportParameter p in LocalReport.Parameters)
                parameters.Rows.Add(p.Name, p.Value);
            Add(parameters, LocalReport.Parameters.Count);
            foreach (ReportDataSource source in LocalReport.DataSources)
            {
                PropertyDescriptor[] columns;
                List<object[]> rows;
                source.Read(out columns, out rows);
                panel.Controls.Add(Caption(source.Name + " (" + rows.Count + ")", 9f));
                DataGridView grid = Grid();
                for (int i = 0; i < columns.Length; i++)
                    grid.Columns[grid.Columns.Add(columns[i].Name, columns[i].Name)].DefaultCellStyle.Alignment =
                        LocalReport.IsNumber(rows, i) ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
                foreach (object[] row in rows)
                    grid.Rows.Add(row.Select(LocalReport.Format).ToArray());
                Add(grid, rows.Count);
            }
            panel.ResumeLayout();
        }

        Label Caption(string text, float size)
        {
            return new Label { Text = text, Font = new Font(Font.FontFamily, size, FontStyle.Bold), AutoSize = false, Width = Inner, Height = (int)(size * 2.5) };
        }

        static DataGridView Grid()
        {
            DataGridView grid = new DataGridView
            {
                ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells, BackgroundColor = Color.White
            };
            grid.DefaultCellStyle.SelectionBackColor = Color.White;
            grid.DefaultCellStyle.SelectionForeColor = Color.Black;
            return grid;
        }

        void Add(DataGridView grid, int rows)
        {
            grid.Width = Inner;
            grid.Height = Math.Min(420, grid.ColumnHeadersHeight + Math.Max(1, rows) * grid.RowTemplate.Height + SystemInformation.HorizontalScrollBarHeight + 4);
            panel.Controls.Add(grid);
        }
    }
}
