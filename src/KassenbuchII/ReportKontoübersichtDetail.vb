' Builds a DevExpress detail report of booking accounts for one cash book and a date range.
' setDatenquelle loads receipts and bookings, binds one distinct account list as the main data
' source and binds a joined, date-filtered booking list to the subreport, then fills the
' grand-total cells through setTotals. For each account row, the subreport's BeforePrint hands the
' subreport that account number and tax rate, plus the totals parsed back from the cell text.
' setDatenquelle must therefore run before the document is created, and setHeaderFooter also
' builds the cost-centre legend from the list held on Form1.
Imports DevExpress.XtraReports.UI

Namespace KassenbuchII
Public Class ReportKontoübersichtDetail

    Private Sub XrSubreport1_BeforePrint(sender As Object, e As System.Drawing.Printing.PrintEventArgs) Handles XrSubreport1.BeforePrint
        'Parameter setzen 
        CType(CType(sender, XRSubreport).ReportSource, SubreportKontoübersichtDetail).BKontoNr.Value = Convert.ToString(GetCurrentColumnValue("BuchungskontoNr"))
        CType(CType(sender, XRSubreport).ReportSource, SubreportKontoübersichtDetail).Steuersatz.Value = Convert.ToDouble(GetCurrentColumnValue("Steuersatz"))

        ' The totals are read back from the cell text that setTotals wrote in "n2" format, so CDbl
        ' parses them under the current culture, and the cells must be filled before printing.
        CType(CType(sender, XRSubreport).ReportSource, SubreportKontoübersichtDetail).EinnahmeTotal.Value = CDbl(TableCellEinnahmeTotal.Text)
        CType(CType(sender, XRSubreport).ReportSource, SubreportKontoübersichtDetail).AusgabeTotal.Value = CDbl(TableCellAusgabeTotal.Text)
    End Sub


    Public Sub setHeaderFooter(ByVal kb As Kassenbuch, ByVal gDaten As Geschäftsdaten, ByVal dtVon As Date, ByVal dtBis As Date)
        lblKassenbuch.Text = String.Format("Detail-Buchungskontoübersicht für {0}", kb.Name)
        lblDate.Text = String.Format("vom {0} bis {1}", dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblFooter.Text = String.Format("{0} vom {1} bis {2}", kb.Name, dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblErstelldatum.Text = String.Format("Erstelldatum: {0}", Today.Date.ToString("dd.MMM.yyyy"))
        lblKundendaten.Text = gDaten.ToString
        createKStLegende(Form1._CurrListOfKStellen)
    End Sub

    ''' <summary>
    ''' Summing over an empty list leaves both totals at 0, shown as "0.00"; months with income
    ''' 100.5 and 20 give "120.50".
    ''' </summary>
    Public Sub setTotals(ByVal listOfMon As IEnumerable(Of Monatsübersicht))
        Dim EinnahmeSum As Double
        Dim AusgabeSum As Double
        For Each mon In listOfMon
            EinnahmeSum += mon.Einnahme
            AusgabeSum += mon.Ausgabe
        Next
        TableCellEinnahmeTotal.Text = EinnahmeSum.ToString("n2")
        TableCellAusgabeTotal.Text = AusgabeSum.ToString("n2")
    End Sub

    Public Sub setDatenquelle(ByVal reportKB As Kassenbuch, ByVal dtVon As Date, ByVal dtBis As Date)

        Dim listOfBelege = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        Dim listOfBuchungen = ListOfBuchung.loadFromDB(reportKB.KBNummer)

        ' Sorting happens before Distinct, which keeps the first occurrence of each account as
        ' KontoComparer judges duplicates, so the main rows come out ordered by account number.
        Dim uniqueKontoList As IEnumerable(Of Konto) = listOfBuchungen.OrderBy(Function(buch) buch.BuchungskontoNr).Select(Function(buch) New Konto With {.BuchungskontoNr = buch.BuchungskontoNr,
                                                                                                                                                         .Bezeichnung = buch.Bezeichnung,
                                                                                                                                                         .Steuersatz = buch.Steuersatz}).Distinct(New KontoComparer())
        ' This is an inner join, so bookings without a matching receipt are dropped; the date
        ' bounds are inclusive and deleted bookings are excluded.
        Dim listOfMon As IEnumerable(Of Monatsübersicht) = listOfBuchungen.Join(listOfBelege, Function(buch) buch.Belegnummer, Function(bel) bel.Belegnummer, Function(buch, bel) New With {.buch = buch, .bel = bel}) _
            .Where(Function(b) b.bel.Belegdatum >= dtVon AndAlso b.bel.Belegdatum <= dtBis AndAlso b.buch.Geloescht = False) _
            .Select(Function(b) New Monatsübersicht With {.KBBelegnummer = b.bel.KBBelegnummer,
                    .BuchungskontoNr = b.buch.BuchungskontoNr,
                     .Belegdatum = b.bel.Belegdatum,
                     .Einnahme = b.buch.Einnahme,
                     .Ausgabe = b.buch.Ausgabe,
                     .Kontonummer = b.buch.Kontonummer,
                     .Steuersatz = b.buch.Steuersatz,
                     .KStName = Form1._CurrListOfKStellen.getNameFromKStNr(b.buch.KStNummer)})


        XrTableDetail.BeginInit()
        DataSource = uniqueKontoList

        ' The subreport receives the deferred query itself, so it is evaluated again when the
        ' subreport renders, separately from the ToList in setTotals.
        CType(XrSubreport1.ReportSource, XtraReport).DataSource = listOfMon

        XrTableDetail.AdjustSize()
        XrTableDetail.EndInit()

        setTotals(listOfMon.ToList)

    End Sub

    Friend Sub setBelegformat(ByVal kb As Kassenbuch)
        If kb IsNot Nothing Then
            CType(XrSubreport1.ReportSource, SubreportKontoübersichtDetail).Format.Value = kb.getBelegformatForReport
        End If
    End Sub

    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
        ' CreateDocument generates the pages after the viewer is attached, using whatever data
        ' sources were set beforehand.
        dv.DocumentSource = Me
        CreateDocument()
    End Sub

    Private Sub createKStLegende(ByVal listofkst As ListOfKostenstelle)
        ' With at most one cost centre the legend is hidden entirely.
        If listofkst.Count <= 1 Then
            XrTableKStLegende.Visible = False
        Else
            XrTableKStLegende.BeginInit()
            For Each kst In listofkst
                ' The default cost centre gets no legend row; every other one gets a two-cell row
                ' whose widths are copied from the template cells.
                If Not kst.isDefaultKSt Then
                    Dim row As New XRTableRow
                    XrTableKStLegende.Rows.Add(row)
                    Dim RowIndex As Integer = XrTableKStLegende.Rows.Count - 1
                    For CellIndex As Integer = 0 To 1
                        Dim Cell As New XRTableCell
                        XrTableKStLegende.Rows(RowIndex).Cells.Add(Cell)
                    Next
                    XrTableKStLegende.Rows(RowIndex).Cells(0).WidthF = cellKStNr.WidthF
                    XrTableKStLegende.Rows(RowIndex).Cells(0).Text = kst.Name
                    XrTableKStLegende.Rows(RowIndex).Cells(1).WidthF = cellKStName.WidthF
                    XrTableKStLegende.Rows(RowIndex).Cells(1).Text = kst.IDNummer
                End If
            Next
            XrTableKStLegende.AdjustSize()
            XrTableKStLegende.EndInit()
        End If
    End Sub

End Class
End Namespace
