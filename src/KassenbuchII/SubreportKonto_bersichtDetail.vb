Namespace KassenbuchII
''' <summary>
''' Leere Hülle, bis das Issue "KassenbuchII: reports" den Bericht schreibt.
''' </summary>
Public Class SubreportKontoübersichtDetail
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend BKontoNr As New DevExpress.XtraReports.Parameters.Parameter
    Friend Steuersatz As New DevExpress.XtraReports.Parameters.Parameter
    Friend EinnahmeTotal As New DevExpress.XtraReports.Parameters.Parameter
    Friend AusgabeTotal As New DevExpress.XtraReports.Parameters.Parameter
    Friend Format As New DevExpress.XtraReports.Parameters.Parameter
End Class
End Namespace
