Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Kassenbuch löschen), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmKBLöschen
    Inherits DevExpress.XtraEditors.XtraForm

End Class
End Namespace
