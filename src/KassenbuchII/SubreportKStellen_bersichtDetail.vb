Namespace KassenbuchII
''' <summary>
''' Leere Hülle, bis das Issue "KassenbuchII: reports" den Bericht schreibt.
''' </summary>
Public Class SubreportKStellenübersichtDetail
    Inherits DevExpress.XtraReports.UI.XtraReport

    Friend KStName As New DevExpress.XtraReports.Parameters.Parameter
    Friend EinnahmeTotal As New DevExpress.XtraReports.Parameters.Parameter
    Friend AusgabeTotal As New DevExpress.XtraReports.Parameters.Parameter
    Friend Format As New DevExpress.XtraReports.Parameters.Parameter
End Class
End Namespace
