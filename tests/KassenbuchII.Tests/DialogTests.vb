Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports KassenbuchII
Imports Xunit

''' <summary>
''' Die Dialoge, die Form1 öffnet, jeweils über ihren Knopf im Hauptfenster: Kassenbuch anlegen,
''' ändern und löschen, Buchungskonto anlegen und ändern, Monatsabschluss, Lizenzierung gegen den
''' Platzhalter des Lizenzservers, Hilfe und "Über".
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Substring match, so a test can check a message by a short distinctive part of its text.
    ''' </summary>
    Private Shared Function gezeigt(ByVal text As String) As Boolean
        Return Dialoge.Gezeigt.Any(Function(t) t.Contains(text))
    End Function

    <Fact>
    Public Sub Neues_Kassenbuch_nimmt_Startnummer_und_Länge_aus_der_ersten_Belegnummer()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = hauptfenster()
                  Dim beispiel As String = Nothing
                  ' Each argument to antworte answers one dialog, in the order the dialogs open
                  ' during the action that follows.
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmKBSpeichern)
                                       w.txtName.Text = "Kasse 2024"
                                       w.dteAnfangsdatum.EditValue = #1/1/2024#
                                       w.dteEnddatum.EditValue = #12/31/2024#
                                       w.spnAnfangsbestand.EditValue = 150.5D
                                       ' The first receipt number "0007" sets Startnummer 7 and
                                       ' LängeBelegnummer 4, because leading zeros count toward
                                       ' the length. The sample uses the current year, not the
                                       ' start date.
                                       w.txtErsteBelegnummer.Text = "0007"
                                       w.cmbBelegformat.EditValue = "{Jahr}-{Nr}"
                                       beispiel = w.lblBelegformatSample.Text
                                       w.btnSpeichern.PerformClick()
                                   End Sub)
                  ' Saving adds the book, selects it in cmbKassenbuch, makes it Form1's current
                  ' book and shows it as the only row of GridView2.
                  f.btnKBanlegen.PerformClick()

                  Assert.Equal(Today.Year & "-0007", beispiel)
                  Dim kb = ListOfKassenbuch.loadFromDB.Single
                  Assert.Equal({"Kasse 2024", "150,5", "7", "4", "{Jahr}-{Nr}"}, {kb.Name, kb.Anfangsbestand.ToString, kb.Startnummer.ToString, kb.LängeBelegnummer.ToString, kb.Belegformat})
                  Assert.Equal("Kasse 2024", f.cmbKassenbuch.EditValue)
                  Assert.Equal(kb.KBNummer, f._CurrKB.KBNummer)
                  Assert.Equal(1, f.GridView2.RowCount)
              End Sub)
    End Sub

    <Fact>
    Public Sub Kassenbuch_ändern_lehnt_den_Namen_eines_anderen_ab_und_verschiebt_die_Belegnummern()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch("Kasse A")
                  buche(kb, #3/5/2024#, "Verkauf", 19, 119, 0)
                  buche(kb, #3/6/2024#, "Verkauf", 19, 59.5, 0)
                  neuesKassenbuch("Kasse B")
                  Dim f = hauptfenster()
                  ' The grid is refilled before focusing row 0, so the change dialog opens for
                  ' Kasse A.
                  ListOfKassenbuch.fillGridFromDT()
                  f.GridView2.FocusedRowHandle = 0
                  Dialoge.Gezeigt.Clear()
                  ' The first save uses the other book's name and is refused with a message, which
                  ' Dialoge.mit(OK) answers. The second save keeps the own name with start number
                  ' "010" and is accepted.
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmKBSpeichern)
                                       w.txtName.Text = "Kasse B"
                                       w.btnSpeichern.PerformClick()
                                       w.txtName.Text = "Kasse A"
                                       w.txtErsteBelegnummer.Text = "010"
                                       w.btnSpeichern.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK))
                  f.btnKBÄndern.PerformClick()

                  Assert.True(gezeigt("'Kasse B' existiert bereits"))
                  Assert.Equal(10, ListOfKassenbuch.loadFromDB()(0).Startnummer)
                  ' The two existing receipts are renumbered from the new start number, becoming
                  ' 10 and 11.
                  Assert.Equal({10, 11}, ListOfBeleg.loadFromDB(kb.KBNummer).Select(Function(b) b.KBBelegnummer.Value))
                  Assert.Equal(10, f._CurrKB.Startnummer)
              End Sub)
    End Sub

    <Fact>
    Public Sub Kassenbuch_löschen_lässt_ein_Kassenbuch_mit_Belegen_stehen()
        aufUI(Sub()
                  neueDatenbank()
                  neuesKassenbuch("Kasse A")
                  buche(neuesKassenbuch("Kasse B"), #3/5/2024#, "Verkauf", 19, 119, 0)
                  Dim f = hauptfenster()
                  ListOfKassenbuch.fillGridFromDT()
                  ' Row 1 is Kasse B, which the delete dialog then shows preselected.
                  f.GridView2.FocusedRowHandle = 1
                  Dim vorgewählt As String = Nothing
                  Dialoge.Gezeigt.Clear()
                  ' The first OK answers a dialog shown before frmKBLöschen. The last OK answers
                  ' the refusal, because Kasse B has receipts. Choosing index 0 then deletes Kasse
                  ' A, so Kasse B remains and stays current.
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK),
                                   Sub(d)
                                       Dim w = DirectCast(d, frmKBLöschen)
                                       vorgewählt = CStr(w.cmbKassenbuch.EditValue)
                                       w.btnLöschen.PerformClick()
                                       w.cmbKassenbuch.SelectedIndex = 0
                                       w.btnLöschen.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK))
                  f.btnKBLöschen.PerformClick()

                  Assert.Equal("Kasse B", vorgewählt)
                  Assert.True(gezeigt("'Kasse B' enthält Belege"))
                  Assert.Equal({"Kasse B"}, ListOfKassenbuch.loadFromDB.Select(Function(kb) kb.Name))
                  Assert.Equal("Kasse B", f._CurrKB.Name)
                  Assert.Equal("Kasse B", f.cmbKassenbuch.EditValue)
              End Sub)
    End Sub

    <Fact>
    Public Sub Buchungskonto_anlegen_und_ändern_mit_Kostenstelle_und_geprüftem_MwSt_Satz()
        aufUI(Sub()
                  neueDatenbank()
                  Call New ListOfKostenstelle().Add("Laden", "K1")
                  Dim f = hauptfenster()
                  f.RibbonControl1.SelectedPage = f.rpBuchungskonto
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmKontoSpeichern)
                                       w.txtBezeichnung.Text = "Wareneinkauf"
                                       w.cmbMwStSatz.EditValue = 7.0
                                       w.txtBuchungskontoNr.Text = "3300"
                                       w.glkKStIDNummer.EditValue = "K1"
                                       w.btnSpeichern.PerformClick()
                                   End Sub)
                  f.btnKontoanlegen.PerformClick()
                  ' A second account, 3400 at 19 %, is added directly so that the later change to
                  ' 19 %/3400 collides with it.
                  f._CurrListOfKontos.Add("Wareneinkauf", 19, "3400", 1)

                  ' Skip(1) drops the key column. The stored values are text, rate, account number
                  ' and cost centre number, here 2 for the cost centre created above.
                  Assert.Equal({"Wareneinkauf", "7", "3300", "2"}, Datenbank.retrieveDT("Select * From Konto Where Kontonummer=1").Rows(0).ItemArray.Skip(1).Select(Function(o) o.ToString))
                  Assert.Contains(CType(f.repGridLookupBez.DataSource, ListOfKonto), Function(k) k.BuchungskontoNr = "3300")

                  f.GridView3.FocusedRowHandle = 0
                  Dim kstName As String = Nothing
                  Dialoge.Gezeigt.Clear()
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmKontoSpeichern)
                                       kstName = CStr(w.glkKStName.EditValue)
                                       ' "-5" is refused as not a number of at least 0. 19 with
                                       ' 3400 is refused as an existing account. "16,5" is parsed
                                       ' with a decimal comma and saved; the two OK answers close
                                       ' the two refusal messages.
                                       w.cmbMwStSatz.EditValue = "-5"
                                       w.btnSpeichern.PerformClick()
                                       w.cmbMwStSatz.EditValue = "19"
                                       w.txtBuchungskontoNr.Text = "3400"
                                       w.btnSpeichern.PerformClick()
                                       w.cmbMwStSatz.EditValue = "16,5"
                                       w.btnSpeichern.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.OK))
                  f.btnKontoändern.PerformClick()

                  Assert.Equal("Laden", kstName)
                  Assert.True(gezeigt("Zahl ab 0"))
                  Assert.True(gezeigt("existiert bereits"))
                  Assert.Equal({"Wareneinkauf", "16,5", "3400", "2"}, Datenbank.retrieveDT("Select * From Konto Where Kontonummer=1").Rows(0).ItemArray.Skip(1).Select(Function(o) o.ToString))
              End Sub)
    End Sub

    <Fact>
    Public Sub Monatsabschluss_schließt_den_angezeigten_Monat_und_lässt_sich_zurücknehmen()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch()
                  ' One booking in November and one in December; the test expects the window to
                  ' show December, the book's last month.
                  buche(kb, #11/20/2024#, "Verkauf", 19, 119, 0)
                  buche(kb, #12/5/2024#, "Verkauf", 19, 59.5, 0)
                  Dim f = hauptfenster()
                  Dim text As String = Nothing
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmWzrdMonatsabschluss)
                                       text = w.lblMonatsabschluss.Text
                                       w.btnAbschließen.PerformClick()
                                   End Sub)
                  f.btnAbschließen.PerformClick()

                  Assert.Contains("Dezember 2024", text)
                  Assert.Contains("letzte Monat", text)
                  ' Only the December receipt is closed, and the booking grid for that month
                  ' becomes read-only.
                  Assert.Equal({False, True}, ListOfBeleg.loadFromDB(kb.KBNummer).Select(Function(b) b.Abgeschlossen))
                  Assert.False(f.GridView1.OptionsBehavior.Editable)

                  ' Yes confirms undoing the closing, after which both receipts are open again and
                  ' the grid is editable.
                  Dialoge.antworte(Dialoge.mit(DialogResult.Yes))
                  f.btnAbschließenRückgängig.PerformClick()
                  Assert.Equal({False, False}, ListOfBeleg.loadFromDB(kb.KBNummer).Select(Function(b) b.Abgeschlossen))
                  Assert.True(f.GridView1.OptionsBehavior.Editable)
              End Sub)
    End Sub

    ''' <summary>
    ''' Startet den Platzhalter stubs/Lizenzserver auf einem freien Port und richtet
    ''' frmWzrdLizenz.WebServiceUrl darauf; gibt den Prozess zurück.
    ''' </summary>
    Private Shared Function lizenzserver() As Process
        ' Binding to port 0 lets the system choose a free port; the listener is stopped at once so
        ' the stub server can bind to that port.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        ' Climbs five directories from the test output folder to reach the stub script.
        Dim skript = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/Lizenzserver/lizenzserver.py"))
        ' Needs python3 on the PATH; UseShellExecute False starts the interpreter directly with
        ' the script path and port as arguments.
        Dim p = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" {1}", skript, port)) With {.UseShellExecute = False})
        frmWzrdLizenz.WebServiceUrl = String.Format("http://localhost:{0}/Lizenz/Pruefen", port)
        Dim erreicht As Boolean
        ' Polls up to 50 times, 100 ms apart (about 5 s), until the web service call reports that
        ' the server answered; if it never does, the function still returns the process.
        For i = 1 To 50
            frmWzrdLizenz.getXMLResponseFromWebService("", erreicht)
            If erreicht Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return p
    End Function

    <Fact>
    Public Sub Lizenzierung_ein_Schlüssel_wird_abgelehnt_und_nichts_gespeichert()
        ' Disposing the Process object does not end the server, which is why it is killed
        ' explicitly after the test body.
        Using server = lizenzserver()
            aufUI(Sub()
                      neueDatenbank()
                      Dim f = hauptfenster()
                      Dialoge.Gezeigt.Clear()
                      Dialoge.antworte(Sub(d)
                                           Dim w = DirectCast(d, frmWzrdLizenz)
                                           w.txtName.Text = "Muster Bäckerei GmbH"
                                           ' The stub rejects this key with reason
                                           ' SchlüsselUnbekannt; cancelling afterwards must leave
                                           ' the stored name and licence at the test version
                                           ' values.
                                           w.txtLizenz.Text = "ABCD-1234-EFGH-5678"
                                           w.btnPrüfen.PerformClick()
                                           w.btnAbbrechen.PerformClick()
                                       End Sub, Dialoge.mit(DialogResult.OK))
                      f.btnLizenz.PerformClick()

                      Assert.True(gezeigt("Grund: SchlüsselUnbekannt"))
                      Dim gd = Geschäftsdaten.getGDaten
                      Assert.Equal({Geschäftsdaten.NameOfTestversion, Geschäftsdaten.LicKeyForTestversion}, {gd.Name, gd.Lizenz})
                      Assert.True(f._CurrGDaten.isTestversion)
                  End Sub)
            server.Kill()
        End Using
    End Sub

    <Fact>
    Public Sub Lizenzprüfung_beim_Start_setzt_auf_die_Testversion_zurück_ohne_Server_nur_wenn_nie_bestätigt()
        Using server = lizenzserver()
            aufUI(Sub()
                      neueDatenbank()
                      Dim gd = Geschäftsdaten.getGDaten
                      ' Stores a licensed name with its matching checksum, so the database looks
                      ' like a licensed installation before the start-up check.
                      gd.updateFirmierung(New Geschäftsdaten With {.Name = "Muster Bäckerei GmbH", .Lizenz = "ABCD-1234-EFGH-5678", .ChecksumName = Geschäftsdaten.getChecksumFromEntity("Muster Bäckerei GmbH")})
                      Dim f = hauptfenster()
                      ' checkLicense is a private instance method, so it is reached through
                      ' reflection.
                      Dim checkLicense = GetType(Form1).GetMethod("checkLicense", BindingFlags.NonPublic Or BindingFlags.Instance)
                      Dialoge.Gezeigt.Clear()
                      Dialoge.antworte(Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.OK))
                      Global.My.MySettings.Default.hasValidLicense = True
                      ' With the server rejecting the key, the check shows the reason and clears
                      ' hasValidLicense.
                      checkLicense.Invoke(f, Nothing)
                      Assert.True(gezeigt("Grund: SchlüsselUnbekannt"))
                      Assert.False(Global.My.MySettings.Default.hasValidLicense)

                      ' Ohne Antwort des Servers bleibt eine bestätigte Lizenz, eine nie bestätigte nicht.
                      server.Kill()
                      ' Waiting for the exit makes sure the server no longer answers before the
                      ' next check.
                      server.WaitForExit()
                      Global.My.MySettings.Default.hasValidLicense = True
                      Dialoge.Gezeigt.Clear()
                      ' Without a server answer, a licence that was confirmed earlier stays valid
                      ' with no message. One never confirmed (setting False) leads to the "no
                      ' valid key" message.
                      checkLicense.Invoke(f, Nothing)
                      Assert.Empty(Dialoge.Gezeigt)
                      Assert.True(Global.My.MySettings.Default.hasValidLicense)
                      Global.My.MySettings.Default.hasValidLicense = False
                      checkLicense.Invoke(f, Nothing)
                      Assert.True(gezeigt("keinen gültigen Lizenzschlüssel"))
                      ' Leaves the shared user setting at True, the value it had at the start of
                      ' this part.
                      Global.My.MySettings.Default.hasValidLicense = True
                  End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Eine_Antwort_ohne_Ergebnis_gilt_als_Ablehnung()
        ' Empty text, non-XML and an empty Result element all count as rejection "2"; only a
        ' filled Result value is returned as it is.
        Assert.Equal("2", frmWzrdLizenz.getResultFromXML(""))
        Assert.Equal("2", frmWzrdLizenz.getResultFromXML("<html>Wartung</html>"))
        Assert.Equal("2", frmWzrdLizenz.getResultFromXML("<LicenseValidation><Result></Result></LicenseValidation>"))
        Assert.Equal("1", frmWzrdLizenz.getResultFromXML("<LicenseValidation><Result>1</Result></LicenseValidation>"))
    End Sub

    ''' <summary>
    ''' Der Programmordner ist unter xunit die Schattenkopie der Assembly; die Hilfe liegt dort wie neben der exe.
    ''' </summary>
    <Fact>
    Public Sub Hilfe_öffnet_die_Seite_der_gewählten_Registerkarte()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = hauptfenster()
                  ' The help PDF is copied into the application directory if missing, since the
                  ' help window loads it from there.
                  Dim ziel = Path.Combine(Global.My.MyProject.Application.Info.DirectoryPath, "Kassenbuch-Hilfe.pdf")
                  If Not File.Exists(ziel) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Kassenbuch-Hilfe.pdf"), ziel)
                  ' With the settings tab selected, the help opens at page 24.
                  f.RibbonControl1.SelectedPage = f.rpEinstellungen
                  f.btnKBHilfe.PerformClick()
                  Dim hilfe = Global.My.MyProject.Forms.frmHilfePDF
                  Assert.True(hilfe.Visible)
                  Assert.Equal(24, hilfe.PdfViewer1.CurrentPageNumber)
                  ' Counts page objects with a regex; \b keeps "/Type /Pages" from matching, so 24
                  ' means the page opened is the last one.
                  Assert.Equal(24, System.Text.RegularExpressions.Regex.Matches(File.ReadAllText(ziel), "/Type /Page\b").Count)
                  hilfe.Close()
              End Sub)
    End Sub

    <Fact>
    Public Sub Über_zeigt_Version_und_Testversion()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = hauptfenster()
                  Dim texte As String() = Nothing
                  Dialoge.antworte(Sub(d)
                                       Dim w = DirectCast(d, frmÜberKB)
                                       texte = {w.lblVersion.Text, w.lblLizenz.Text}
                                       w.btnOK.PerformClick()
                                   End Sub)
                  f.btnAboutKB.PerformClick()
                  ' A fresh database is the test version, so the licence label reads "Testversion"
                  ' rather than a licensee's name.
                  Assert.Equal({"Version: " & f.getProductVersion, "Testversion"}, texte)
              End Sub)
    End Sub
End Class
