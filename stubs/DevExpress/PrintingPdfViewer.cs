// Replacement of DevExpress written for this project (KassenbuchII): the PDF viewer of the help form
// (compile surface; the plain stand-in is issue 6).
using System.Windows.Forms;

namespace DevExpress.XtraPdfViewer
{
    public class PdfViewer : Control
    {
        public string DocumentFilePath { get; set; }
        public int CurrentPageNumber { get; set; } = 1;
    }
}
