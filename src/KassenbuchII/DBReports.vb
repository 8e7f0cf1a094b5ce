' Builds a DevExpress monthly overview report for one cash book. It fills the header and footer
' labels, the opening and closing balances, and a cost center legend. It joins the book's bookings
' with its receipts inside a date range to form the detail rows, sets the receipt number format
' expression and shows the report in a document viewer. setHeaderFooter builds the legend from the
' cost center list held on Form1.
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Templates
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Namespace KassenbuchII
Partial Public Class ReportMonatsübersicht
    Inherits DevExpress.XtraReports.UI.XtraReport

    Public Sub setHeaderFooter(kb As Kassenbuch, gDaten As Geschäftsdaten, dtVon As Date, dtBis As Date)
        lblKassenbuch.Text = String.Format("Monatsübersicht für {0}", kb.Name)
        lblDate.Text = String.Format("vom {0} bis {1}", dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblFooter.Text = String.Format("{0} vom {1} bis {2}", kb.Name, dtVon.ToString("dd.MMM.yyyy"), dtBis.ToString("dd.MMM.yyyy"))
        lblErstelldatum.Text = String.Format("Erstelldatum: {0}", Today.Date.ToString("dd.MMM.yyyy"))
        lblKundendaten.Text = gDaten.ToString
        createKStLegende(Form1._CurrListOfKStellen)
    End Sub
    Public Sub setBestände(kb As Kassenbuch, dtVon As Date, dtBis As Date)
        XrTblCellBestand1.Text = String.Format("Anfangsbestand: {0}", kb.saldo(dtVon).ToString("n2"))
        ' The balance is read one day after dtBis, so bookings dated on dtBis itself count toward
        ' the closing balance.
        XrTblCellBestand2.Text = String.Format("Endbestand: {0}", kb.saldo(dtBis.AddDays(1)).ToString("n2"))
    End Sub
    Public Sub setDatenquelle(reportKB As Kassenbuch, dtVon As Date, dtBis As Date)
        Dim listBeleg As ListOfBeleg = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        Dim listBuchung As ListOfBuchung = ListOfBuchung.loadFromDB(reportKB.KBNummer)
        ' Inner join on Belegnummer: bookings with no matching receipt are dropped. The date
        ' filter includes both dtVon and dtBis. Deleted bookings stay in the rows and carry the
        ' Geloescht flag.
        Dim listUebersicht As IEnumerable(Of Monatsübersicht) = (From buch As Buchung In listBuchung Join bel As Beleg In listBeleg On buch.Belegnummer Equals bel.Belegnummer Where bel.Belegdatum >= dtVon And bel.Belegdatum <= dtBis Select New Monatsübersicht With {.Belegdatum = bel.Belegdatum, _
                                        .KBBelegnummer = bel.KBBelegnummer, _
                                        .Bezeichnung = buch.Bezeichnung, _
                                        .Steuersatz = buch.Steuersatz, _
                                        .Einnahme = buch.Einnahme, _
                                        .Ausgabe = buch.Ausgabe, _
                                        .BuchungskontoNr = buch.BuchungskontoNr, _
                                        .KStName = Form1._CurrListOfKStellen.getNameFromKStNr(buch.KStNummer), _
                                        .Geloescht = buch.Geloescht})
        ' The data source is assigned and the table resized between BeginInit and EndInit, so the
        ' layout changes apply as one batch.
        XrTableDetail.BeginInit()
        Me.DataSource = listUebersicht
        XrTableDetail.AdjustSize()
        XrTableDetail.EndInit()
    End Sub
    Friend Sub setBelegformat(kb As Kassenbuch)
        If kb IsNot Nothing Then
            ' When kb is Nothing, the expression keeps its designed value.
            CalculatedField5.Expression = kb.getBelegformatForReport
        End If
    End Sub

    Public Sub showPrintPreview(dv As DevExpress.XtraPrinting.Preview.DocumentViewer, gDaten As Geschäftsdaten)
        dv.DocumentSource = Me
        ' Builds the pages after the viewer is bound, so the preview shows the current data and
        ' labels.
        CreateDocument()
    End Sub
    Private Sub createKStLegende(listOfKSt As ListOfKostenstelle)
        ' With zero or one cost center there is nothing to tell apart, so the legend is hidden.
        If listOfKSt.Count <= 1 Then
            Me.XrTableKStLegende.Visible = False
            Exit Sub
        End If
        XrTableKStLegende.BeginInit()
        For Each KSt As Kostenstelle In listOfKSt
            ' Rows are added only for cost centers that are not the default one.
            If Not KSt.isDefaultKSt Then
                Dim row As New XRTableRow
                XrTableKStLegende.Rows.Add(row)
                Dim index As Integer = XrTableKStLegende.Rows.Count - 1
                For i As Integer = 0 To 1
                    Dim cellhead As New XRTableCell
                    XrTableKStLegende.Rows(index).Cells.Add(cellhead)
                Next i
                ' The widths are copied from the header cells cellKStNr and cellKStName, so the
                ' new columns line up with the header.
                XrTableKStLegende.Rows(index).Cells(0).WidthF = cellKStNr.WidthF
                XrTableKStLegende.Rows(index).Cells(0).Text = KSt.Name
                XrTableKStLegende.Rows(index).Cells(1).WidthF = cellKStName.WidthF
                XrTableKStLegende.Rows(index).Cells(1).Text = KSt.IDNummer
            End If
        Next
        XrTableKStLegende.AdjustSize()
        XrTableKStLegende.EndInit()
    End Sub
End Class
End Namespace
