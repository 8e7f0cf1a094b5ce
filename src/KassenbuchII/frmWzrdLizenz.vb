Namespace KassenbuchII
''' <summary>
''' Leere Hülle (Lizenzierung), bis das Issue "KassenbuchII: the missing dialogs" den Dialog schreibt.
''' </summary>
Public Class frmWzrdLizenz
    Inherits DevExpress.XtraEditors.XtraForm

    Friend Enum LicenseValidationCode
        Unbekannt
    End Enum

    Friend Shared Function GetKeyHashFor(ByVal key As String) As String
        Return Nothing
    End Function

    Friend Shared Function getXMLResponseFromWebService(ByVal keyHash As String, ByRef success As Boolean) As String
        Return Nothing
    End Function

    Friend Shared Function getResultFromXML(ByVal xml As String) As String
        Return Nothing
    End Function
End Class
End Namespace
