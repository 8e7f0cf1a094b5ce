// Plain stand-in for the DevExpress report renderer, written for this project (KassenbuchII). It lays
// a report's bands out as text pages: a grid of character cells, one line per table row or label
// line, columns taken from the controls' positions and the cells' weights. The detail band prints once
// per row of the DataSource (filtered by FilterString, sorted by SortFields), bound texts are formatted
// by their format strings, calculated fields and formatting rules are evaluated with GridExpression,
// summaries sum the bound field (Running Page: the rows on the page; otherwise all rows), and a
// subreport prints after its BeforePrint, with the current row's values, where it stands in its band.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using DevExpress.XtraGrid;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraReports.UI
{
    /// <summary>Laid-out lines of one band (or subreport), placed later on a page.</summary>
    internal sealed class Block
    {
        public readonly List<PageRun> Runs = new List<PageRun>();
        public int Height;

        public void Add(Block b, int line, int col)
        {
            foreach (var r in b.Runs) { r.Line += line; r.Col += col; Runs.Add(r); }
            Height = Math.Max(Height, line + b.Height);
        }
        public void Append(Block b) => Add(b, Height, 0);
    }

    /// <summary>How a control prints, handed down to the controls it holds.</summary>
    internal struct Look
    {
        public Font Font;
        public Color Back;
        public TextAlignment Align;
    }

    /// <summary>Lays out one report: its rows, fields, summaries and bands.</summary>
    internal sealed class ReportWriter
    {
        /// <summary>A character cell is 6 by 17 hundredths of an inch.</summary>
        internal const float CharWidth = 6f, LineHeight = 17f;

        readonly XtraReport report;
        readonly float unit;
        readonly Dictionary<XRLabel, double[]> sums = new Dictionary<XRLabel, double[]>();
        internal object Row;

        internal ReportWriter(XtraReport report)
        {
            this.report = report;
            unit = report.ReportUnit == ReportUnit.TenthsOfAMillimeter ? 100f / 254f : report.ReportUnit == ReportUnit.Pixels ? 100f / 96f : 1f;
            foreach (var band in report.Bands) CollectSummaries(band);
        }

        void CollectSummaries(XRControl c)
        {
            if (c is XRLabel l && l.Summary != null && l.Summary.Running != SummaryRunning.None && l.DataBindings["Text"] != null) sums[l] = new double[2];
            foreach (var child in Children(c)) CollectSummaries(child);
        }

        static IEnumerable<XRControl> Children(XRControl c)
        {
            foreach (var child in c.Controls) yield return child;
            if (c is XRTable t) foreach (var row in t.Rows) yield return row;
            if (c is XRTableRow r) foreach (var cell in r.Cells) yield return cell;
        }

        int Cols(float x) => (int)Math.Round(x * unit / CharWidth);
        int Lines(float y) => (int)Math.Round(y * unit / LineHeight);
        T Band<T>() where T : Band => report.Bands.OfType<T>().FirstOrDefault();

        /// <summary>The value of a parameter ([Parameters.Name]), a calculated field or a property of the row.</summary>
        internal object Value(object row, string name)
        {
            if (name.StartsWith("Parameters.", StringComparison.Ordinal)) return report.Parameters[name.Substring(11)]?.Value;
            foreach (var f in report.CalculatedFields) if (f.Name == name) return Evaluate(f.Expression, row);
            if (row == null) return null;
            return TypeDescriptor.GetProperties(row).Find(name, true)?.GetValue(row);
        }

        object Evaluate(string expression, object row) =>
            string.IsNullOrWhiteSpace(expression) ? null : GridExpression.Evaluate(expression, n => Value(row, n));

        /// <summary>The rows of the DataSource that meet FilterString, in the order of the detail band's SortFields.</summary>
        internal List<object> Rows()
        {
            var source = report.DataSource is IListSource ls ? ls.GetList() : report.DataSource as IEnumerable;
            var rows = source == null || source is string ? new List<object>() : source.Cast<object>().ToList();
            if (!string.IsNullOrWhiteSpace(report.FilterString))
                rows = rows.Where(r => GridExpression.IsTrue(Evaluate(report.FilterString, r))).ToList();
            var detail = Band<DetailBand>();
            if (detail == null || detail.SortFields.Count == 0) return rows;
            IOrderedEnumerable<object> sorted = null;
            foreach (var f in detail.SortFields)
            {
                Func<object, object> key = r => Value(r, f.FieldName);
                bool desc = f.SortOrder == XRColumnSortOrder.Descending;
                sorted = sorted == null ? (desc ? rows.OrderByDescending(key, Comparer<object>.Default) : rows.OrderBy(key, Comparer<object>.Default))
                                        : (desc ? sorted.ThenByDescending(key, Comparer<object>.Default) : sorted.ThenBy(key, Comparer<object>.Default));
            }
            return sorted.ToList();
        }

        /// <summary>Adds a printed row to the summaries; a null value adds nothing.</summary>
        internal void Accumulate(object row)
        {
            foreach (var s in sums)
            {
                var v = Value(row, s.Key.DataBindings["Text"].DataMember);
                if (v == null || v is DBNull) continue;
                double d = Convert.ToDouble(v, CultureInfo.CurrentCulture);
                s.Value[0] += d;
                s.Value[1] += d;
            }
        }

        internal void ResetPage() { foreach (var s in sums.Values) s[1] = 0; }

        static string Format(object v, string format)
        {
            if (v == null || v is DBNull) return "";
            return string.IsNullOrEmpty(format) ? Convert.ToString(v, CultureInfo.CurrentCulture) : string.Format(CultureInfo.CurrentCulture, format, v);
        }

        string TextOf(XRControl c)
        {
            var binding = c.DataBindings["Text"];
            if (binding == null) return c.Text;
            if (c is XRLabel l && sums.TryGetValue(l, out var sum))
                return Format(sum[l.Summary.Running == SummaryRunning.Page ? 1 : 0], string.IsNullOrEmpty(l.Summary.FormatString) ? binding.FormatString : l.Summary.FormatString);
            return Format(Value(Row, binding.DataMember), binding.FormatString);
        }

        Look LookOf(XRControl c, Look parent)
        {
            var look = parent;
            if (c.Font != null) look.Font = c.Font;
            foreach (var rule in c.FormattingRules)
                if (rule.Formatting.Font != null && GridExpression.IsTrue(Evaluate(rule.Condition, Row))) look.Font = rule.Formatting.Font;
            if (!c.BackColor.IsEmpty && c.BackColor.A != 0) look.Back = c.BackColor;
            if (c.HasTextAlignment) look.Align = c.TextAlignment;
            return look;
        }

        static bool Printing(XRControl c)
        {
            if (!c.Visible) return false;
            var e = new PrintEventArgs();
            c.OnBeforePrint(e);
            return !e.Cancel;
        }

        /// <summary>The band's controls by their position; a control that grows pushes down the controls below it.</summary>
        internal Block Render(XRControl band, Look look)
        {
            var block = new Block();
            if (band == null || !Printing(band)) return block;
            look = LookOf(band, look);
            var grown = new List<KeyValuePair<float, int>>();
            foreach (var c in band.Controls.OrderBy(c => c.LocationFloat.Y).ToList())
            {
                if (!Printing(c)) continue;
                var b = RenderControl(c, LookOf(c, look));
                int line = Lines(c.LocationFloat.Y) + grown.Where(g => g.Key <= c.LocationFloat.Y + 0.5f).Sum(g => g.Value);
                block.Add(b, line, Cols(c.LocationFloat.X));
                int designed = Math.Max(1, Lines(c.HeightF));
                if (b.Height > designed) grown.Add(new KeyValuePair<float, int>(c.LocationFloat.Y + c.HeightF, b.Height - designed));
            }
            return block;
        }

        Block RenderControl(XRControl c, Look look)
        {
            if (c is XRSubreport sub)
                return sub.ReportSource == null ? new Block() : new ReportWriter(sub.ReportSource).RenderAll(look);
            if (c is XRTable table)
            {
                var block = new Block();
                foreach (var row in table.Rows)
                    if (Printing(row)) block.Append(RenderRow(row, LookOf(row, look), table.WidthF));
                return block;
            }
            return Text(c is XRPageInfo ? "" : TextOf(c), Cols(c.WidthF), look, c is XRPageInfo);
        }

        Block RenderRow(XRTableRow row, Look look, float width)
        {
            var block = new Block();
            double total = row.Cells.Sum(cell => cell.Weight), before = 0;
            foreach (var cell in row.Cells)
            {
                int from = Cols((float)(width * before / total)), to = Cols((float)(width * (before + cell.Weight) / total));
                before += cell.Weight;
                if (Printing(cell)) block.Add(Text(TextOf(cell), to - from, LookOf(cell, look), false), 0, from);
            }
            block.Height = Math.Max(block.Height, 1);
            return block;
        }

        /// <summary>A text wrapped into lines of the given width, aligned as the control says.</summary>
        static Block Text(string text, int width, Look look, bool pageInfo)
        {
            var block = new Block();
            var lines = new List<string>();
            foreach (var paragraph in (text ?? "").Replace("\r\n", "\n").Split('\n'))
            {
                var s = paragraph;
                while (width > 0 && s.Length > width)
                {
                    int cut = s.LastIndexOf(' ', width);
                    if (cut <= 0) cut = width;
                    lines.Add(s.Substring(0, cut).TrimEnd());
                    s = s.Substring(cut).TrimStart();
                }
                lines.Add(s);
            }
            var name = look.Align.ToString();
            var align = name.EndsWith("Right") ? StringAlignment.Far : name.EndsWith("Center") ? StringAlignment.Center : StringAlignment.Near;
            for (int i = 0; i < lines.Count; i++)
                block.Runs.Add(new PageRun { Line = i, Width = width, Text = lines[i], Align = align, Style = look.Font?.Style ?? FontStyle.Regular, Back = look.Back, PageInfo = pageInfo });
            block.Height = lines.Count;
            return block;
        }

        /// <summary>A subreport: its report header, a detail band per row, its report footer.</summary>
        Block RenderAll(Look look)
        {
            var e = new PrintEventArgs();
            report.OnBeforePrint(e);
            if (e.Cancel) return new Block();
            var outer = report.Writer;
            report.Writer = this;
            try
            {
                look = LookOf(report, look);
                var rows = Rows();
                var block = Render(Band<ReportHeaderBand>(), look);
                foreach (var row in rows)
                {
                    Row = row;
                    block.Append(Render(Band<DetailBand>(), look));
                    Accumulate(row);
                }
                block.Append(Render(Band<ReportFooterBand>(), look));
                return block;
            }
            finally { report.Writer = outer; }
        }

        /// <summary>
        /// The pages: margins bands in the margins of every page, the report header on the first
        /// page, the page header on each, detail bands after it, and the report footer last. A band
        /// that does not fit starts a new page; one taller than a page is split.
        /// </summary>
        internal static void CreateDocument(XtraReport report)
        {
            var w = new ReportWriter(report);
            var pages = new List<PrintedPage>();
            int cols = w.Cols(report.PageWidth), lines = w.Lines(report.PageHeight);
            int left = w.Cols(report.Margins.Left), top = w.Lines(report.Margins.Top), bottom = lines - w.Lines(report.Margins.Bottom);
            var e = new PrintEventArgs();
            report.OnBeforePrint(e);
            report.Writer = w;
            try
            {
                var look = w.LookOf(report, new Look { Align = TextAlignment.TopLeft });
                PrintedPage page = null;
                int line = 0, bodyStart = 0;
                Action<Block> place = null;
                Action newPage = () =>
                {
                    page = new PrintedPage();
                    pages.Add(page);
                    line = top;
                    w.ResetPage();
                    var header = w.Render(w.Band<PageHeaderBand>(), look);
                    if (pages.Count == 1) header = Stack(w.Render(w.Band<ReportHeaderBand>(), look), header);
                    place(header);
                    bodyStart = line;
                };
                place = b =>
                {
                    if (page != null && line > bodyStart && line + b.Height > bottom && b.Height <= bottom - top) newPage();
                    var byLine = b.Runs.ToLookup(r => r.Line);
                    for (int i = 0; i < b.Height; i++)
                    {
                        if (line >= bottom && line > bodyStart) newPage();
                        foreach (var r in byLine[i]) { r.Line = line; r.Col += left; page.Runs.Add(r); }
                        line++;
                    }
                };
                if (!e.Cancel)
                {
                    var rows = w.Rows();
                    newPage();
                    foreach (var row in rows)
                    {
                        w.Row = row;
                        place(w.Render(w.Band<DetailBand>(), look));
                        w.Accumulate(row);
                    }
                    place(w.Render(w.Band<ReportFooterBand>(), look));
                }
                for (int i = 0; i < pages.Count; i++)
                {
                    var margins = new Block();
                    margins.Add(w.Render(w.Band<TopMarginBand>(), look), 0, left);
                    margins.Add(w.Render(w.Band<BottomMarginBand>(), look), bottom, left);
                    pages[i].Runs.AddRange(margins.Runs);
                    foreach (var r in pages[i].Runs)
                        if (r.PageInfo) r.Text = string.Format(CultureInfo.CurrentCulture, "Seite {0} von {1}", i + 1, pages.Count);
                }
            }
            finally { report.Writer = null; }
            report.PrintingSystem.SetPages(pages, cols, lines, new SizeF(report.PageWidth * w.unit, report.PageHeight * w.unit));
        }

        static Block Stack(Block a, Block b) { a.Append(b); return a; }
    }
}
