// Plain stand-in for the DevExpress PDF viewer, written for this project (KassenbuchII): it renders no
// PDF; it shows which document and which page the help form opened.
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace DevExpress.XtraPdfViewer
{
    public class PdfViewer : Control
    {
        string documentFilePath;
        int currentPageNumber = 1;

        public PdfViewer()
        {
            BackColor = Color.White;
            SetStyle(ControlStyles.ResizeRedraw, true);
        }

        public string DocumentFilePath { get => documentFilePath; set { documentFilePath = value; Invalidate(); } }
        public int CurrentPageNumber { get => currentPageNumber; set { currentPageNumber = value; Invalidate(); } }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            string text = string.IsNullOrEmpty(documentFilePath) ? "Kein Dokument geöffnet"
                : string.Format("{0}\n{1}\n\nSeite {2}{3}", Path.GetFileName(documentFilePath), documentFilePath, currentPageNumber,
                                File.Exists(documentFilePath) ? "" : "\n(Datei nicht gefunden)");
            TextRenderer.DrawText(e.Graphics, text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.WordBreak);
        }
    }
}
