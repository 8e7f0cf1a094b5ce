Imports System.Data.SqlServerCe
Imports KassenbuchII
Imports Xunit

''' <summary>
''' Die Datenschicht (Kassenbuch, Beleg, Buchung, Konto, Kostenstelle und ihre Listen) über Datenbank
''' auf einer Datenbank aus dem mitgelieferten SQL.
''' </summary>
Public Class DatenTests

    ''' <summary>
    ''' Returns the first row of the query; an empty result makes Rows(0) throw, so callers must
    ''' query a row that exists.
    ''' </summary>
    Private Shared Function zeile(ByVal sql As String) As DataRow
        Return Datenbank.retrieveDT(sql).Rows(0)
    End Function

    <Fact>
    Public Sub Kassenbuch_anlegen_lehnt_einen_doppelten_Namen_ab()
        aufUI(Sub()
                  ' Each test starts from a fresh database, so the counts and generated keys
                  ' asserted below do not depend on earlier tests.
                  neueDatenbank()
                  Dim liste = ListOfKassenbuch.loadFromDB
                  Dim ok, doppelt, negativ, ohneNummer As Boolean
                  liste.Add("Kasse 2024", #1/1/2024#, #12/31/2024#, 150.5, 1, "{Jahr}-{Nr}", 3, ok)
                  ' The ok flags are filled by Add; only the first call succeeds, and the later
                  ' calls are rejected for a duplicate name, a negative opening balance and a
                  ' start number of 0.
                  liste.Add("Kasse 2024", #1/1/2025#, #12/31/2025#, 0, 1, "{Nr}", 3, doppelt)
                  ' Ein negativer Anfangsbestand und eine Startnummer unter 1 werden ebenso abgelehnt.
                  liste.Add("Kasse 2025", #1/1/2025#, #12/31/2025#, -10, 1, "{Nr}", 3, negativ)
                  liste.Add("Kasse 2026", #1/1/2026#, #12/31/2026#, 0, 0, "{Nr}", 3, ohneNummer)

                  Assert.True(ok)
                  Assert.False(doppelt)
                  Assert.False(negativ)
                  Assert.False(ohneNummer)
                  Dim kb = ListOfKassenbuch.loadFromDB().Single
                  ' The strings are compared in their formatted form, so the test expects a German
                  ' culture with a decimal comma and dd.MM.yyyy dates.
                  Assert.Equal({"Kasse 2024", "150,5", "1", "{Jahr}-{Nr}", "3", "31.12.2024"}, {kb.Name, kb.Anfangsbestand.ToString, kb.Startnummer.ToString, kb.Belegformat, kb.LängeBelegnummer.ToString, kb.Enddatum.ToShortDateString})
              End Sub)
    End Sub

    <Fact>
    Public Sub Buchungen_speichern_Beleg_und_Buchung_und_ergeben_den_Bestand()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch(bestand:=100)
                  buche(kb, #3/5/2024#, "Verkauf", 19, 119, 0)
                  buche(kb, #3/10/2024#, "Büromaterial", 19, 0, 23.8)
                  buche(kb, #3/10/2024#, "Porto", 0, 0, 5, kbBelegNr:=2)

                  Dim buchungen = ListOfBuchung.loadFromDB(kb.KBNummer)
                  Assert.Equal(3, buchungen.Count)
                  Assert.Equal(2, ListOfBeleg.loadFromDB(kb.KBNummer).Count)
                  ' Gross 119 at 19 % gives 119 − 119/1.19 = 19.0 output tax; gross 23.8 gives 3.8
                  ' input tax.
                  Assert.Equal({19.0, 3.8}, {buchungen(0).UmsatzSt, buchungen(1).VorSt})
                  ' Balance 100 + 119 − 23.8 − 5 = 190.2. On 6 March, only the 5 March sale has
                  ' counted, so the balance is 100 + 119 = 219.
                  Assert.Equal(190.2, kb.saldo, 2)
                  Assert.Equal(219.0, kb.saldo(#3/6/2024#), 2)
                  ' The postage line reuses receipt 2, so there are two receipts, and the next
                  ' number is 3.
                  Assert.Equal(3, kb.nextKBBelegNr)

                  ' Kann der neue Beleg nicht geschrieben werden (sein Kassenbuch gibt es nicht), bleibt
                  ' auch die Buchung weg, statt am letzten Beleg zu landen.
                  Dialoge.Gezeigt.Clear()
                  ' Two OK answers are queued for the error messages that the failed insert may
                  ' show.
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.OK))
                  ' Pointing Form1 at a cash book number that does not exist makes the receipt
                  ' insert fail.
                  Global.My.MyProject.Forms.Form1._CurrKB = New Kassenbuch With {.KBNummer = kb.KBNummer + 1}
                  buche(kb, #3/12/2024#, "Kaffee", 7, 0, 4)
                  Assert.Equal(3, ListOfBuchung.loadFromDB(kb.KBNummer).Count)
                  Assert.Contains(Dialoge.Gezeigt, Function(t) t.Contains("Beleg konnte nicht eingetragen werden"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Buchungszeile_ändern_schreibt_Betrag_und_Belegdatum()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch(bestand:=0)
                  buche(kb, #3/5/2024#, "Verkauf", 19, 119, 0)
                  ' The join yields a row with the receipt, booking and cost centre columns, the
                  ' shape the booking grid saves.
                  Dim row = zeile("Select * From Beleg,Buchung,Kostenstelle Where Buchung.Belegnummer=Beleg.Belegnummer and Buchung.KStNummer=Kostenstelle.KStNummer")
                  row("Einnahme") = 238
                  row("Belegdatum") = #3/4/2024#
                  Dim belege = ListOfBeleg.loadFromDB(kb.KBNummer)
                  Dim buchungen = ListOfBuchung.loadFromDB(kb.KBNummer)
                  ' The same changed row goes to both lists: the receipt list takes the receipt
                  ' date and the booking list takes the amount.
                  belege.updateAt(belege.getIndexOf(row), row)
                  buchungen.updateAt(buchungen.getIndexOf(row), row)

                  Assert.Equal(238.0, ListOfBuchung.loadFromDB(kb.KBNummer)(0).Einnahme)
                  Assert.Equal(#3/4/2024#, ListOfBeleg.loadFromDB(kb.KBNummer)(0).Belegdatum)
                  Assert.Equal(238.0, kb.saldo, 2)
              End Sub)
    End Sub

    <Fact>
    Public Sub Konto_anlegen_lehnt_ein_gleiches_Konto_ab_aber_nicht_einen_anderen_Satz()
        aufUI(Sub()
                  neueDatenbank()
                  Dim konten = ListOfKonto.loadFromDB
                  Dim ok, doppelt, anderSatz As Boolean
                  konten.Add("Wareneingang", 19, "3400", 1, ok)
                  konten.Add("Wareneingang", 19, "3400", 1, doppelt)
                  ' Same name and account number with a different VAT rate counts as a different
                  ' account and is accepted.
                  konten.Add("Wareneingang", 7, "3400", 1, anderSatz)

                  Assert.Equal({True, False, True}, {ok, doppelt, anderSatz})
                  Assert.Equal({19.0, 7.0}, ListOfKonto.loadFromDB.Select(Function(k) k.Steuersatz))
                  ' After Add, the in-memory list holds the key the database generated.
                  Assert.Equal(ListOfKonto.loadFromDB.Last.Kontonummer, konten.Last.Kontonummer)
              End Sub)
    End Sub

    <Fact>
    Public Sub Konto_ändern_benennt_seine_Buchungen_um()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch()
                  Dim konten = ListOfKonto.loadFromDB
                  konten.Add("Porto", 0, "4910", 1)
                  buche(kb, #3/5/2024#, "Porto", 0, 0, 5, kontonr:=konten(0).Kontonummer)
                  ' Form1's booking list is loaded before the rename; the test then expects the
                  ' stored booking text to follow the account's new name.
                  Global.My.MyProject.Forms.Form1._CurrListofBuchungen = ListOfBuchung.loadFromDB(kb.KBNummer)
                  Dim ok As Boolean
                  konten.updateAt(0, "Versandkosten", 0, "4910", 1, zeile("Select * from Konto"), ok)

                  Assert.True(ok)
                  Assert.Equal("Versandkosten", ListOfKonto.loadFromDB(0).Bezeichnung)
                  Assert.Equal("Versandkosten", ListOfBuchung.loadFromDB(kb.KBNummer)(0).Bezeichnung)
              End Sub)
    End Sub

    <Fact>
    Public Sub MwSt_Satz_aktualisieren_lässt_ein_Konto_das_doppelt_würde_beim_alten_Satz()
        aufUI(Sub()
                  neueDatenbank()
                  Dim konten = ListOfKonto.loadFromDB
                  konten.Add("Erlöse", 16, "8400", 1)
                  konten.Add("Erlöse", 19, "8400", 1)
                  konten.Add("Wareneingang", 19, "3400", 1)
                  ' Changing 19 to 16 would make Erlöse/8400 duplicate its existing 16 % account,
                  ' so that account stays at 19. Wareneingang moves to 16, which gives {16, 19,
                  ' 16}.
                  konten.updateMWStSatz(19, 16)

                  Assert.Equal({16.0, 19.0, 16.0}, ListOfKonto.loadFromDB.Select(Function(k) k.Steuersatz))
                  Assert.Equal({19.0, 16.0}, konten.getExistingSteuersätze)
              End Sub)
    End Sub

    <Fact>
    Public Sub Geschäftsdaten_der_neuen_Datenbank_sind_die_Testversion()
        aufUI(Sub()
                  neueDatenbank()
                  ' A new database counts as the test version, with a valid entity but incomplete
                  ' data and an empty ToString.
                  Dim gd = Geschäftsdaten.getGDaten
                  Assert.True(gd.isTestversion)
                  Assert.True(gd.hasValidEntity)
                  Assert.False(gd.isCompleted)
                  Assert.Equal("", gd.ToString)
              End Sub)
    End Sub

    <Fact>
    Public Sub Passwort_setzen_schützt_die_Datenbank_und_leeres_Passwort_hebt_den_Schutz_auf()
        aufUI(Sub()
                  neueDatenbank()
                  ' setPasswort takes the old and then the new password. A wrong password makes
                  ' openConn throw, and setting an empty new password makes the database open with
                  ' "" again.
                  Datenbank.setPasswort("", "geheim")
                  Assert.Throws(Of SqlCeException)(Sub() Datenbank.openConn("falsch"))
                  Datenbank.openConn("geheim")
                  Assert.Equal("Max Muster GmbH", Geschäftsdaten.getGDaten.Name)
                  Datenbank.setPasswort("geheim", "")
                  Datenbank.openConn("")
                  Assert.NotNull(Geschäftsdaten.getGDaten)
              End Sub)
    End Sub
End Class
