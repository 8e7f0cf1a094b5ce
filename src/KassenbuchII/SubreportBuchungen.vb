Imports DevExpress.XtraReports.UI
Namespace KassenbuchII
''' <summary>
''' Lists the bookings of one master row of a detail report, with their sums and their share of the
''' report totals (EinnahmeTotal, AusgabeTotal). The subreports name the master row's parameters, the
''' filter on them and the third column.
''' </summary>
Public Class SubreportBuchungen

    ''' <summary>
    ''' The master report sets Format to the cash book's Belegnummer expression (setBelegformat), so the
    ''' number column follows it from the next print on.
    ''' </summary>
    Private Sub SubreportBuchungen_BeforePrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles MyBase.BeforePrint
        CalculatedField1.Expression = Convert.ToString(Format.Value)
    End Sub

    Protected Sub setSpalte(kopf As String, feld As String)
        XrCellSpalteKopf.Text = kopf
        XrCellSpalte.DataBindings.Add(New XRBinding("Text", Nothing, feld))
    End Sub

End Class
End Namespace
