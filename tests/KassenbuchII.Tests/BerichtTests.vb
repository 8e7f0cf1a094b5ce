Imports System.IO
Imports DevExpress.XtraPrinting.Preview
Imports KassenbuchII
Imports Xunit

''' <summary>
''' Die Seite "Berichte": jede Berichtsart aus Buchungen, die der Test einträgt, wie das Hauptfenster
''' sie zeigt (Berichtsart, Kassenbuch und Zeitraum gewählt, Bericht im eingebetteten Viewer).
''' </summary>
Public Class BerichtTests

    ''' <summary>
    ''' Kassenbuch 01.01.–31.03.2024 (Anfangsbestand 500, Belegformat "{Jahr}-{Nr}") mit der Kostenstelle
    ''' "Laden" und fünf Buchungen; die letzte ist gelöscht. Der Buchungsmonat des Hauptfensters ist der
    ''' März (das Ende des Kassenbuchs).
    ''' </summary>
    Private Function hauptfensterMitBuchungen() As Form1
        neueDatenbank()
        Dim ok As Boolean
        Call New ListOfKassenbuch().Add("Kasse 2024", #1/1/2024#, #3/31/2024#, 500, 1, "{Jahr}-{Nr}", 3, ok)
        Call New ListOfKostenstelle().Add("Laden", "K1")
        Global.My.MyProject.Forms.Form1._CurrKB = ListOfKassenbuch.loadFromDB().Single
        Dim belege = ListOfBeleg.loadFromDB(1), buchungen As New ListOfBuchung
        buchen(buchungen, belege, #2/12/2024#, 1, "Wareneinkauf", "3400", 19, 0, 238, 2)
        buchen(buchungen, belege, #3/5/2024#, 2, "Verkauf", "8400", 19, 119, 0, 2)
        buchen(buchungen, belege, #3/5/2024#, 2, "Verkauf ermäßigt", "8300", 7, 53.5, 0, 1)
        buchen(buchungen, belege, #3/20/2024#, 3, "Büromaterial", "4930", 19, 0, 59.5, 1)
        buchen(buchungen, belege, #3/25/2024#, 4, "Storniert", "8400", 19, 1000, 0, 2)
        buchungen.deleteAt(4)
        Return hauptfenster()
    End Function

    ''' <summary>Speichert eine Buchungszeile, wie "Alle speichern" eine neue Zeile des Buchungsgrids speichert.</summary>
    Private Sub buchen(buchungen As ListOfBuchung, belege As ListOfBeleg, datum As Date, belegNr As Integer, bez As String, bkNr As String, steuersatz As Double, ein As Double, aus As Double, kstNr As Integer)
        Dim zeile = Datenbank.retrieveDT("Select * From Beleg,Buchung,Kostenstelle Where 1=0").NewRow
        zeile("Belegdatum") = datum
        zeile("Buchungsdatum") = datum
        zeile("KBBelegnummer") = belegNr
        zeile("Bezeichnung") = bez
        zeile("BuchungskontoNr") = bkNr
        zeile("Steuersatz") = steuersatz
        zeile("Einnahme") = If(ein > 0, CObj(ein), DBNull.Value)
        zeile("Ausgabe") = If(aus > 0, CObj(aus), DBNull.Value)
        zeile("KStNummer") = kstNr
        buchungen.Add(zeile, belege)
    End Sub

    ''' <summary>Die Seiten des Berichts im Viewer der Seite "Berichte" als Textzeilen.</summary>
    Private Function bericht(f As Form1) As String()
        Dim datei = Path.GetTempFileName()
        f.GridControl1.Controls.OfType(Of DocumentViewer).Single.PrintingSystem.ExportToText(datei)
        Return File.ReadAllLines(datei)
    End Function

    Private Sub zeigt(zeilen As String(), ParamArray teile() As String)
        Assert.True(zeilen.Any(Function(z) teile.All(Function(t) z.Contains(t))), "keine Zeile mit " & String.Join(" | ", teile) & vbLf & String.Join(vbLf, zeilen.Where(Function(z) z.Trim <> "")))
    End Sub

    ''' <summary>
    ''' Beim Betreten der Seite zeigt sie die Monatsübersicht des Buchungsmonats (und bietet den
    ''' Monatsabschluss an): die gelöschte Buchung durchgestrichen und ohne Betrag in den Summen, die
    ''' Bestände ohne sie, die Testversion mit Wasserzeichen und ohne Druck und Export.
    ''' </summary>
    <Fact>
    Public Sub Monatsübersicht_des_Buchungsmonats()
        aufUI(Sub()
                  Dim f = hauptfensterMitBuchungen()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  Dim z = bericht(f)
                  Assert.Contains(Dialoge.Gezeigt, Function(s) s.Contains("Monat März 2024 abschließen"))
                  zeigt(z, "Monatsübersicht für Kasse 2024")
                  zeigt(z, "05", "2024-002", "Verkauf ermäßigt", "7,00", "53,50", "3,50", "8300", "Keine")
                  zeigt(z, "20", "2024-003", "Büromaterial", "59,50", "9,50", "4930")
                  zeigt(z, "S" & ChrW(&H336) & "t" & ChrW(&H336))
                  Assert.DoesNotContain(z, Function(s) s.Contains("Wareneinkauf"))
                  zeigt(z, "Summen in €:", "172,50", "59,50", "22,50", "9,50")
                  zeigt(z, "Anfangsbestand: 262,00", "Endbestand: 375,00")
                  zeigt(z, "---- Seite 1 von 1 ---- [Testversion / Druck nur in Vollversion]")
                  Assert.False(f.RibbonControl1.Pages("Berichte").Groups("Print").Enabled)
                  Assert.False(f.RibbonControl1.Pages("Berichte").Groups("Export").Enabled)
              End Sub)
    End Sub

    ''' <summary>Über zwei Seiten gehen die Summen der Monatsübersicht über den ganzen Monat.</summary>
    <Fact>
    Public Sub Monatsübersicht_über_zwei_Seiten()
        aufUI(Sub()
                  hauptfensterMitBuchungen()
                  Dim belege = ListOfBeleg.loadFromDB(1), buchungen As New ListOfBuchung
                  For i = 1 To 60
                      buchen(buchungen, belege, #3/1/2024#.AddDays(i Mod 28), 4 + i, "Kleinverkauf", "8400", 19, 10, 0, 1)
                  Next
                  Dim f = hauptfenster()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  Dim z = bericht(f)
                  zeigt(z, "---- Seite 2 von 2")
                  zeigt(z, "Summen in €:", "772,50", "59,50", "118,50", "9,50")
              End Sub)
    End Sub

    ''' <summary>
    ''' Eine Zeile je Buchungskonto und MwSt-Satz über den Zeitraum des Kassenbuchs; ein späteres
    ''' "von" lässt die Februarbuchung weg.
    ''' </summary>
    <Fact>
    Public Sub Buchungskontoübersicht_und_ein_anderer_Zeitraum()
        aufUI(Sub()
                  Dim f = hauptfensterMitBuchungen()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  f.cmbBerichtsart.EditValue = "Buchungskontoübersicht"
                  Assert.Equal(#1/1/2024#, CDate(f.dteReportVon.EditValue))
                  Dim z = bericht(f)
                  zeigt(z, "Buchungskontoübersicht für Kasse 2024")
                  zeigt(z, "vom 01.Jan.2024 bis " & #3/31/2024#.ToString("dd.MMM.yyyy"))
                  zeigt(z, "3400", "19,00", "1", "238,00", "38,00")
                  zeigt(z, "8400", "19,00", "1", "119,00", "19,00")
                  zeigt(z, "8300", "7,00", "53,50", "3,50")
                  zeigt(z, "Gesamtsumme", "4", "172,50", "297,50", "22,50", "47,50")
                  f.dteReportVon.EditValue = #3/1/2024#
                  z = bericht(f)
                  Assert.DoesNotContain(z, Function(s) s.Contains("3400"))
                  zeigt(z, "Gesamtsumme", "3", "172,50", "59,50", "22,50", "9,50")
              End Sub)
    End Sub

    ''' <summary>Je Buchungskonto seine Buchungen mit Belegnummer, Summe und Anteil an der Gesamtsumme.</summary>
    <Fact>
    Public Sub Buchungskontodetail()
        aufUI(Sub()
                  Dim f = hauptfensterMitBuchungen()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  f.cmbBerichtsart.EditValue = "Buchungskontodetail"
                  Dim z = bericht(f).Where(Function(s) s.Trim <> "").ToArray
                  Dim i = Array.FindIndex(z, Function(s) s.Contains("8400") AndAlso s.Contains("Verkauf"))
                  zeigt(z.Skip(i).Take(7).ToArray, "05.03.2024", "2024-002", "Laden", "19,00", "119,00")
                  zeigt(z.Skip(i).Take(7).ToArray, "Anteil an der Gesamtsumme in %", "68,99")
                  Assert.DoesNotContain(z, Function(s) s.Contains("1.000,00"))
                  zeigt(z, "Gesamtsumme", "172,50", "297,50")
              End Sub)
    End Sub

    ''' <summary>Eine Zeile je Kostenstelle mit Belegen, Buchungen und Beträgen, dazu die Gesamtsumme.</summary>
    <Fact>
    Public Sub Kostenstellenübersicht()
        aufUI(Sub()
                  Dim f = hauptfensterMitBuchungen()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  f.cmbBerichtsart.EditValue = "Kostenstellenübersicht"
                  Dim z = bericht(f)
                  zeigt(z, "Laden", "K1", "2", "119,00", "238,00", "19,00", "38,00")
                  zeigt(z, "Keine", "2", "53,50", "59,50", "3,50", "9,50")
                  zeigt(z, "Gesamtsumme", "4", "172,50", "297,50", "22,50", "47,50")
              End Sub)
    End Sub

    ''' <summary>Je Kostenstelle ihre Buchungen (ohne die gelöschte) mit Summe und Anteil.</summary>
    <Fact>
    Public Sub Kostenstellendetail()
        aufUI(Sub()
                  Dim f = hauptfensterMitBuchungen()
                  Dialoge.antworte(Dialoge.mit(DialogResult.No))
                  f.RibbonControl1.SelectedPage = f.rpBerichte
                  f.cmbBerichtsart.EditValue = "Kostenstellendetail"
                  Dim z = bericht(f).Where(Function(s) s.Trim <> "").ToArray
                  Dim i = Array.FindIndex(z, Function(s) s.Contains("Laden") AndAlso s.Contains("K1"))
                  Dim laden = z.Skip(i).Take(6).ToArray
                  zeigt(laden, "12.02.2024", "2024-001", "3400", "238,00")
                  zeigt(laden, "05.03.2024", "2024-002", "8400", "119,00")
                  zeigt(laden, "Summe", "119,00", "238,00")
                  zeigt(laden, "Anteil an der Gesamtsumme in %", "68,99", "80,00")
                  zeigt(z, "Gesamtsumme", "172,50", "297,50")
              End Sub)
    End Sub
End Class
