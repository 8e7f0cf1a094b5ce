Imports DevExpress.XtraReports.Parameters
Namespace KassenbuchII
''' <summary>
''' The bookings of one cost centre (the parameter KStName that ReportKStellenübersichtDetail sets for
''' each of its rows).
''' </summary>
Public Class SubreportKStellenübersichtDetail
    Inherits SubreportBuchungen

    Friend KStName As New Parameter With {.Name = "KStName", .Type = GetType(String), .Visible = False}

    Public Sub New()
        Parameters.Add(KStName)
        FilterString = "[KStName] == [Parameters.KStName]"
        setSpalte("Buchungskonto-Nr.", "BuchungskontoNr")
    End Sub
End Class
End Namespace
