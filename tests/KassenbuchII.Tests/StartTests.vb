Imports KassenbuchII
Imports Xunit

''' <summary>
''' Der Programmstart: Form1 wird gezeigt wie von My.Application (Load, dann Shown).
''' </summary>
Public Class StartTests

    Private Shared Function zeige() As Form1
        ' Clearing the default instance makes the next access create a new Form1, as at program
        ' start.
        Global.My.MyProject.Forms.Form1 = Nothing
        Dim f As Form1 = Global.My.MyProject.Forms.Form1
        f.Show()
        ' Show runs Load, but Shown is only posted, so DoEvents processes it and the start dialogs
        ' it opens before returning.
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub Neue_Datenbank_zeigt_den_Startassistenten_und_fragt_dann_nach_einem_Kassenbuch()
        aufUI(Sub()
                  neueDatenbank()
                  Dialoge.Gezeigt.Clear()
                  ' The first Fertigstellen with only the tax number must be refused with a
                  ' message about mandatory fields, which the queued OK closes; the action then
                  ' fills the rest and finishes.
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmWzrdStart)
                                       w.txtSteuerNr.Text = "12/345/67890"
                                       w.btnFertigstellen.PerformClick()
                                       w.txtStrasse.Text = "Hauptstraße 1"
                                       w.txtOrt.Text = "12345 Musterstadt"
                                       w.txtUmstID.Text = "DE123456789"
                                       w.txtName.Text = "Muster Bäckerei GmbH"
                                       w.btnFertigstellen.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.No))
                  Dim f = zeige()

                  Assert.Contains(Dialoge.Gezeigt, Function(t) t.StartsWith("Assistent für den ersten Start"))
                  Assert.Contains(Dialoge.Gezeigt, Function(t) t.Contains("Pflichtfelder"))
                  Assert.Contains(Dialoge.Gezeigt, Function(t) t.StartsWith("Fehlendes Kassenbuch"))
                  Dim gd = Geschäftsdaten.getGDaten
                  Assert.Equal({"Muster Bäckerei GmbH", "Hauptstraße 1", "12/345/67890", Geschäftsdaten.LicKeyForTestversion}, {gd.Name, gd.Strasse, gd.Steuernummer, gd.Lizenz})
                  Assert.True(f._CurrGDaten.isCompleted)
              End Sub)
    End Sub

    <Fact>
    Public Sub Geschützte_Datenbank_fragt_zuerst_nach_dem_Passwort_und_weist_ein_falsches_ab()
        aufUI(Sub()
                  neueDatenbank("geheim")
                  ' With the connection closed and no password in memory, the start must ask for
                  ' the password first.
                  Datenbank.closeConn()
                  Geschäftsdaten.UnhashedPasswort = Nothing
                  Dialoge.Gezeigt.Clear()
                  Dialoge.antworte(Sub(d)
                                       Dim p = DirectCast(d, frmPasswort)
                                       p.txtPasswort.Text = "falsch"
                                       p.btnOK.PerformClick()
                                       p.txtPasswort.Text = "geheim"
                                       p.btnOK.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.Cancel), Dialoge.mit(DialogResult.No))
                  Dim f = zeige()

                  Assert.StartsWith("Passwort", Dialoge.Gezeigt(0))
                  Assert.Contains("nicht korrekt", Dialoge.Gezeigt(1))
                  Assert.StartsWith("Assistent", Dialoge.Gezeigt(2))
                  Assert.Equal("geheim", Geschäftsdaten.UnhashedPasswort)
                  Assert.Equal(Geschäftsdaten.NameOfTestversion, f._CurrGDaten.Name)
              End Sub)
    End Sub

    <Fact>
    Public Sub Abbrechen_der_Passwortabfrage_beendet_das_Programm_ohne_Rückfrage()
        aufUI(Sub()
                  neueDatenbank("geheim")
                  Datenbank.closeConn()
                  Dialoge.Gezeigt.Clear()
                  ' Cancel closes the password dialog; the No stays queued for a closing question
                  ' that must not appear.
                  Dialoge.antworte(Dialoge.mit(DialogResult.Cancel), Dialoge.mit(DialogResult.No))
                  Dim f = zeige()

                  Assert.StartsWith("Passwort", Dialoge.Gezeigt(0))
                  Assert.DoesNotContain(Dialoge.Gezeigt, Function(t) t.StartsWith("Programm beenden"))
                  Assert.True(Geschäftsdaten.AllowFormClosing)
                  Assert.True(f.IsDisposed)
              End Sub)
    End Sub
End Class
