Namespace KassenbuchII
''' <summary>
''' Leere Hülle, bis das Issue "KassenbuchII: reports" den Bericht schreibt.
''' </summary>
Public Class ReportKontoübersicht
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Sub setHeaderFooter(kb As Kassenbuch, gDaten As Geschäftsdaten, dtVon As Date, dtBis As Date)
    End Sub

    Public Sub setDatenquelle(reportKB As Kassenbuch, dtVon As Date, dtBis As Date)
    End Sub

    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
    End Sub
End Class
End Namespace
