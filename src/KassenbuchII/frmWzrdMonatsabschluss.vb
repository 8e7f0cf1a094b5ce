Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Monatsabschluss), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmWzrdMonatsabschluss
    Inherits DevExpress.XtraEditors.XtraForm

End Class
End Namespace
