Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Neues Kassenbuch / Kassenbuch ändern), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmKBSpeichern
    Inherits DevExpress.XtraEditors.XtraForm

    Friend Sub setFormKBText(ByVal text As String)
    End Sub
End Class
End Namespace
