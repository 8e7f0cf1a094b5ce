Imports System.Data.SqlServerCe
Imports System.Reflection
Imports DevExpress.XtraEditors.Controls
Imports KassenbuchII
Imports Xunit

''' <summary>
''' Die Form1-Ereignisse, die erst einen Handler bekommen haben: Konten, Kostenstellen, Datenbank,
''' Einstellungen und Autospeichern, über die Knöpfe und Editoren des geladenen Hauptfensters.
''' </summary>
Public Class Form1Tests

    ''' <summary>
    ''' Sets the ribbon page on the given form and returns that same form, so it can wrap
    ''' hauptfenster() in one expression; the tests pass the page from the default instance, which
    ''' is the form that hauptfenster() loads.
    ''' </summary>
    Private Shared Function seite(ByVal f As Form1, ByVal page As DevExpress.XtraBars.Ribbon.RibbonPage) As Form1
        f.RibbonControl1.SelectedPage = page
        Return f
    End Function

    ''' <summary>
    ''' Walks every row and focuses each one whose cell text equals the value, so with duplicates
    ''' the last match wins; if no row matches, the focus stays where it was and a following button
    ''' acts on that row.
    ''' </summary>
    Private Shared Sub fokussiere(ByVal view As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal feld As String, ByVal wert As String)
        For i = 0 To view.RowCount - 1
            If view.GetRowCellValue(i, feld).ToString = wert Then view.FocusedRowHandle = i
        Next
    End Sub

    ''' <summary>Löscht die Zeilen mit diesen Werten nacheinander, jede Rückfrage und Meldung mit OK.</summary>
    Private Shared Sub löscheMitOK(ByVal view As DevExpress.XtraGrid.Views.Base.ColumnView, ByVal feld As String, ByVal knopf As DevExpress.XtraBars.BarButtonItem, ParamArray werte() As String)
        ' Clearing first makes the indexes of Gezeigt count from this series, so Gezeigt(1) is the
        ' second window of the first deletion, the message that follows its confirmation.
        Dialoge.Gezeigt.Clear()
        For Each wert In werte
            fokussiere(view, feld, wert)
            ' Two OK answers per row cover a confirmation and a following message; the queue is
            ' first-in first-out, so an answer left unused goes to whatever modal window opens
            ' next.
            Dialoge.antworte(Dialoge.mit(DialogResult.OK), Dialoge.mit(DialogResult.OK))
            knopf.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Names come in database load order and the tests compare whole arrays, so that order matters;
    ''' a new database already holds "Keine" first.
    ''' </summary>
    Private Shared Function kstNamen() As String()
        Return ListOfKostenstelle.loadFromDB.Select(Function(k) k.Name).ToArray
    End Function

    ''' <summary>
    ''' Fills the save dialog and clicks Speichern; a refused save shows a modal message inside that
    ''' click, which the next queued answer closes, and only then does abbrechen click Abbrechen to
    ''' close the dialog that is still open.
    ''' </summary>
    Private Shared Function kstDialog(ByVal name As String, ByVal nr As String, Optional ByVal abbrechen As Boolean = False) As Action(Of Form)
        Return Sub(d)
                   Dim k = DirectCast(d, frmKStSpeichern)
                   k.txtName.Text = name
                   k.txtIDNummer.Text = nr
                   k.btnSpeichern.PerformClick()
                   If abbrechen Then k.btnAbbrechen.PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub Kostenstelle_neu_legt_an_und_lehnt_einen_doppelten_Namen_ab()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpKostenstelle)
                  Dialoge.antworte(kstDialog("Filiale Nord", "10"))
                  f.btnKStNeu.PerformClick()
                  ' From here Gezeigt(0) is the second input dialog and Gezeigt(1) the message
                  ' about the duplicate name.
                  Dialoge.Gezeigt.Clear()
                  ' Same name with another number: the save must be refused, so the action cancels
                  ' afterwards and the queued OK closes the refusal message.
                  Dialoge.antworte(kstDialog("Filiale Nord", "11", True), Dialoge.mit(DialogResult.OK))
                  f.btnKStNeu.PerformClick()

                  Assert.Equal({"Keine", "Filiale Nord"}, kstNamen)
                  Assert.Contains("existiert bereits", Dialoge.Gezeigt(1))
                  ' The grid and the lookup repository must each show two entries, so both are
                  ' reloaded after a save, not only the database.
                  Assert.Equal(2, f.GridView4.RowCount)
                  Assert.Equal(2, CType(f.repGridLookupKStName.DataSource, ListOfKostenstelle).Count)
              End Sub)
    End Sub

    <Fact>
    Public Sub Kostenstelle_ändern_aber_nicht_Keine()
        aufUI(Sub()
                  neueDatenbank()
                  Call New ListOfKostenstelle().Add("Filiale Nord", "10")
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpKostenstelle)
                  fokussiere(f.GridView4, "Name", "Filiale Nord")
                  ' Captures the number the edit dialog shows on opening, proving it is filled
                  ' from the focused row ("10") before the action overwrites it.
                  Dim vorher As String = Nothing
                  Dialoge.antworte(Sub(d)
                                       vorher = DirectCast(d, frmKStSpeichern).txtIDNummer.Text
                                       kstDialog("Filiale Süd", "20")(d)
                                   End Sub)
                  f.btnKStÄndern.PerformClick()
                  fokussiere(f.GridView4, "Name", "Keine")
                  Dialoge.Gezeigt.Clear()
                  ' Only one OK is queued, and Single below demands exactly one window: "Keine"
                  ' must get a refusal message without an input dialog.
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK))
                  f.btnKStÄndern.PerformClick()

                  Assert.Equal("10", vorher)
                  Assert.Equal({"Keine", "Filiale Süd"}, kstNamen)
                  Assert.Contains("kann nicht geändert werden", Dialoge.Gezeigt.Single)
              End Sub)
    End Sub

    <Fact>
    Public Sub Kostenstelle_löschen_nur_ohne_Bezug_und_nicht_Keine()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kst As New ListOfKostenstelle
                  kst.Add("Filiale Nord", "10")
                  kst.Add("Lager", "30")
                  ' The Konto refers to kst(0); the expected result treats that entry as Filiale
                  ' Nord, which must survive because it is referenced, while Lager is deleted.
                  Call New ListOfKonto().Add("Miete", 0, "4210", kst(0).KStNummer)
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpKostenstelle)
                  löscheMitOK(f.GridView4, "Name", f.btnKStLöschen, "Filiale Nord", "Lager")
                  ' "Keine" gets one OK only; its refusal must be the last window shown, after the
                  ' two windows for each of the earlier rows.
                  fokussiere(f.GridView4, "Name", "Keine")
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK))
                  f.btnKStLöschen.PerformClick()

                  Assert.Equal({"Keine", "Filiale Nord"}, kstNamen)
                  Assert.Contains("kann nicht gelöscht werden", Dialoge.Gezeigt(1))
                  Assert.Contains("'Keine' kann nicht gelöscht", Dialoge.Gezeigt.Last)
                  Assert.Equal(2, f.GridView4.RowCount)
              End Sub)
    End Sub

    <Fact>
    Public Sub Konto_löschen_lehnt_ein_Konto_mit_Buchungen_ab()
        aufUI(Sub()
                  neueDatenbank()
                  Dim kb = neuesKassenbuch()
                  Dim konten As New ListOfKonto
                  konten.Add("Porto", 0, "4910", 1)
                  konten.Add("Miete", 0, "4210", 1)
                  ' The booking uses Porto's account number, so Porto must be refused and Miete
                  ' deleted; both Konten use cost centre 1.
                  buche(kb, #3/5/2024#, "Porto", 0, 0, 5, kontonr:=konten(0).Kontonummer)
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpBuchungskonto)
                  löscheMitOK(f.GridView3, "Bezeichnung", f.btnKontolöschen, "Porto", "Miete")

                  Assert.Equal({"Porto"}, ListOfKonto.loadFromDB.Select(Function(k) k.Bezeichnung))
                  Assert.Contains("Buchungen für das Buchungskonto existieren", Dialoge.Gezeigt(1))
                  Assert.Equal(1, f.GridView3.RowCount)
                  Assert.Single(CType(f.repGridLookupBez.DataSource, ListOfKonto))
              End Sub)
    End Sub

    <Fact>
    Public Sub MwSt_Satz_aktualisieren_setzt_die_Konten_des_gewählten_Satzes_um()
        aufUI(Sub()
                  neueDatenbank()
                  Dim konten As New ListOfKonto
                  konten.Add("Erlöse", 19, "8400", 1)
                  konten.Add("Erlöse", 7, "8300", 1)
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpBuchungskonto)
                  ' Records the old rates the dialog offers; the accounts carry 19 and 7, so
                  ' exactly those two are expected in that order.
                  Dim angeboten As Object() = Nothing
                  Dialoge.antworte(Sub(d)
                                       Dim m = DirectCast(d, frmMwStSatz)
                                       angeboten = m.cmbAlterSatz.Properties.Items.Cast(Of Object).ToArray
                                       ' A first OK with "-1" must change nothing, since only the
                                       ' 19 % account ends at 16; the action then picks 19 and
                                       ' "16" on the same open dialog, and the OK queued after it
                                       ' answers the next modal window opened while it runs.
                                       m.cmbNeuerSatz.EditValue = "-1"
                                       m.btnOK.PerformClick()
                                       ' Set as a Double, matching the type of the offered items
                                       ' checked below.
                                       m.cmbAlterSatz.EditValue = 19.0
                                       m.cmbNeuerSatz.EditValue = "16"
                                       m.btnOK.PerformClick()
                                   End Sub, Dialoge.mit(DialogResult.OK))
                  f.btnUpdateMWSTSatz.PerformClick()

                  Assert.Equal({19.0, 7.0}, angeboten.Select(Function(o) CDbl(o)))
                  Assert.Equal({16.0, 7.0}, ListOfKonto.loadFromDB.Select(Function(k) k.Steuersatz))
                  ' Row 0 of the grid shows the new rate, so the grid is reloaded after the
                  ' update.
                  Assert.Equal(16.0, CDbl(f.GridView3.GetRowCellValue(0, "Steuersatz")))
              End Sub)
    End Sub

    <Fact>
    Public Sub Datenbank_exportieren_und_wieder_importieren()
        aufUI(Sub()
                  neueDatenbank("geheim")
                  ' Export and import each ask for the password once, so this action is queued
                  ' before each call.
                  Dim passwort = Sub(d As Form)
                                     DirectCast(d, frmPasswort).txtPasswort.Text = "geheim"
                                     DirectCast(d, frmPasswort).btnOK.PerformClick()
                                 End Sub
                  neuesKassenbuch()
                  Dialoge.antworte(passwort)
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpDatenbank)
                  Dim ziel As String = IO.Path.Combine(Datenbank.Folder, "Sicherung.sdf")
                  f.exportDB(ziel)
                  ' A cost centre added after the backup; its absence after the import proves the
                  ' file was really restored.
                  Call New ListOfKostenstelle().Add("Nach der Sicherung", "99")
                  Assert.Equal("Sicherung.sdf", Export.createFromDataRow(Datenbank.retrieveDT("Select * from Export").Rows(0)).Name)

                  Dialoge.antworte(passwort)
                  f.importDB(ziel)

                  Assert.Equal({"Keine"}, kstNamen)
                  ' The restored file predates its own Export row, so after the import the Export
                  ' table is empty again.
                  Assert.Empty(Datenbank.retrieveDT("Select * from Export").Rows)
                  Assert.Equal("geheim", Geschäftsdaten.UnhashedPasswort)
                  Assert.Single(f._CurrListOfKStellen)
              End Sub)
    End Sub

    Private Shared Sub tippe(ByVal item As DevExpress.XtraEditors.Repository.RepositoryItem, ByVal wert As Object)
        ' A standalone editor built from the repository item runs the handlers Form1 attached to
        ' that item, as if the user typed, without opening a grid cell.
        item.CreateEditor().EditValue = wert
    End Sub

    Private Shared Function privat(ByVal f As Form1, ByVal name As String) As MemberInfo
        ' Finds a non-public instance member by name; Single throws if there are none or several
        ' (overloads).
        Return GetType(Form1).GetMember(name, BindingFlags.NonPublic Or BindingFlags.Instance).Single
    End Function

    <Fact>
    Public Sub Einstellungen_Änderung_gibt_Speichern_frei_Passwort_verlangt_Bestätigung_Skin_gilt_sofort()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpEinstellungen)
                  Dim bestätigen = f.LayoutView1.Columns("ConfirmPasswort").OptionsColumn
                  Assert.False(f.btnEinstSpeichern.Enabled)
                  Assert.False(bestätigen.AllowEdit)
                  tippe(f.repItemEinstTelefon, "0123 45678")
                  Assert.True(f.btnEinstSpeichern.Enabled)
                  ' A change to the telephone enables saving but leaves the confirmation column
                  ' locked; only a password change unlocks it.
                  Assert.False(bestätigen.AllowEdit)
                  tippe(f.repItemEinstPasswort, "geheim")
                  Assert.True(bestätigen.AllowEdit)
                  tippe(f.repItemEinstSkins, "Blau")
                  Assert.Equal("Blau", DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName)
              End Sub)
    End Sub

    <Fact>
    Public Sub Einstellungen_prüfen_Pflichtfelder_Intervall_und_Passwortbestätigung()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpEinstellungen)
                  ' Stores the password first, so the ConfirmPasswort check has a value to compare
                  ' with.
                  f.LayoutView1.SetRowCellValue(0, "Passwort", "geheim")
                  Dim prüfe = Function(feld As String, wert As Object) As String
                                  ' The handler decides what to check by the focused column, so
                                  ' the column is focused before each call.
                                  f.LayoutView1.FocusedColumn = f.LayoutView1.Columns(feld)
                                  Dim e As New BaseContainerValidateEditorEventArgs(wert)
                                  DirectCast(privat(f, "LayoutView1_ValidatingEditor"), MethodInfo).Invoke(f, {f.LayoutView1, e})
                                  ' Turns each result into "ok" or the error text, so several
                                  ' checks fit into one array assertion.
                                  Return If(e.Valid, "ok", e.ErrorText)
                              End Function

                  ' Telefon may be empty (not mandatory) and 99 is still accepted, so the upper
                  ' bound is inclusive; 100 and -1 below fall outside 0 to 99.
                  Assert.Equal({"ok", "ok", "ok", "ok"}, {prüfe("Strasse", "Hauptstraße 1"), prüfe("Telefon", ""), prüfe("AutoSaveInterval", 99D), prüfe("ConfirmPasswort", "geheim")})
                  Assert.Contains("Pflichtfeld", prüfe("Steuernummer", ""))
                  Assert.Contains("0 bis 99", prüfe("AutoSaveInterval", 100D))
                  Assert.Contains("0 bis 99", prüfe("AutoSaveInterval", -1D))
                  Assert.Contains("stimmen nicht überein", prüfe("ConfirmPasswort", "geheiX"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Einstellungen_speichern_lehnt_abweichende_Bestätigung_ab_und_schützt_sonst_die_Datenbank()
        aufUI(Sub()
                  neueDatenbank()
                  Dim f = seite(hauptfenster(), Global.My.MyProject.Forms.Form1.rpEinstellungen)
                  For Each wert In {"Strasse=Hauptstraße 1", "Ort=12345 Musterstadt", "Steuernummer=12/345/67890", "UmsatzsteuerID=DE123", "AutoSaveInterval=2", "Passwort=geheim", "ConfirmPasswort=geheiX"}
                      f.LayoutView1.SetRowCellValue(0, wert.Split("="c)(0), wert.Split("="c)(1))
                  Next
                  ' The password is also typed through the repository item, which Form1 treats as
                  ' a password change, as the previous test shows by unlocking the confirmation.
                  tippe(f.repItemEinstPasswort, "geheim")
                  Dialoge.Gezeigt.Clear()
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK))
                  f.btnEinstSpeichern.PerformClick()
                  Assert.Contains("stimmen nicht überein", Dialoge.Gezeigt.Single)
                  ' After the refused save the tax number in the database is still Nothing, so
                  ' nothing was written.
                  Assert.Null(Geschäftsdaten.getGDaten.Steuernummer)

                  f.LayoutView1.SetRowCellValue(0, "ConfirmPasswort", "geheim")
                  f.btnEinstSpeichern.PerformClick()

                  Dim gd = Geschäftsdaten.getGDaten
                  Assert.Equal({"12/345/67890", Geschäftsdaten.getSHA1HashData("geheim")}, {gd.Steuernummer, gd.Passwort})
                  Assert.Equal("geheim", Geschäftsdaten.UnhashedPasswort)
                  ' After saving, the file needs the password: an empty one fails and "geheim"
                  ' opens it.
                  Assert.Throws(Of SqlCeException)(Sub() Datenbank.openConn(""))
                  Datenbank.openConn("geheim")
                  Assert.False(f.btnEinstSpeichern.Enabled)
                  ' An AutoSaveInterval of 2 must leave the countdown at 120.
                  Assert.Equal(120, DirectCast(privat(f, "_Cntdwn"), FieldInfo).GetValue(f))
                  Assert.Contains("12/345/67890", f.stcGeschäftsdaten.Caption)
              End Sub)
    End Sub

    ''' <summary>Das geladene Hauptfenster mit dem Buchungsgrid eines neuen Kassenbuchs im März 2024.</summary>
    Private Shared Function buchungenImMärz() As Form1
        ' neueDatenbank drops the default Form1, so neuesKassenbuch sets _CurrKB on a fresh
        ' instance, which hauptfenster() then loads.
        neueDatenbank()
        neuesKassenbuch()
        Dim f = hauptfenster()
        f.dteBelegzeitraum.EditValue = #3/1/2024#
        f.setGrid()
        Return f
    End Function

    ''' <summary>Tippt den Text in die Zelle der Spalte, wie ein Benutzer, und verlässt sie mit Tab.</summary>
    Private Shared Sub tippeInZelle(ByVal f As Form1, ByVal feld As String, ByVal text As String)
        ' Focus decides which cell the editor opens on; ShowEditor is not public, so it is invoked
        ' by reflection with a null character as the typed key.
        f.GridView1.FocusedColumn = f.GridView1.Columns(feld)
        GetType(DevExpress.XtraGrid.Views.Grid.GridView).GetMethod("ShowEditor", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.GridView1, {ChrW(0)})
        Dim editor = f.GridView1.ActiveEditor
        ' Marked modified so that leaving the cell posts the text to the row instead of discarding
        ' it.
        editor.IsModified = True
        editor.Controls.OfType(Of TextBox).Single.Text = text
        Dim grid = f.GridControl1.Controls.Cast(Of Control).Single(Function(c) c.GetType.Name = "GridViewControl")
        ' Tab is sent through the inner grid control's key handling, the path a real key takes, so
        ' the view's validation and navigation run.
        grid.GetType.GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New Message, Keys.Tab})
    End Sub

    <Fact>
    Public Sub Buchungszeile_übernimmt_getippte_Daten_und_verweigert_eine_zweite_unvollständige_Zeile()
        aufUI(Sub()
                  Dim f = buchungenImMärz()
                  Dialoge.Gezeigt.Clear()
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK))
                  f.btnNeueBZ.PerformClick()
                  Assert.Contains("erst erzeugt werden", Dialoge.Gezeigt.Single)
                  ' The refusal leaves the grid at one row, the row already open for input.
                  Assert.Equal(1, f.GridView1.RowCount)

                  tippeInZelle(f, "Belegdatum", "17.03.2024")
                  tippeInZelle(f, "Buchungsdatum", "20.03.2024")
                  Dim row = f.GridView1.GetFocusedDataRow
                  ' Text typed as dd.MM.yyyy ends up in the row as Date values.
                  Assert.Equal({#3/17/2024#, #3/20/2024#}, {row("Belegdatum"), row("Buchungsdatum")})
              End Sub)
    End Sub

    <Fact>
    Public Sub Tab_in_Ausgabe_einer_vollständigen_Zeile_gibt_die_nächste_mit_dem_letzten_Belegdatum()
        aufUI(Sub()
                  Dim f = buchungenImMärz()
                  ' The existing booking on 10 March is one row; the filled row and the row
                  ' created by the Tab make three.
                  buche(f._CurrKB, #3/10/2024#, "Verkauf", 19, 119, 0)
                  f.setGrid()
                  f.btnNeueBZ.PerformClick()
                  For Each wert In {"Bezeichnung=Verkauf", "Steuersatz=19", "Ausgabe=12", "Belegdatum=12.03.2024", "Buchungsdatum=12.03.2024"}
                      f.GridView1.SetRowCellValue(f.GridView1.FocusedRowHandle, wert.Split("="c)(0), wert.Split("="c)(1))
                  Next
                  Dialoge.Gezeigt.Clear()
                  Dialoge.antworte(Dialoge.mit(DialogResult.OK))
                  tippeInZelle(f, "Ausgabe", "12")

                  Assert.Empty(Dialoge.Gezeigt)
                  Assert.Equal(3, f.GridView1.RowCount)
                  ' The new focused row takes its Belegdatum, 12 March, from the row just
                  ' completed.
                  Assert.Equal(#3/12/2024#, f.GridView1.GetFocusedDataRow()("Belegdatum"))
              End Sub)
    End Sub

    <Fact>
    Public Sub Autospeichern_speichert_die_offene_Buchungszeile_wenn_der_Countdown_null_erreicht()
        aufUI(Sub()
                  Dim f = buchungenImMärz()
                  Dim h = f.GridView1.FocusedRowHandle
                  For Each wert In {"Bezeichnung=Verkauf", "Steuersatz=19", "Einnahme=119", "Belegdatum=05.03.2024", "Buchungsdatum=05.03.2024"}
                      f.GridView1.SetRowCellValue(h, wert.Split("="c)(0), wert.Split("="c)(1))
                  Next
                  Assert.True(f.btnAlleSpeichern.Enabled)
                  ' The countdown is set to 2 and the timer's protected OnTick is called directly:
                  ' the first tick takes it to 1 and saves nothing, the second reaches 0 and saves
                  ' the open row.
                  DirectCast(privat(f, "_Cntdwn"), FieldInfo).SetValue(f, 2)
                  Dim tick = GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance)
                  tick.Invoke(f.TimerAutoSave, {EventArgs.Empty})
                  Assert.Empty(Datenbank.retrieveDT("Select * from Buchung").Rows)
                  tick.Invoke(f.TimerAutoSave, {EventArgs.Empty})

                  Assert.Equal("Verkauf", ListOfBuchung.loadFromDB(f._CurrKB.KBNummer).Single.Bezeichnung)
                  Assert.False(f.btnAlleSpeichern.Enabled)
              End Sub)
    End Sub
End Class
