Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Hilfe), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmHilfePDF
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents PdfViewer1 As New DevExpress.XtraPdfViewer.PdfViewer
End Class
End Namespace
