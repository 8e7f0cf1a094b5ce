' Holds part of the main form's logic: helpers for the booking grid (tax-rate combo, default
' dates, reasons a new line is refused, sums of unsaved lines), one keyboard-shortcut set per
' ribbon area, database export and import by copying the database file, and the report page. Each
' setShortcutsX clears the other areas' shortcuts before assigning its own, because the same keys
' (Ctrl+N, Ctrl+R, Ctrl+L, Ctrl+M) are reused across areas. Export and import close the connection
' around the file copy, and import then reloads every list through afterImportProcedures. On the
' report page, setReport builds the selected report from the combos and date edits, and any change
' to those rebuilds it.
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraReports.Parameters
Imports DevExpress.XtraReports.UI
Imports System.Data.SqlServerCe
Imports System.Windows.Forms


Namespace KassenbuchII
Partial Public Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Buchungszeilen"
#Region "private subs"

    ''' <summary>
    ''' Übertragung der Werte aus der Listofkonto in die Combo im GridControl
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setComboMwStSatz()

        ' Runs only while GridView1 has focus and a real data row is focused; negative handles
        ' (such as the new-item row) leave the combo unchanged.
        If GridControl1.FocusedView IsNot GridView1 Then Exit Sub
        If GridView1.FocusedRowHandle < 0 Then Exit Sub

        Dim currentKontobez As Object = New Object
        Dim currentKontonummer As Object = New Object
        ' Name and number of the focused row's account; the tax-rate combo is loaded for that
        ' account only when both are present.
        currentKontobez = GridView1.GetFocusedRowCellValue(GridView1.Columns("Bezeichnung"))
        currentKontonummer = GridView1.GetFocusedRowCellValue(GridView1.Columns("BuchungskontoNr"))

        If currentKontobez IsNot Nothing AndAlso Not IsDBNull(currentKontobez) AndAlso
            currentKontonummer IsNot Nothing AndAlso Not IsDBNull(currentKontonummer) Then
            ' Both values are present, so the editor is loaded for this account; an empty or
            ' DBNull account cell falls to the overload without an account below.
            _CurrListOfKontos.loadMwStCombo(currentKontobez.ToString, currentKontonummer.ToString, repItemSteuersatz)
        Else
            _CurrListOfKontos.loadMwStCombo(repItemSteuersatz)
        End If


    End Sub

    Private Sub setBuchungsUndBelegdatum(ByVal rowHandle As Integer)
        ' A new line gets today as booking date and, as voucher date, the latest one already in
        ' the grid, so entries continue in date order.
        GridView1.SetRowCellValue(rowHandle, "Buchungsdatum", Date.Today)
        GridView1.SetRowCellValue(rowHandle, "Belegdatum", getMaxBelegdatum)
    End Sub

    Private Function getMaxBelegdatum() As Date
        ' With another view focused there are no rows to scan, so Date.MinValue is returned.
        If GridControl1.FocusedView IsNot GridView1 Then
            Return Date.MinValue
        End If

        ' The scan starts at the period start. For example, with rows dated the 3rd and the 17th
        ' of the period month the result is the 17th; an empty grid yields the period start.
        Dim maxBelDatum As Date = getZeitraum()
        For i = 0 To GridView1.RowCount - 1
            Dim currentBelDatum As Date = GridView1.GetRowCellValue(i, "Belegdatum")
            If currentBelDatum > maxBelDatum Then maxBelDatum = currentBelDatum
        Next
        Return maxBelDatum
    End Function

    ''' <summary>
    ''' Valid means inside the half-open month range [period start, period start + 1 month) and
    ''' inside the inclusive range [Anfangsdatum, Enddatum] of the current cash book. For a period
    ''' starting on the 1st, the 1st of the next month is already rejected, while a date equal to
    ''' Enddatum passes.
    ''' </summary>
    Friend Function isValidBelegdatum(ByVal belDate As Date) As Boolean

        'A date is valid in the following cases:
        'Cases leading to false:
        'smaller than the monthly period
        'greater than the last day of the month of the monthy period
        'smaller than the book's start date
        'Case leading to true: equal the book's start date
        'greater than the book's start date

        Return Not ((belDate < getZeitraum() OrElse belDate >= getZeitraum.AddMonths(1)) OrElse
                  belDate < _CurrKB.Anfangsdatum OrElse belDate > _CurrKB.Enddatum)
    End Function

    Private Sub showMessForNoNewBSatz()

        ' The base text is always shown; one of the three detail texts below is appended to it.
        Dim message As String = "Eine neue Buchungszeile kann erst erzeugt werden, wenn die" & vbCrLf _
    & "Aktuelle vollständig eingetragen ist."
        Dim mwstMessage As String = vbCrLf & vbCrLf & "Bitte tragen Sie einen MwSt-Satz ein."
        Dim emptyEinNAusgabeMessage As String = vbCrLf & vbCrLf & "Bitte tragen Sie eine Einnahme oder eine Ausgabe ein"
        Dim wrongDateMessage As String = vbCrLf & vbCrLf & "Bitte überprüfen Sie die Datumseingaben." & vbCrLf &
                                        "Das Belegdatum darf nicht nach dem Buchungsdatum liegen."


        ' Only the first matching case is shown: a missing tax rate wins over missing amounts, and
        ' any other refusal is reported as a date problem.
        Select Case True
            Case IsDBNull(GridView1.GetFocusedDataRow.Item("Steuersatz"))

                XtraMessageBox.Show(message & mwstMessage, "Neue Buchungszeile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case hasEmptyEinnnahmeAndAusgabe(GridView1.GetFocusedDataRow)
                XtraMessageBox.Show(message & emptyEinNAusgabeMessage, "Neue Buchungszeile", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Case Else
                XtraMessageBox.Show(message & wrongDateMessage, "Neue Buchungszeile", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    ''' <summary>
    ''' True when no positive amount is entered: both fields DBNull, or every non-null field numeric
    ''' and &lt;= 0. Einnahme DBNull with Ausgabe 0 gives True; Einnahme 0 with Ausgabe 12.5 gives
    ''' False. A Nothing row gives False, so it is not reported as empty.
    ''' </summary>
    Private Function hasEmptyEinnnahmeAndAusgabe(ByVal row As DataRow) As Boolean
        If row Is Nothing Then Return False

        If IsDBNull(row.Item("Einnahme")) AndAlso IsDBNull(row.Item("Ausgabe")) Then
            Return True
            'If Einnahme or Ausgabe are not DBNull, then
            'the value has to be 0 to validate
        ElseIf IsDBNull(row.Item("Einnahme")) AndAlso IsNumeric(row.Item("Ausgabe")) AndAlso CDbl(row.Item("Ausgabe")) <= 0 Then
            Return True
        ElseIf IsNumeric(row.Item("Einnahme")) AndAlso CDbl(row.Item("Einnahme")) <= 0 AndAlso IsDBNull(row.Item("Ausgabe")) Then
            Return True
        ElseIf IsNumeric(row.Item("Einnahme")) AndAlso CDbl(row.Item("Einnahme")) <= 0 AndAlso
            IsNumeric(row.Item("Ausgabe")) AndAlso CDbl(row.Item("Ausgabe")) <= 0 Then
            Return True
        Else
            ' Any other combination, including a non-numeric non-null value, counts as filled.
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' Switches the all-bookings toggle off and removes the highlight colour of the month editor.
    ''' It does nothing when the toggle is already off.
    ''' </summary>
    Private Sub resetAlleBuchungen()
        If chkAlleBuchungen.Checked Then
            chkAlleBuchungen.Checked = False
            repItemDteBuchungenImMonat.Appearance.BackColor = Color.Empty

        End If
    End Sub

    ''' <summary>
    ''' Makes the lookup popup as tall as the view's rows need at the popup's current width,
    ''' measured in a 500-pixel-high area, plus the close button and a 10-pixel margin. The cast
    ''' requires the popup window to have been created already.
    ''' </summary>
    Friend Sub updatePopupFormSize(view As DevExpress.XtraGrid.Views.Grid.GridView, gridEdit As GridLookUpEdit)
        Dim popupForm As Popup.PopupGridLookUpEditForm = DirectCast(DirectCast(gridEdit, DevExpress.Utils.Win.IPopupControl).PopupWindow, Popup.PopupGridLookUpEditForm)
        Dim vi As GridViewInfo = TryCast(view.GetViewInfo(), GridViewInfo)
        Dim width As Integer = popupForm.Width
        popupForm.Height = vi.CalcRealViewHeight(New Rectangle(0, 0, width, 500), True) + popupForm.CloseButton.Height + 10
        popupForm.Refresh()
    End Sub

#End Region

#Region "Shortcuts"

#Region "KontoShortcuts"

    ''' <summary>
    ''' Clears the shortcuts of all other areas first, so that Ctrl+N, Ctrl+S and the others act
    ''' only on the booking buttons while this area is active.
    ''' </summary>
    Private Sub setShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShorcutsDatenbank()
        resetShortcutsEinst()
        btnNeueBZ.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.N Or Keys.Control)
        btnAlleSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.S Or Keys.Control)
        chkAlleBuchungen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.A Or Keys.Control)
        btnAbschließen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.M Or Keys.Control)
        btnAbschließenRückgängig.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.R Or Keys.Control)
        btnTaschenrechner.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.T Or Keys.Control)
        btnBeenden.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Q Or Keys.Control)

        ' Keys.Control + Keys.Left has the same value as Keys.Control Or Keys.Left, because the
        ' flag bits don't overlap.
        btnDateLeft.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Control + Keys.Left)
        btnDateRight.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.Control + Keys.Right)

    End Sub

    Private Sub resetShortcutsBuchung()

        ' Assigning an empty BarShortcut removes the key binding from the button.
        btnNeueBZ.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnAlleSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        chkAlleBuchungen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnAbschließen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnAbschließenRückgängig.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnDateLeft.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnDateRight.ItemShortcut = New DevExpress.XtraBars.BarShortcut()

    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Ermittelt die Summen der neuen Buchungszeilen, die nicht in der DB gespeichert wurden.
    ''' </summary>
    ''' <param name="ListOfRows"></param>
    Private Function SumsForNewRows(ByVal ListOfRows As ListOfDatensatz) As Double()
        ' Result order is {Einnahme, Ausgabe, USt, VorSt}. Only rows flagged as new count, and
        ' DBNull amounts count as 0. For example, two new rows with Einnahme 10/DBNull and Ausgabe
        ' DBNull/4 give 10 and 4 for the first two entries.
        Dim sumEin As Double
        Dim sumAus As Double
        Dim sumUSt As Double
        Dim sumVorSt As Double

        For Each row As DataRow In ListOfRows
            If row.isNewBuchungszeile Then

                sumEin += If(IsDBNull(row.Item("Einnahme")), 0, CDbl(row.Item("Einnahme")))
                sumAus += If(IsDBNull(row.Item("Ausgabe")), 0, CDbl(row.Item("Ausgabe")))
                sumUSt += row.GetUmsatzSt
                sumVorSt += row.GetVorSt

            End If
        Next
        Return {sumEin, sumAus, sumUSt, sumVorSt}
    End Function
#Region "KBShortcuts"
    Friend Sub loadKBCombo(ByVal lisOfKb As ListOfKassenbuch)
        ' The combo is refilled from scratch, and disabling text entry means only listed names can
        ' be chosen.
        repItemKassenbuch.Items.Clear()
        repItemKassenbuch.TextEditStyle = TextEditStyles.DisableTextEditor


        ' An empty list leaves no selection, and the method ends before any name is chosen.
        If lisOfKb.Count = 0 Then
            cmbKassenbuch.EditValue = String.Empty
            Exit Sub
        End If

        repItemKassenbuch.Items.AddRange(lisOfKb.ListOfNames)

        ' Selection priority: the name saved in the settings when no cash book is current yet,
        ' then the current book if it is still listed, and otherwise the first entry.
        If _CurrKB Is Nothing And _CurrListOfKB.ListOfNames.Contains(My.Settings.KBName) Then
            cmbKassenbuch.EditValue = My.Settings.KBName
            Exit Sub
        End If
        If _CurrListOfKB.Contains(_CurrKB) Then
            cmbKassenbuch.EditValue = _CurrKB.Name
        Else
            cmbKassenbuch.EditValue = repItemKassenbuch.Items.Item(0)
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as setShortcutsBuchung: other areas are cleared, then New, Change and Delete
    ''' get Ctrl+N, Ctrl+R and Ctrl+L.
    ''' </summary>
    Private Sub setShortcutsKB()
        resetShortcutsBuchung()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShorcutsDatenbank()
        resetShortcutsEinst()
        btnKBanlegen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.N Or Keys.Control)
        btnKBÄndern.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.R Or Keys.Control)
        btnKBLöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.L Or Keys.Control)

    End Sub
    Private Sub resetShortcutsKB()

        btnKBanlegen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKBÄndern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKBLöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()

    End Sub
#End Region

#Region "KontoShortcuts"
    ''' <summary>
    ''' The account area uses the same keys for its buttons, plus Ctrl+M for updating the tax rate.
    ''' </summary>
    Private Sub setShortcutsKonto()
        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortscutsKSt()
        resetShorcutsDatenbank()
        resetShortcutsEinst()
        btnKontoanlegen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.N Or Keys.Control)
        btnKontoändern.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.R Or Keys.Control)
        btnKontolöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.L Or Keys.Control)
        btnUpdateMWSTSatz.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.M Or Keys.Control)


    End Sub
    Private Sub resetShortcutsKonto()
        btnKontoanlegen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKontoändern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKontolöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnUpdateMWSTSatz.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
    End Sub

#End Region

#Region "KStShortcuts"
    ''' <summary>
    ''' The cost-centre area takes Ctrl+N, Ctrl+R and Ctrl+L once the other areas have released
    ''' them.
    ''' </summary>
    Private Sub setShortcutsKSt()
        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShorcutsDatenbank()
        resetShortcutsEinst()
        btnKStNeu.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.N Or Keys.Control)
        btnKStÄndern.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.R Or Keys.Control)
        btnKStLöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.L Or Keys.Control)


    End Sub
    Private Sub resetShortscutsKSt()
        btnKStNeu.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKStÄndern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnKStLöschen.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
    End Sub
#End Region

#Region "Datenbank"

    ''' <summary>
    ''' Rebuilds the form state from a freshly opened database: lists, combos, lookups, business
    ''' data, autosave timer and status bar, then the current book's vouchers and bookings.
    ''' </summary>
    Friend Sub afterImportProcedures()
        _CurrListOfKB = ListOfKassenbuch.loadFromDB
        _CurrListOfKontos = ListOfKonto.loadFromDB
        _CurrListOfKStellen = ListOfKostenstelle.loadFromDB
        ' Both lists are reset because they belong to the replaced database.
        _CurrListOfBelege = Nothing
        _CurrListofBuchungen = Nothing
        cmbKassenbuch.EditValue = String.Empty
        loadKBCombo(_CurrListOfKB)
        _CurrListOfKontos.loadGridLookUpEdits(repGridLookupBez, repGridLookupBKNummer, _CurrListofBuchungen)
        _CurrListOfKStellen.loadGridLookupEdits(repGridLookupKStName, repGridLookupKStIDNummer)
        _CurrGDaten = Geschäftsdaten.getGDaten
        setTimerForAutosave(_CurrGDaten)
        setStatusbar()
        ' Because both lists were set to Nothing above, these lines load them for _CurrKB unless a
        ' step in between has already assigned them.
        If _CurrListOfBelege Is Nothing Then _CurrListOfBelege = ListOfBeleg.loadFromDB(_CurrKB.KBNummer)
        If _CurrListofBuchungen Is Nothing Then _CurrListofBuchungen = ListOfBuchung.loadFromDB(_CurrKB.KBNummer)
        ' Unsaved booking lines from before the import are discarded.
        _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)
    End Sub
    ''' <summary>
    ''' Sichert die geöffnete Datenbank in eine gewählte Datei und trägt die Sicherung in die Tabelle
    ''' Export ein.
    ''' </summary>
    Private Sub btnDBExportieren_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDBExportieren.ItemClick
        ' The suggested file name carries today's date in yyyy-MM-dd form.
        Using dlg As New SaveFileDialog With {.Filter = "Kassenbuch-Datenbank (*.sdf)|*.sdf",
                                              .FileName = String.Format("Kassenbuch_{0:yyyy-MM-dd}.sdf", Today)}
            If dlg.ShowDialog() = DialogResult.OK Then
                ' After the copy, the export grid is refilled so the new entry shows.
                exportDB(dlg.FileName)
                Export.fillGridFromDT()
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Die Verbindung ist während des Kopierens geschlossen. Die Sicherung trägt das Passwort der
    ''' Datenbank, dessen Hash im Eintrag steht.
    ''' </summary>
    Friend Sub exportDB(ByVal ziel As String)
        ' The database file is copied while the connection is closed. Finally reopens it even when
        ' the copy throws, using the held plain password or an empty string.
        Datenbank.closeConn()
        Try
            IO.File.Copy(Datenbank.Path, ziel, True)
        Finally
            Datenbank.openConn(If(Geschäftsdaten.UnhashedPasswort, ""))
        End Try
        ' The export record is written only after reopening, because insert goes through the
        ' database connection.
        Dim exp As New Export(IO.Path.GetFileName(ziel), Now, ziel, _CurrGDaten.Passwort)
        exp.insert()
    End Sub
    ''' <summary>
    ''' Ersetzt die Datenbank nach Rückfrage durch eine gewählte Sicherung. Eine geschützte Sicherung
    ''' fragt beim Öffnen nach ihrem Passwort (frmPasswort).
    ''' </summary>
    Private Sub btnDBImportieren_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDBImportieren.ItemClick
        Using dlg As New OpenFileDialog With {.Filter = "Kassenbuch-Datenbank (*.sdf)|*.sdf"}
            ' The import goes ahead only if a file is chosen and checkToSaveBuchungszeilen returns
            ' True; the confirmation defaults to Cancel.
            If dlg.ShowDialog() = DialogResult.OK AndAlso checkToSaveBuchungszeilen() Then
                Dim msg As String = String.Format("Die aktuelle Datenbank wird durch '{0}' ersetzt." & vbCrLf & "Möchten Sie fortfahren?", dlg.FileName)
                If XtraMessageBox.Show(msg, "Datenbank importieren", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.OK Then
                    importDB(dlg.FileName)
                    Export.fillGridFromDT()
                End If
            End If
        End Using
    End Sub
    Friend Sub importDB(ByVal quelle As String)
        ' Overwrites the database file with the chosen backup while the connection is closed.
        Datenbank.closeConn()
        IO.File.Copy(quelle, Datenbank.Path, True)
        ' The held plain password belonged to the replaced database, so it is cleared before
        ' reopening.
        Geschäftsdaten.UnhashedPasswort = Nothing
        Datenbank.openConn()
        ' Every list and combo is reloaded from the imported database.
        afterImportProcedures()
    End Sub
    Private Sub setShortcutsDatenbank()
        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShortcutsEinst()
        btnDBImportieren.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.I Or Keys.Control)
        btnDBExportieren.ItemShortcut = New DevExpress.XtraBars.BarShortcut(Keys.E Or Keys.Control)

    End Sub
    Private Sub resetShorcutsDatenbank()
        btnDBImportieren.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
        btnDBExportieren.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
    End Sub

#End Region

#Region "Berichte"

#Region "shortcuts"
    ''' <summary>
    ''' Lädt die Combobox mit den Kassenbüchern. Die Werte werden nicht aus _ListOfKassenbuch geladen,
    ''' da die Reihenfolge der Kassenbücher nicht geändert werden soll. Die Kassenbücher können in einem anderen
    ''' Element geändert werden. Die Reihenfolge richtet sich nach der ID. 
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub loadReportKBCombo(ByVal kb As Kassenbuch, ByVal lisOfKb As ListOfKassenbuch)
        ' With no books or no given book the combo stays empty. getReportKB maps the chosen name
        ' by index to _CurrListOfKB, so the item order here has to match that list.
        repItemCmbReportKB.Items.Clear()

        If lisOfKb.Count = 0 Or kb Is Nothing Then Exit Sub

        repItemCmbReportKB.Items.AddRange(lisOfKb.ListOfNames)
        cmbReportKB.EditValue = kb.Name
        repItemCmbReportKB.TextEditStyle = TextEditStyles.DisableTextEditor

    End Sub

    ''' <summary>
    ''' Filled only on the first call, so later calls keep the user's choice. These strings must
    ''' match the cases in setReport and cmbBerichtsart_EditValueChanged.
    ''' </summary>
    Friend Sub loadReportBerichtsartCombo()
        Dim collofBerichtsarten() As String = New String() {"Monatsübersicht", "Buchungskontoübersicht", "Buchungskontodetail",
            "Kostenstellenübersicht", "Kostenstellendetail"}
        If repItemBerichtsart.Items.Count = 0 Then


            repItemBerichtsart.Items.Clear()
            repItemBerichtsart.Items.AddRange(collofBerichtsarten)
            cmbBerichtsart.EditValue = repItemBerichtsart.Items(0)
            repItemBerichtsart.TextEditStyle = TextEditStyles.DisableTextEditor

        End If
    End Sub
#Region "private subs"
    ''' <summary>
    ''' Setzen des Druckergebnisses in der Vorschau
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub setReport()

        ' Guards: both dates set, Von not after Bis, business data loaded and a report book
        ' chosen. If any fails, nothing is rebuilt and the preview keeps the last report.
        If dteReportVon.EditValue Is Nothing OrElse dteReportBis.EditValue Is Nothing Then Exit Sub
        If CDate(dteReportVon.EditValue) > CDate(dteReportBis.EditValue) Then Exit Sub
        If _CurrGDaten Is Nothing Then Exit Sub
        If getReportKB() Is Nothing Then Exit Sub


        Dim reportKB As Kassenbuch = getReportKB()
        Dim vonDatum As Date = getReportDateVon()
        Dim bisDatum As Date = getReportDateBis()

        ' The viewer and its ribbon are set up on the first call only; on later calls the viewer
        ' is already among the controls, so the preview groups and handlers are not added twice.
        If Not GridControl1.Controls.Contains(_NewDV) Then
            GridControl1.Controls.Add(_NewDV)
            _NewDV.Dock = DockStyle.Fill
            _NewRibbonCtrl.BeginInit()
            _NewRibbonCtrl.Initialize(RibbonControl1, _StBAr)
            _NewRibbonCtrl.EndInit()
            _NewRibbonCtrl.DocumentViewer = _NewDV

            ' The preview page stays hidden, and its Export group may not be minimised.
            RibbonControl1.Pages("Druckvorschau").Visible = False
            RibbonControl1.Pages("Druckvorschau").Groups.Item("Export").AllowMinimize = False

            ' Preview groups other than Background, Document and Close move into the Berichte
            ' page, and the Druckvorschau page itself stays hidden. The loop runs over a copy,
            ' because a moved group leaves the Druckvorschau page's collection.
            For Each grp As DevExpress.XtraBars.Ribbon.RibbonPageGroup In RibbonControl1.Pages("Druckvorschau").Groups.Cast(Of DevExpress.XtraBars.Ribbon.RibbonPageGroup).ToList()
                Select Case grp.Name
                    Case Is = "Background"
                    Case Is = "Document"
                    Case Is = "Close"
                    Case Else
                        RibbonControl1.Pages("Berichte").Groups.Add(grp)


                End Select
            Next

            ' Zoom and page changes both refresh the status caption.
            AddHandler _NewDV.ZoomChanged, AddressOf setZoomAndCurrReportPage
            AddHandler _NewDV.SelectedPageChanged, AddressOf setZoomAndCurrReportPage
        End If

        ' The selected text decides the report class; an unknown text builds no report.
        Dim selectedReportType As String = cmbBerichtsart.EditValue
        Select Case selectedReportType
            Case "Monatsübersicht"
                Dim report As New ReportMonatsübersicht

                report.setHeaderFooter(reportKB, _CurrGDaten, vonDatum, bisDatum)
                report.setDatenquelle(reportKB, vonDatum, bisDatum)
                'neuen Bestand berechnen
                report.setBestände(reportKB, vonDatum, bisDatum)
                report.setBelegformat(reportKB)
                report.showPrintPreview(_NewDV, _CurrGDaten)

                ' Only the monthly overview goes on to offer closing the month.
                checkToAbschließen()

            Case "Buchungskontoübersicht"

                Dim report As New ReportKontoübersicht

                report.setHeaderFooter(reportKB, _CurrGDaten, vonDatum, bisDatum)
                report.setDatenquelle(reportKB, vonDatum, bisDatum)
                report.showPrintPreview(_NewDV, _CurrGDaten)

            Case "Buchungskontodetail"

                Dim report As New ReportKontoübersichtDetail

                report.setHeaderFooter(reportKB, _CurrGDaten, vonDatum, bisDatum)
                report.setDatenquelle(reportKB, vonDatum, bisDatum)
                report.setBelegformat(reportKB)
                report.showPrintPreview(_NewDV, _CurrGDaten)

            Case "Kostenstellenübersicht"
                Dim report As New ReportKStellenübersicht

                report.setHeaderFooter(reportKB, _CurrGDaten, vonDatum, bisDatum)
                report.setDatenquelle(reportKB, vonDatum, bisDatum)
                report.showPrintPreview(_NewDV, _CurrGDaten)

            Case "Kostenstellendetail"
                Dim report As New ReportKStellenübersichtDetail

                report.setHeaderFooter(reportKB, _CurrGDaten, vonDatum, bisDatum)
                report.setDatenquelle(reportKB, vonDatum, bisDatum)
                report.setBelegformat(reportKB)
                report.showPrintPreview(_NewDV, _CurrGDaten)

        End Select
        ' Runs after every rebuild, whichever report type was chosen.
        checkToDisableReporting()
    End Sub

    Private Sub setZoomAndCurrReportPage(ByVal sender As Object, e As EventArgs)
        If _NewDV Is Nothing Then Exit Sub
        ' Zoom 0.75 becomes "75", and SelectedPageIndex 0 is shown as page 1.
        Dim zoomlstr As String = CInt(_NewDV.Zoom * 100).ToString
        Dim pageNumber As String = (_NewDV.SelectedPageIndex + 1).ToString
        Dim pageCount As String = _NewDV.PrintingSystem.PageCount.ToString


        ' The caption item is hidden until the first zoom or page event and is shown from then on.
        If stcZoomAndCurrReportPage.Visibility = DevExpress.XtraBars.BarItemVisibility.Never Then
            stcZoomAndCurrReportPage.Visibility = DevExpress.XtraBars.BarItemVisibility.Always

        End If
        stcZoomAndCurrReportPage.Caption = String.Format("Zoom: {0}%  Seite {1} von {2}",
                                    zoomlstr, pageNumber, pageCount)
    End Sub
#End Region

    Private Sub setReportDate(ByVal von As Date)
        ' Each date change fires setReport. Clearing both first makes the guard skip the
        ' intermediate state, so exactly one report is built once Bis is set.
        dteReportVon.EditValue = Nothing
        dteReportBis.EditValue = Nothing
        dteReportVon.EditValue = von
        ' One month minus a day: Von on the 1st of a 31-day month gives the 31st; Von on the 15th
        ' gives the 14th of the next month.
        dteReportBis.EditValue = von.AddMonths(1).AddDays(-1)

    End Sub
    Private Sub setReportDate(ByVal von As Date, ByVal bis As Date)
        ' Clearing both first means only the final assignment of Bis triggers a report.
        dteReportVon.EditValue = Nothing
        dteReportBis.EditValue = Nothing
        dteReportVon.EditValue = von
        dteReportBis.EditValue = bis

    End Sub
    Private Function getReportDateVon() As Date
        ' The Object EditValue is converted implicitly to Date; setReport reads it only after its
        ' guard has checked that it is not Nothing.
        Return dteReportVon.EditValue
    End Function
    Private Function getReportDateBis() As Date
        Return dteReportBis.EditValue
    End Function
    Private Function getReportKB() As Kassenbuch
        ' No selection or no items gives Nothing, which setReport treats as "no report".
        If cmbReportKB.EditValue Is String.Empty Or repItemCmbReportKB.Items.Count = 0 Then Return Nothing

        Dim KBString As String = cmbReportKB.EditValue.ToString
        ' The name's position in the combo items serves as the index into _CurrListOfKB.
        Dim KBIndex As Integer = repItemCmbReportKB.Items.IndexOf(KBString)
        Return _CurrListOfKB.Item(KBIndex)

    End Function

    Public Sub dte_Spin(sender As Object, e As SpinEventArgs)
        ' Marking the spin as handled stops the up/down keys and the mouse wheel from changing the
        ' date.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Another report kind or cash book sets the period by the rule of the page entry, and the new
    ''' dates show the report. While the page is being entered (GridView6 not yet shown), the page
    ''' entry sets the period itself.
    ''' </summary>
    Private Sub cmbBerichtsart_EditValueChanged(sender As Object, e As EventArgs) Handles cmbBerichtsart.EditValueChanged, cmbReportKB.EditValueChanged
        ' Reacts only while the report view is the main view. A monthly overview covers the period
        ' month; every other type covers the book's whole date range.
        If GridControl1.MainView IsNot GridView6 Then Exit Sub
        If cmbBerichtsart.EditValue.ToString = "Monatsübersicht" Then
            setReportDate(getZeitraum)
        Else
            setReportDate(getReportKB.Anfangsdatum, getReportKB.Enddatum)
        End If
    End Sub

    Private Sub dteReport_EditValueChanged(sender As Object, e As EventArgs) Handles dteReportVon.EditValueChanged, dteReportBis.EditValueChanged
        ' Each change of Von or Bis rebuilds the report.
        setReport()
    End Sub

    Private Sub dteReport_ShownEditor(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles dteReportVon.ShownEditor, dteReportBis.ShownEditor
        ' The spin handler is attached to the in-place DateEdit each time the editor is shown.
        AddHandler CType(e.Item.Manager.ActiveEditor, DateEdit).Spin, AddressOf dte_Spin
    End Sub


    Private Sub checkToAbschließen()
        Dim reportKB As Kassenbuch = getReportKB()
        ' Vouchers are read fresh from the database for the report book. Without vouchers in Von's
        ' month there is nothing to close.
        Dim listofbelege As ListOfBeleg = ListOfBeleg.loadFromDB(reportKB.KBNummer)
        If listofbelege.Count = 0 OrElse listofbelege.getNumberOfBelegeInMonth(getReportDateVon) = 0 Then Exit Sub

        ' The question comes only for a month not yet closed, and its default answer is No.
        If reportKB.isAbgeschlossen(listofbelege, getReportDateVon) = False Then

            Dim strMsg As String = "Möchten Sie das Kassenbuch '{0}' für den Monat {1} {2} abschließen?"
            Dim strKB As String = reportKB.Name
            ' MonthName returns the month's name for the culture in use.
            Dim strMonth As String = MonthName(getReportDateVon.Month)
            Dim strYear As String = getReportDateVon.Year.ToString

            Dim msg As DialogResult = XtraMessageBox.Show(String.Format(strMsg, strKB, strMonth, strYear),
                                                          "Monatsabschluss", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                         MessageBoxDefaultButton.Button2)
            If msg = DialogResult.Yes Then
                ' Closes the month given by Von for the report book's vouchers.
                listofbelege.abschließen(getReportDateVon, True)

                'Damit der neue Bestand im Grid erscheint, _CurrList geladen werden
                If reportKB.KBNummer = _CurrKB.KBNummer Then
                    _CurrListOfBelege = ListOfBeleg.loadFromDB(_CurrKB.KBNummer)
                    setGrid()
                End If
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The report area has no shortcuts of its own; switching to it only releases those of all
    ''' other areas.
    ''' </summary>
    Private Sub setShortcutsBerichte()

        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShorcutsDatenbank()
        resetShortcutsEinst()

    End Sub

#End Region

End Class
End Namespace
