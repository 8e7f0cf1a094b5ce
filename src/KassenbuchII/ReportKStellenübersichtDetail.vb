' Builds a DevExpress report with one row per cost centre, each row embedding a subreport of that
' cost centre's booking lines. setDatenquelle loads receipts and bookings, binds the cost centre
' list to this report and the joined booking rows to the subreport, then calls setTotals. When a
' subreport prints, BeforePrint copies the current cost centre name and the total cells into its
' parameters. Data and labels must therefore be set before showPrintPreview builds the document.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI

Namespace KassenbuchII
Public Class ReportKStellenübersichtDetail

    Private Sub XrSubreport1_BeforePrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles XrSubreport1.BeforePrint
        With DirectCast(sender, XRSubreport)
            DirectCast(.ReportSource, SubreportKStellenübersichtDetail).KStName.Value = Convert.ToString(Me.GetCurrentColumnValue("Name"))
            ' The totals are read back from the cell text that setTotals wrote in n2 format, so
            ' every cost centre's subreport gets the same overall sums.
            DirectCast(.ReportSource, SubreportKStellenübersichtDetail).EinnahmeTotal.Value = CDbl(TableCellEinnahmeTotal.Text)
            DirectCast(.ReportSource, SubreportKStellenübersichtDetail).AusgabeTotal.Value = CDbl(TableCellAusgabeTotal.Text)
        End With
    End Sub

    Public Sub setHeaderFooter(kb As Kassenbuch, gDaten As Geschäftsdaten, dtVon As DateTime, dtBis As DateTime)
        Me.lblKassenbuch.Text = $"Detail-Kostenstellenübersicht für {kb.Name}"
        ' The dd.MMM.yyyy pattern uses the current culture's abbreviated month names.
        Me.lblDate.Text = $"vom {dtVon.ToString("dd.MMM.yyyy")} bis {dtBis.ToString("dd.MMM.yyyy")}"
        Me.lblFooter.Text = $"{kb.Name} vom {dtVon.ToString("dd.MMM.yyyy")} bis {dtBis.ToString("dd.MMM.yyyy")}"
        Me.lblErstelldatum.Text = $"Erstelldatum: {Today.Date.ToString("dd.MMM.yyyy")}"
        Me.lblKundendaten.Text = gDaten.ToString()
    End Sub

    ''' <summary>
    ''' Sums income and expense over all given rows; an empty list writes zero to both cells.
    ''' </summary>
    Public Sub setTotals(listOfMon As IEnumerable(Of Monatsübersicht))
        Dim eTotal, aTotal As Double
        For Each mon As Monatsübersicht In listOfMon
            eTotal += mon.Einnahme
            aTotal += mon.Ausgabe
        Next
        Me.TableCellEinnahmeTotal.Text = eTotal.ToString("n2")
        Me.TableCellAusgabeTotal.Text = aTotal.ToString("n2")
    End Sub

    Public Sub setDatenquelle(reportKB As Kassenbuch, dtVon As DateTime, dtBis As DateTime)
        Dim listOfBelege As ListOfBeleg = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        Dim listOfBuchungen As ListOfBuchung = ListOfBuchung.loadFromDB(reportKB.KBNummer)

        ' In diesem Fall wird die Detailübersicht nach Kostenstellen ausgegeben: 
        Dim kstNummern = From buch As Buchung In listOfBuchungen Order By buch.KStNummer Select buch.KStNummer Distinct

        ' Keeps only cost centres whose number appears in at least one booking, including deleted
        ' bookings and bookings outside the date range.
        Dim testData4 =
                From kst As Kostenstelle In Form1._CurrListOfKStellen Where kstNummern.Contains(kst.KStNummer) Select kst

        ' The join drops bookings without a matching receipt; dates are compared inclusively at
        ' both ends. KStName takes the last matching cost centre name, and Last throws if no cost
        ' centre matches.
        Dim listOfMonatsübersicht =
                From buch In listOfBuchungen
                Join beleg In listOfBelege On buch.Belegnummer Equals beleg.Belegnummer
                Where beleg.Belegdatum >= dtVon AndAlso beleg.Belegdatum <= dtBis AndAlso buch.Geloescht = False
                Select (New Monatsübersicht With {.KBBelegnummer = beleg.KBBelegnummer,
                                                  .Belegdatum = beleg.Belegdatum,
                                                  .Einnahme = buch.Einnahme,
                                                  .Ausgabe = buch.Ausgabe,
                                                  .Kontonummer = buch.Kontonummer,
                                                  .Steuersatz = buch.Steuersatz,
                                                  .BuchungskontoNr = buch.BuchungskontoNr,
                                                  .KStName = (From kst In testData4 Where kst.KStNummer = buch.KStNummer Select kst.Name).ToList.Last})

        Me.XrTableDetail.BeginInit()
        DataSource = testData4
        DirectCast(Me.XrSubreport1.ReportSource, SubreportKStellenübersichtDetail).DataSource = listOfMonatsübersicht
        Me.XrTableDetail.AdjustSize()
        Me.XrTableDetail.EndInit()

        ' ToList runs the deferred query again, separately from the subreport's own enumeration.
        Me.setTotals(listOfMonatsübersicht.ToList)
    End Sub

    Friend Sub setBelegformat(kb As Kassenbuch)
        If kb IsNot Nothing Then
            ' Without a cash book, the format parameter keeps its current value.
            DirectCast(Me.XrSubreport1.ReportSource, SubreportKStellenübersichtDetail).Format.Value = kb.getBelegformatForReport
        End If
    End Sub

    ''' <summary>
    ''' Assigning the source and calling CreateDocument builds the pages from the current data
    ''' source and parameters.
    ''' </summary>
    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
        dv.DocumentSource = Me
        CreateDocument()
    End Sub

End Class
End Namespace
