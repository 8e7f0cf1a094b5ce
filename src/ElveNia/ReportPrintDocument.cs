using System;
using System.Drawing.Printing;

using Microsoft.Reporting.WinForms;

namespace PrintReport
{
    /// <summary>
    /// Druckt die Seiten, die der LocalReport rendert (Hochformat)
    /// </summary>
    public class ReportPrintDocument : PrintDocument
    {
        private LocalReport report;
        private int page;

        public ReportPrintDocument(LocalReport report)
        {
            this.report = report;
            DocumentName = report.DisplayName;
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            page = 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            // Mono's printer Graphics draws in points, whatever its PageUnit says; the page is laid
            // out in hundredths of an inch, as on .NET.
            if (Type.GetType("Mono.Runtime") != null)
                e.Graphics.ScaleTransform(0.72f, 0.72f);
            int pages = report.RenderPage(e.Graphics, e.MarginBounds, page++);
            e.HasMorePages = page < pages;
        }
    }
}

namespace PrintReportLandscape
{
    /// <summary>
    /// Druckt die Seiten, die der LocalReport rendert (Querformat)
    /// </summary>
    public class ReportPrintDocument : PrintReport.ReportPrintDocument
    {
        public ReportPrintDocument(LocalReport report) : base(report)
        {
            DefaultPageSettings.Landscape = true;
        }
    }
}
