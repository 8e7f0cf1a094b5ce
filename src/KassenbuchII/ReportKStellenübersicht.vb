' Fills a DevExpress report with per-cost-center totals of one cash book's bookings over a date
' range. Callers set the header and footer texts, build the data source, then attach the report to
' a document viewer and render it, all on the same report instance. Bookings are joined to their
' receipts and filtered by cost center, deletion flag and receipt date.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.Parameters
Namespace KassenbuchII
Public Class ReportKStellenübersicht

    Public Sub setHeaderFooter(kb As Kassenbuch, gDaten As Geschäftsdaten, dtVon As Date, dtBis As Date)
        lblKassenbuch.Text = String.Format("Kostenstellenübersicht für {0}", kb.Name)
        lblDate.Text = String.Format("vom {0} bis {1}", dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblFooter.Text = String.Format("{0} vom {1} bis {2}", kb.Name, dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblErstelldatum.Text = String.Format("Erstelldatum: {0}", Today.Date.ToString("dd.MMM.yyyy"))
        lblKundendaten.Text = gDaten.ToString
    End Sub

    Public Sub setDatenquelle(reportKB As Kassenbuch, dtVon As Date, dtBis As Date)
        Dim belege As ListOfBeleg = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        Dim buchungen As ListOfBuchung = ListOfBuchung.loadFromDB(reportKB.KBNummer)
        Dim kstList As ListOfKostenstelle = Form1._CurrListOfKStellen
        Dim listOfKsts As ListOfKStellenübersicht = New ListOfKStellenübersicht()

        ' Report rows follow the order this sort gives the cost center list.
        kstList.Sort()

        For Each kst In kstList
            ' Grouping on the constant 0 gathers all matches of one cost center into a single
            ' summary; receipts count distinct cash book receipt numbers above zero, bookings
            ' count only numeric booking numbers.
            Dim abfrage = From buch In buchungen
                          Join bel In belege On buch.Belegnummer Equals bel.Belegnummer
                          Where buch.KStNummer = kst.KStNummer And Not buch.Geloescht AndAlso bel.Belegdatum >= dtVon AndAlso bel.Belegdatum <= dtBis
                          Group By b = 0 Into g = Group
                          Select New KStellenübersicht With {
                              .Name = kst.Name,
                              .IDNummer = kst.IDNummer,
                              .AnzahlBelege = g.Where(Function(x) x.bel.KBBelegnummer > 0).Select(Function(x) x.bel.KBBelegnummer).Distinct.Count,
                              .AnzahlBuchungen = g.Count(Function(x) IsNumeric(x.buch.Buchungsnummer)),
                              .Einnahmen = g.Sum(Function(x) x.buch.Einnahme),
                              .Ausgaben = g.Sum(Function(x) x.buch.Ausgabe),
                              .Umsatzsteuer = g.Sum(Function(x) x.buch.UmsatzSt),
                              .Vorsteuer = g.Sum(Function(x) x.buch.VorSt)}
            ' A cost center without matches yields no group and is left out.
            If abfrage.Count = 1 Then
                listOfKsts.Add(abfrage.ToList.Single)
            End If
        Next

        XrTableDetail.BeginInit()
        DataSource = listOfKsts
        XrTableDetail.AdjustSize()
        XrTableDetail.EndInit()

    End Sub

    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
        dv.DocumentSource = Me
        ' Pages are generated only after the viewer has been given this report as its source.
        CreateDocument()
    End Sub

End Class
End Namespace
