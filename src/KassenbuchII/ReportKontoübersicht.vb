Imports DevExpress.XtraReports.UI
Namespace KassenbuchII
''' <summary>
''' The labels must be filled by setHeaderFooter and the rows by setDatenquelle before
''' showPrintPreview, because CreateDocument renders whatever labels and DataSource the report holds
''' at that moment.
''' </summary>
Public Class ReportKontoübersicht

    Public Sub setHeaderFooter(kb As Kassenbuch, gDaten As Geschäftsdaten, dtVon As Date, dtBis As Date)
        lblKassenbuch.Text = String.Format("Buchungskontoübersicht für {0}", kb.Name)
        ' The "dd.MMM.yyyy" format takes the month abbreviation from the current culture and drops
        ' any time of day.
        lblDate.Text = String.Format("vom {0} bis {1}", dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblFooter.Text = String.Format("{0} vom {1} bis {2}", kb.Name, dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        ' The creation date is the day the report is built, independent of the chosen range.
        lblErstelldatum.Text = String.Format("Erstelldatum: {0}", Today.Date.ToString("dd.MMM.yyyy"))
        lblKundendaten.Text = gDaten.ToString
    End Sub

    ''' <summary>
    ''' Builds one row per Buchungskonto-Nr. and MwSt-Satz from the bookings that are not deleted,
    ''' joined to their receipts; both ends of the date range are included, and it uses the receipt
    ''' date. Receipts count only distinct numbers above zero.
    ''' </summary>
    Public Sub setDatenquelle(reportKB As Kassenbuch, dtVon As Date, dtBis As Date)
        ' Both lists hold all receipts and bookings of the cash book, and the query below filters
        ' them in memory.
        Dim belege As ListOfBeleg = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        Dim buchungen As ListOfBuchung = ListOfBuchung.loadFromDB(reportKB.KBNummer)
        Dim listOfKonten As ListOfKontoübersicht = New ListOfKontoübersicht()

        ' Because of the inner join, a booking whose Belegnummer has no matching receipt is left
        ' out. For example, a group with three bookings on receipts with KBBelegnummer 4, 4 and 0
        ' gives AnzahlBuchungen 3 and AnzahlBelege 1.
        Dim abfrage = From buch In buchungen
                      Join bel In belege On buch.Belegnummer Equals bel.Belegnummer
                      Where Not buch.Geloescht AndAlso bel.Belegdatum >= dtVon AndAlso bel.Belegdatum <= dtBis
                      Group By buch.BuchungskontoNr, buch.Steuersatz Into g = Group
                      Order By BuchungskontoNr, Steuersatz
                      Select New Kontoübersicht With {
                          .BuchungskontoNr = BuchungskontoNr,
                          .Steuersatz = Steuersatz,
                          .AnzahlBelege = g.Where(Function(x) x.bel.KBBelegnummer > 0).Select(Function(x) x.bel.KBBelegnummer).Distinct.Count,
                          .AnzahlBuchungen = g.Count,
                          .Einnahmen = g.Sum(Function(x) x.buch.Einnahme),
                          .Ausgaben = g.Sum(Function(x) x.buch.Ausgabe),
                          .Umsatzsteuer = g.Sum(Function(x) x.buch.UmsatzSt),
                          .Vorsteuer = g.Sum(Function(x) x.buch.VorSt)}
        ' AddRange enumerates the deferred query here, so the rows reflect the lists as they were
        ' loaded above.
        listOfKonten.AddRange(abfrage)

        ' The layout update of the detail table is held back between BeginInit and EndInit, while
        ' the new DataSource is set and AdjustSize resizes the table.
        XrTableDetail.BeginInit()
        DataSource = listOfKonten
        XrTableDetail.AdjustSize()
        XrTableDetail.EndInit()
    End Sub

    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
        ' The viewer is bound to this report first, and CreateDocument then builds the pages from
        ' the current data.
        dv.DocumentSource = Me
        CreateDocument()
    End Sub

End Class
End Namespace
