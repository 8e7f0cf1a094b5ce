Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Neues Buchungskonto / Buchungskonto ändern), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmKontoSpeichern
    Inherits DevExpress.XtraEditors.XtraForm

    Friend Sub setFormKontoText(ByVal text As String)
    End Sub
End Class
End Namespace
