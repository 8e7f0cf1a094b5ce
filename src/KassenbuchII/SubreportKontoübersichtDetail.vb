Imports DevExpress.XtraReports.Parameters
Namespace KassenbuchII
''' <summary>
''' The bookings of one Buchungskonto-Nr. and MwSt-Satz (the parameters BKontoNr and Steuersatz that
''' ReportKontoübersichtDetail sets for each of its rows).
''' </summary>
Public Class SubreportKontoübersichtDetail
    Inherits SubreportBuchungen

    Friend BKontoNr As New Parameter With {.Name = "BKontoNr", .Type = GetType(String), .Visible = False}
    Friend Steuersatz As New Parameter With {.Name = "Steuersatz", .Type = GetType(Double), .Visible = False}

    Public Sub New()
        Parameters.AddRange(New Parameter() {BKontoNr, Steuersatz})
        FilterString = "Iif([BuchungskontoNr] == [Parameters.BKontoNr], [Steuersatz] == [Parameters.Steuersatz], False)"
        setSpalte("KSt-Name", "KStName")
    End Sub
End Class
End Namespace
