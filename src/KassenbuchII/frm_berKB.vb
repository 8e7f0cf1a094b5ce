Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Über das Kassenbuch), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmÜberKB
    Inherits DevExpress.XtraEditors.XtraForm

End Class
End Namespace
