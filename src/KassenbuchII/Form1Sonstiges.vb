Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Drawing
Imports DevExpress.Utils
Imports System.Reflection
Imports System.IO

Namespace KassenbuchII
Partial Public Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    Friend Sub loadProcedures()
        setDateeditToNotChangeMonthAndYear()
        ' The three lists are loaded first because the combo and lookup editors below are filled
        ' from them.
        _CurrListOfKB = ListOfKassenbuch.loadFromDB()
        _CurrListOfKontos = ListOfKonto.loadFromDB()
        _CurrListOfKStellen = ListOfKostenstelle.loadFromDB()

        loadKBCombo(_CurrListOfKB)
        _CurrListOfKontos.loadGridLookUpEdits(repGridLookupBez, repGridLookupBKNummer, _CurrListofBuchungen)
        _CurrListOfKStellen.loadGridLookupEdits(repGridLookupKStName, repGridLookupKStIDNummer)

        ' The company data must be loaded before the status bar and the autosave timer, which both
        ' read it.
        _CurrGDaten = Geschäftsdaten.getGDaten
        setStatusbar()
        setTimerForAutosave(_CurrGDaten)

        setShortcutsBuchung()
        setFrame()

        disableGridLookupEditInAutoFilterRow()
        setFormAndLayoutSettings()
        disableSorting()
    End Sub

    Friend Sub setStatusbar()
        ' The company name is shown only once the company data is complete.
        If _CurrGDaten IsNot Nothing AndAlso _CurrGDaten.isCompleted Then
            stcGeschäftsdaten.Caption = _CurrGDaten.ToString
        Else
            stcGeschäftsdaten.Caption = ""
        End If
    End Sub

    Friend Sub disableSorting()
        ' With sorting off, rows keep the order in which they were loaded.
        GridView1.OptionsCustomization.AllowSort = False
    End Sub

    Private Sub setFrame()
        Me.Text = String.Format("Muster-Kassenbuch©, Version: {0}", getProductVersion)
    End Sub

    Friend Function getProductVersion() As String
        ' ProductVersion is read from the version info of the running assembly file.
        Return System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion.ToString
    End Function

    Private Function isEditable(ByVal view As GridView) As Boolean
        Return view.OptionsBehavior.Editable
    End Function


    Private Sub checkToDisableReporting()
        ' A company name of four characters or fewer counts as not set up. For example, "GmbH"
        ' disables print and export even with a valid licence.
        If _CurrGDaten Is Nothing OrElse _CurrGDaten.Name.Length <= 4 Then
            disableExportAndPrint()
        Else
            If _CurrGDaten.isTestversion OrElse Not _CurrGDaten.hasValidEntity OrElse Not My.Settings.hasValidLicense Then
                disableExportAndPrint()
            Else
                enableExportAndPrint()
            End If
        End If
    End Sub

    Private Sub disableExportAndPrint()
        ' Nothing changes, not even the ribbon groups, until the preview's printing system exists.
        If _NewDV.PrintingSystem IsNot Nothing Then
            RibbonControl1.Pages("Berichte").Groups("Print").Enabled = False
            RibbonControl1.Pages("Berichte").Groups("Export").Enabled = False
            setTextWatermark(_NewDV.PrintingSystem)
            ' In the restricted mode only SaveFile stays visible in the preview, while Print and
            ' ExportDirect are hidden. enableExportAndPrint does the exact inverse.
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.SaveFile, CommandVisibility.All)
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.Print, CommandVisibility.None)
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.ExportDirect, CommandVisibility.None)
        End If
    End Sub

    Private Sub enableExportAndPrint()
        If _NewDV.PrintingSystem IsNot Nothing Then
            RibbonControl1.Pages("Berichte").Groups("Print").Enabled = True
            RibbonControl1.Pages("Berichte").Groups("Export").Enabled = True
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.SaveFile, CommandVisibility.None)
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.Print, CommandVisibility.All)
            _NewDV.PrintingSystem.PrintingDocument.PrintingSystem.SetCommandVisibility(PrintingSystemCommand.ExportDirect, CommandVisibility.All)
        End If
    End Sub

    Public Sub setTextWatermark(ByRef ps As PrintingSystemBase)
        'hier word die Textwatermark für die Vorschau auf die Berichterstellung festgelegt
        If ps IsNot Nothing Then
            Dim wm As New Watermark
            wm.Text = "Testversion" & vbCrLf & "Druck nur in Vollversion"
            wm.TextDirection = DirectionMode.ForwardDiagonal
            wm.Font = New Font(wm.Font.FontFamily, 50, FontStyle.Bold)
            wm.ForeColor = Color.Red
            wm.ShowBehind = False
            ' The watermark covers pages 1 to 50 only.
            wm.PageRange = "1-50"
            ' CopyFrom takes over the settings into the printing system's own watermark, so the
            ' local object is not kept.
            ps.Watermark.CopyFrom(wm)
        End If
    End Sub

    ''' <summary>
    ''' A False result tells the caller to stop the running action. Yes saves and fails only if the
    ''' active editor does not validate. No discards the pending lines. Cancel always stops.
    ''' </summary>
    Private Function checkToSaveBuchungszeilen() As Boolean
        Dim msg As String = "Möchten Sie die geänderten oder neu angelegten Buchungszeilen speichern?"
        If _TempListOfBuchungszeilen.Count > 0 Then 'Abfrage ob BZ in temporärer Liste vorhanden sind. Wenn ja --> prüfen ob gespeichert werden soll
            Select Case XtraMessageBox.Show(msg, "Buchungszeilen speichern", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    btnAlleSpeichern.PerformClick()
                    If Not GridControl1.MainView.ValidateEditor Then 'Validate Editor nimmt keine Eingabe in die Tabelle
                        'An, wenn eine Zelle Werte entgegen nimmt. Wird auf nothing gestellt nach Beenden der Zelleinabe
                        'Mit dieser Methode wird gecheckt, ob die ZE noch Eingabe entgegen nimmt und wird die Eingabe beendet.
                        Return False 'wenn Fehler, dann zurückgeben, warum Ereignis nicht fortgeführt werden soll
                    End If
                Case DialogResult.No
                    _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)
                Case DialogResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Function checkToSaveEinstellungen() As Boolean
        Dim msg As String = "Möchten Sie die geänderten Einstellungen speichern?"
        ' The question is asked only while the settings page is shown and its save button is
        ' enabled. "No" continues without saving.
        If RibbonControl1.SelectedPage Is rpEinstellungen AndAlso btnEinstSpeichern.Enabled Then
            Select Case XtraMessageBox.Show(msg, "Einstellungen speichern", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    btnEinstSpeichern.PerformClick()
                Case DialogResult.No
                Case DialogResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Sub setDateeditToNotChangeMonthAndYear()
        ' This flag is static and applies to every date mask in the program. Select-all followed
        ' by typing then keeps the existing month and year.
        DevExpress.Data.Mask.DateTimeMaskManager.DoNotClearValueOnInsertAfterSelectAll = True
    End Sub


    ''' <summary>
    ''' Setzt das Form, Layout und Einstellungen beim Programmstart wie zuletzt verwendet
    ''' </summary>
    Private Sub setFormAndLayoutSettings()
        Me.WindowState = My.Settings.Form1WindState 'setze Windowstate des Fensters auf den Wert, die in der letzten Sitzung verwendet wurde.
        ' A size of 0x0 means no size has been saved yet, so the designer size is kept.
        If My.Settings.Form1Size <> New Size(0, 0) Then 'setze Größe des Fensters auf die Größe, die in der letzten Sitzung verwendet wurde.
            Me.Size = My.Settings.Form1Size
        End If

        If My.Settings.SkinName IsNot String.Empty Then 'setze das Layout auf das Layout, welches zuletzt verwendet wurde.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = My.Settings.SkinName
        End If

        'Die Spaltenbreite der Gridview wird auf die von der letzten Sitzung verwendeten Breite gestellt.
        For i As Integer = 1 To 5
            Dim xmlLayoutFilename As String = String.Format("{0}Gridview{1}_SaveLayoutToXML.xml", Datenbank.Folder, i)
            If File.Exists(xmlLayoutFilename) Then
                GridControl1.ViewCollection.Item(i - 1).RestoreLayoutFromXml(xmlLayoutFilename)
            End If
        Next

        'Wenn die Default-Gridviewansichten noch nicht existieren, sollen Sie hier erstellt werden, so dass die Option
        'Ansicht zurücksetzten auch direkt funktioniert.
        For i As Integer = 1 To 5
            Dim xmlDefaultFilename As String = String.Format("{0}Gridview{1}_SaveDefaultToXML.xml", Datenbank.Folder, i)
            If Not File.Exists(xmlDefaultFilename) Then
                ' No file is written while the database folder does not exist.
                If Directory.Exists(Datenbank.Folder) Then
                    GridControl1.ViewCollection.Item(i - 1).SaveLayoutToXml(xmlDefaultFilename)
                End If
            End If
        Next

        'ändert die Caption des KBCombos auf den Namen, der am Ende der letzten Sitzung verwendet wurde.
        cmbKassenbuch.Caption = My.Settings.KBComboCaption

        'entfernt die Summenanzeige bei Programmstart aus dem Footer
        setFooter()
    End Sub


    ''' <summary>
    ''' Setzt das Form, Layout und Einstellungen beim Programmstart wie zuletzt verwendet.
    ''' Sollten aber einige Ribbpages noch zeitgetriggerg aktiviert sein, wird dieser Aufruf nicht ausgeführt.
    ''' </summary>
    Private Sub setFormAndLayoutSettings(ByVal nrOfRibbonPages As Integer)
        ' More than five pages skips everything. Otherwise views 1 to nrOfRibbonPages are handled,
        ' so ViewCollection must hold at least that many views.
        If nrOfRibbonPages <= 5 Then
            Me.WindowState = My.Settings.Form1WindState 'setze Windowstate des Fensters auf den Wert, die in der letzten Sitzung verwendet wurde.
            If My.Settings.Form1Size <> New Size(0, 0) Then 'setze Größe des Fensters auf die Größe, die in der letzten Sitzung verwendet wurde.
                Me.Size = My.Settings.Form1Size
            End If

            If My.Settings.SkinName IsNot String.Empty Then 'setze das Layout auf das Layout, welches zuletzt verwendet wurde.
                DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = My.Settings.SkinName
            End If

            'Die Spaltenbreite der Gridview wird auf die von der letzten Sitzung verwendeten Breite gestellt.
            For i As Integer = 1 To nrOfRibbonPages
                Dim xmlLayoutFilename As String = String.Format("{0}Gridview{1}_SaveLayoutToXML.xml", Datenbank.Folder, i)
                If File.Exists(xmlLayoutFilename) Then
                    GridControl1.ViewCollection.Item(i - 1).RestoreLayoutFromXml(xmlLayoutFilename)
                End If
            Next

            'Wenn die Default-Gridviewansichten noch nicht existieren, sollen Sie hier erstellt werden, so dass die Option
            'Ansicht zurücksetzten auch direkt funktioniert.
            For i As Integer = 1 To nrOfRibbonPages
                Dim xmlDefaultFilename As String = String.Format("{0}Gridview{1}_SaveDefaultToXML.xml", Datenbank.Folder, i)
                If Not File.Exists(xmlDefaultFilename) Then
                    If Directory.Exists(Datenbank.Folder) Then
                        GridControl1.ViewCollection.Item(i - 1).SaveLayoutToXml(xmlDefaultFilename)
                    End If
                End If
            Next

            'ändert die Caption des KBCombos auf den Namen, der am Ende der letzten Sitzung verwendet wurde.
            cmbKassenbuch.Caption = My.Settings.KBComboCaption

            'entfernt die Summenanzeige bei Programmstart aus dem Footer
            setFooter()
        End If
    End Sub


    Private Sub resetFormAndLayoutSettings()
        Dim msg As String = "Möchten Sie alle Änderungen an der Ansicht des Programms zurücksetzen?"
        Dim standardSize As New Size(1280, 800)
        ' Button2 makes "No" the default, so pressing Enter does not reset the view.
        If XtraMessageBox.Show(msg, "Ansicht zurücksetzen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.Size = standardSize 'setzt die Größe des Formulars auf die standartmäßig festgelegte Größe zurück.
            ' StartPosition takes effect only when the form is shown again. It does not move the
            ' open window.
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation 'setzt Startposition auf den Default--> EInschub in Fensterposition in OS
            Me.WindowState = FormWindowState.Normal

            For i As Integer = 1 To 5
                restoreLayoutForGrid(i) 'setzt die Default-Layout der Gridview zurück.
            Next

        End If
        ' The footer is rebuilt even when the user answers "No".
        setFooter()
    End Sub

    ''' <summary>
    ''' Only view i is reset here, but the window size and state are reset as well.
    ''' </summary>
    Private Sub resetFormAndLayoutSettings(ByVal i As Integer)
        Dim msg As String = "Möchten Sie alle Änderungen an der aktuellen Ansicht zurücksetzen?"
        Dim standardSize As New Size(1280, 800)
        If XtraMessageBox.Show(msg, "Ansicht zurücksetzen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Me.Size = standardSize 'setzt die Größe des Formulars auf die standartmäßig festgelegte Größe zurück.
            Me.StartPosition = FormStartPosition.WindowsDefaultLocation 'setzt Startposition auf den Default--> EInschub in Fensterposition in OS
            Me.WindowState = FormWindowState.Normal

            restoreLayoutForGrid(i) 'setzt die Default-Layout der Gridview zurück.
        End If
        setFooter()
    End Sub

    ''' <summary>
    ''' i is 1-based, matching the number in the file name.
    ''' </summary>
    Private Sub restoreLayoutForGrid(ByVal i As Integer)
        Dim xmlDefaultFilename As String = String.Format("{0}Gridview{1}_SaveDefaultToXML.xml", Datenbank.Folder, i)
        If File.Exists(xmlDefaultFilename) Then
            GridControl1.ViewCollection.Item(i - 1).RestoreLayoutFromXml(xmlDefaultFilename)
        End If
    End Sub


    Private Sub saveFormAndLayoutSettings()
        If Me.WindowState <> FormWindowState.Minimized Then
            My.Settings.Form1WindState = Me.WindowState 'Sichert die letzte Größe des Fensters, if must have sonst kommt beim Programmstart der Windowstate normal oder minimized.
            My.Settings.Form1Size = Me.Size
        End If

        'Die Spaltenbreite der Gridview wird am Ende der Sitzung gesichert und bei der nächsten Sitzung als Default-Layout übernommen.
        For i As Integer = 1 To 5
            Dim xmlLayoutFilename As String = String.Format("{0}Gridview{1}_SaveLayoutToXML.xml", Datenbank.Folder, i)
            ' The session layout files are overwritten on every save. The default files are never
            ' touched here.
            If Directory.Exists(Datenbank.Folder) Then
                GridControl1.ViewCollection.Item(i - 1).SaveLayoutToXml(xmlLayoutFilename)
            End If
        Next

        If _CurrKB IsNot Nothing Then 'Sichert den Namen des Kassenbuchs, welches aktuell ausgewählt ist
            My.Settings.KBName = _CurrKB.Name
        End If
        If _CurrGDaten IsNot Nothing Then 'Sichert die Firmierung
            My.Settings.Firmierung = _CurrGDaten.Name
        End If

        'Sichert die Bezeichnung des KBCombos
        My.Settings.KBComboCaption = cmbKassenbuch.Caption

    End Sub

    Private Sub clearFilterAndFind()
        Dim activeView As New DevExpress.XtraGrid.Views.Grid.GridView
        ' Column filters and the find text are cleared only when the main view is a plain
        ' GridView.
        If GridControl1.MainView IsNot Nothing AndAlso GridControl1.MainView.GetType.ToString = "DevExpress.XtraGrid.Views.Grid.GridView" Then
            activeView = GridControl1.FocusedView
            activeView.ClearColumnsFilter()
            ' An empty string clears the find panel filter.
            activeView.ApplyFindFilter("")
        End If
    End Sub

    Private Sub Gridview1ActiveEditor_EditValueChanged(sender As Object, e As EventArgs)
        If GridView1.ActiveEditor.EditValue IsNot Nothing Then 'GridView1.ActiveEditor == nothing wenn eine andere Zelle als BetragNetto aktuell ausgewält ist
            ' Empty text is posted so that a deleted amount reaches the row. Text ending in "," or
            ' ",0" is held back so the user can keep typing decimals: "12," and "12,0" stay in the
            ' editor, while "12,5" or "12" is posted.
            If GridView1.ActiveEditor.EditValue.ToString Is String.Empty OrElse GridView1.ActiveEditor.EditValue.ToString.Last <> ","c Then
                'Abfragen ob string leer ist, da bei Validate (ValidateRow) von xterator den Betrag komplett löschen kann (wird ein Beleg gelöscht ist der betrag ein empty string)
                If GridView1.ActiveEditor.EditValue.ToString Is String.Empty OrElse Not GridView1.ActiveEditor.EditValue.ToString.EndsWith(",0") Then
                    ' Posting here writes the value into the row while the cell is still being
                    ' edited, not only when the user leaves the cell.
                    GridView1.PostEditor()
                End If
            End If
        End If
    End Sub

    Private Sub disableGridLookupEditInAutoFilterRow()
        'alle Spalten in der Gridview1, die als Editor GridLookupEdit haben, sollen in der AutFilterRow auch nur als TextEdit angezeigt werden.
        'so kann man nach dem Kontonamen natürlich auch über die findpanel suchen, aber man kann den Anfangsbuchstaben eintragen, um die Liste
        'der Buchungskonten auf die, die mit dem Buchstaben beginnnen zu filtern.
        For Each col As GridColumn In GridView1.Columns
            If col.ColumnEdit IsNot Nothing Then
                If col.ColumnEdit.EditorTypeName = "GridLookUpEdit" Then
                    ' DisplayText makes the auto filter row compare against the shown account name
                    ' instead of the stored key value.
                    col.FilterMode = DevExpress.XtraGrid.ColumnFilterMode.DisplayText
                End If
            End If
        Next
    End Sub

    Private Sub checkForStartWizard()
        If _CurrGDaten IsNot Nothing AndAlso Not _CurrGDaten.isCompleted Then
            frmWzrdStart.ShowDialog()
        End If
        ' This runs whether or not the wizard was shown, so a missing cash book is reported right
        ' after setup.
        checkIfKassenbuchExists()
    End Sub

    Private Sub checkLicense()
        Dim resSuccess As Boolean
        Dim response As String
        ' Trial versions skip the online check entirely.
        If _CurrGDaten IsNot Nothing AndAlso Not _CurrGDaten.isTestversion Then
            Dim keyHash As String = frmWzrdLizenz.GetKeyHashFor(_CurrGDaten.Lizenz)
            response = frmWzrdLizenz.getXMLResponseFromWebService(keyHash, resSuccess)
            If Not resSuccess Then
                If Not My.Settings.hasValidLicense Then
                    'wenn die Response nicht erfolgreich war (Timeout, DNS-Error, usw.) und die Lizenz bisher noch nicht als gültig geprüft wurde
                    'oder hasVL als false geprüft wurde, dann gilt die Lizenz als ungültig und es wird die Messagebox ausgegeben.
                    'Ansonsten, falls die Lizenz als gültig geprüft wurde (hasVL == true), wird die Response unterdrückt und die Vollversion wird geladen.
                    invalidLicenseDetected("")
                    Exit Sub
                End If
            ElseIf resSuccess Then 'hier ist der Responsecode erfolgreich erkannt worden
                response = frmWzrdLizenz.getResultFromXML(response)
                ' The parsed result counts as an error code only when it is numeric. Any other
                ' result marks the licence as valid.
                If IsNumeric(response) Then
                    invalidLicenseDetected(response)
                    Exit Sub
                Else
                    ' This stays True in the settings until invalidLicenseDetected clears it.
                    ' Later starts without a connection then keep the full version.
                    My.Settings.hasValidLicense = True
                End If
            End If
        End If
    End Sub

    Private Sub invalidLicenseDetected(ByVal errCode As String)
        Dim msg As String = ""
        ' The flag is reset before the message is shown, whatever errCode holds.
        My.Settings.hasValidLicense = False
        Select Case True
            Case errCode Is String.Empty
                msg = "Sie verfügen über keinen gültigen Lizenzschlüssel." & vbCrLf &
                          "Das Programm wird auf die eingeschränkte Testversion zurückgesetzt." & vbCrLf &
                          "Bei weiteren Fragen wenden Sie sich bitte an support@kassenbuch-hilfe.example"
            Case IsNumeric(errCode) 'wenn Fehlercode geliefert wird
                ' The numeric string is converted to the enum, so "Grund" shows the member name
                ' for a defined code and the bare number otherwise.
                Dim errC As frmWzrdLizenz.LicenseValidationCode = errCode
                msg = String.Format("Sie verfügen über keinen gültigen Lizenzschlüssel." & vbCrLf &
                                "Grund: {0}" & vbCrLf &
                                "Das Programm wird auf die eingeschränkte Testversion zurückgesetzt." & vbCrLf &
                                "Bei weiteren Fragen wenden Sie sich bitte an: support@kassenbuch-hilfe.example", errC)
        End Select
        XtraMessageBox.Show(msg, "Ungültiger Lizenzschlüssel", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Sollte die Routine bei Programmstart ausgeführt werden, wird der Zeitraum des aktuellen auf das Datum vom Vormonat eingestellt.
    ''' Es werden dabei die Beginn und Endgrenzen von dem KB mitberücksichtigt.
    ''' </summary>
    Private Sub setInitGrid()
        If RibbonControl1.SelectedPage Is rpBuchung Then
            ' The start period is the first day of the previous month. In January AddMonths(-1)
            ' rolls over to December of the previous year.
            Dim aktDateInit As DateTime = New DateTime(Now.Year, Now.Month, 1)
            Dim zeitraumInit As DateTime = aktDateInit.AddMonths(-1)

            If _CurrKB IsNot Nothing AndAlso _CurrListOfKB.Count <> 0 Then
                ' The period is clamped to the cash book's range, always using the first day of
                ' that month.
                If zeitraumInit > _CurrKB.Enddatum Then
                    zeitraumInit = New DateTime(_CurrKB.Enddatum.Year, _CurrKB.Enddatum.Month, 1)
                ElseIf zeitraumInit < _CurrKB.Anfangsdatum Then
                    zeitraumInit = New DateTime(_CurrKB.Anfangsdatum.Year, _CurrKB.Anfangsdatum.Month, 1)
                End If

                setZeitraum(zeitraumInit)
                ListOfBuchung.fillGridFromDT(_CurrKB.KBNummer, zeitraumInit) 'Buchungszeilen des aktuellen Kassenbuchs und des Vormonats werden im Grid angezeigt

                ' A closed period makes the grid read-only. Otherwise it is editable again.
                If _CurrKB.isAbgeschlossen(_CurrListOfBelege, getZeitraum) Then 'Wenn das aktuelle Kassenbuch abgeschlossen ist, dann soll die Gridview hier readonly sein.
                    GridView1.OptionsBehavior.Editable = False
                Else
                    GridView1.OptionsBehavior.Editable = True
                End If

                If GridView1.RowCount = 0 Then
                    ' In an empty month a new booking line is created at once.
                    btnNeueBZ.PerformClick() 'eine neue Buchung wird angelegt, falls noch keine Buchungen in dem Monat vorhanden sind.
                End If

                setFocusOnRow()
                '############################### START Setzen der Führungsnullen für Belegnummern
                'Format wird auf "0" mit Kassenbuchlänge gestellt
                repItemBelegNr.DisplayFormat.FormatType = FormatType.Numeric
                ' The length of the receipt number sets the leading zeros. A length of 4 gives
                ' "{0:d4}", so 7 is shown as 0007.
                repItemBelegNr.DisplayFormat.FormatString = "{0:d" & _CurrKB.LängeBelegnummer & "}"
                '############################### ENDE Setzen der Führungsnullen für Belegnummern
            End If
        End If
    End Sub

    Friend Sub setGrid()
        ' Because of AndAlso, the cash book check runs only on the booking page. It can show a
        ' dialog and switch to the cash book page.
        If RibbonControl1.SelectedPage Is rpBuchung AndAlso checkIfKassenbuchExists() Then
            If _CurrKB Is Nothing Or _CurrListOfKB.Count = 0 Then Exit Sub
            ' This applies the same clamping to the cash book range as setInitGrid.
            If getZeitraum() > _CurrKB.Enddatum Then
                Dim newValue As New DateTime(_CurrKB.Enddatum.Year, _CurrKB.Enddatum.Month, 1)
                setZeitraum(newValue)
            ElseIf getZeitraum() < _CurrKB.Anfangsdatum Then
                Dim newValue As New DateTime(_CurrKB.Anfangsdatum.Year, _CurrKB.Anfangsdatum.Month, 1)
                setZeitraum(newValue)
            End If

            ListOfBuchung.fillGridFromDT(_CurrKB.KBNummer, getZeitraum()) 'Buchungszeilen des aktuellen Kassenbuchs und des der aktuellen ZR werden im Grid angezeigt
            '############################### START Setzen der Führungsnullen für Belegnummern
            'Format wird auf "0" mit Kassenbuchlänge gestellt
            repItemBelegNr.DisplayFormat.FormatType = FormatType.Numeric
            repItemBelegNr.DisplayFormat.FormatString = "{0:d" & _CurrKB.LängeBelegnummer & "}"
            '############################### ENDE Setzen der Führungsnullen für Belegnummern
            If _CurrKB.isAbgeschlossen(_CurrListOfBelege, getZeitraum) Then 'Wenn das aktuelle Kassenbuch abgeschlossen ist, dann soll die Gridview hier readonly sein.
                GridView1.OptionsBehavior.Editable = False
            Else
                GridView1.OptionsBehavior.Editable = True
            End If

            If GridView1.RowCount = 0 Then
                btnNeueBZ.PerformClick() 'eine neue Buchung wird angelegt, falls noch keine Buchungen in dem Monat vorhanden sind.
            End If

            setFocusOnRow()

        End If
    End Sub

    Private Sub setZeitraum(ByVal dt As DateTime)
        dteBelegzeitraum.Edit.DisplayFormat.FormatType = FormatType.Custom
        dteBelegzeitraum.Edit.DisplayFormat.FormatString = "MMMM yyyy"
        ' The popup is disabled and the field shows only month and year, so the period is not
        ' picked through the calendar.
        dteBelegzeitraum.CanOpenEdit = False
        repItemDteBuchungenImMonat.Buttons(0).Visible = False
        dteBelegzeitraum.EditValue = dt
    End Sub

    Friend Function getZeitraum() As DateTime
        ' EditValue is converted to DateTime. Nothing becomes DateTime.MinValue.
        getZeitraum = dteBelegzeitraum.EditValue
    End Function

    'setzt den Footer bzw. die ASummenspalten in der Grid auf den Anfang des Monats und am Ende des Monats
    Friend Sub setFooter(Optional ByVal Ein As Double = 0, Optional ByVal Aus As Double = 0)
        ' Without a cash book, both footer summaries are removed and no balance is shown.
        If _CurrKB Is Nothing OrElse _CurrListOfKB.Count = 0 Then
            GridView1.Columns("Bezeichnung").Summary.Clear()
            GridView1.Columns("BuchungskontoNr").Summary.Clear()
            Exit Sub
        End If

        Select Case chkAlleBuchungen.Checked
            Case True
                Dim an As New GridColumnSummaryItem
                Dim en As New GridColumnSummaryItem
                ' With all bookings shown, the footer holds the cash book's opening balance and
                ' its overall balance.
                an.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("Anfangsbestand: {0}", _CurrKB.Anfangsbestand.ToString("n2")))
                en.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("Endbestand: {0}", _CurrKB.saldo().ToString("n2")))
                ' Clearing first keeps each column at exactly one summary item when the footer is
                ' rebuilt.
                GridView1.Columns("Bezeichnung").Summary.Clear()
                GridView1.Columns("BuchungskontoNr").Summary.Clear()
                GridView1.Columns("Bezeichnung").Summary.Add(an)
                GridView1.Columns("BuchungskontoNr").Summary.Add(en)

            Case False
                Dim an As New GridColumnSummaryItem
                Dim en As New GridColumnSummaryItem
                an.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("Anfangsbestand {0}: {1}", MonthName(getZeitraum.Month), _CurrKB.saldo(getZeitraum).ToString("n2")))
                ' The closing balance is the balance at the first of the next month, adjusted by
                ' the pending amounts. For example, 1.000,00 + 200,00 - 50,00 is shown as
                ' 1.150,00.
                en.SetSummary(DevExpress.Data.SummaryItemType.Custom, String.Format("Endbestand: {0}", (_CurrKB.saldo(getZeitraum.AddMonths(1)) + Ein - Aus).ToString("n2")))
                GridView1.Columns("Bezeichnung").Summary.Clear()
                GridView1.Columns("BuchungskontoNr").Summary.Clear()
                GridView1.Columns("Bezeichnung").Summary.Add(an)
                GridView1.Columns("BuchungskontoNr").Summary.Add(en)
        End Select
    End Sub


    ''' <summary>
    ''' A row counts as new while its Buchungsnummer is not numeric.
    ''' </summary>
    Private Function checkIfInvalidNewRowExists() As Boolean
        If GridView1.RowCount = 0 Then Return False 'Prüfung: Wenn keine Zeilen vorhanden sind
        If GridView1.RowCount = 1 Then 'wenn nur eine Zeile vorhanden ist, dann prüfe, ob eine neue Zeile entstanden ist.
            ' With a single row, the focused row is the one that is checked.
            If Not IsNumeric(CType(GridView1.GetFocusedDataRow, DataRow).Item("Buchungsnummer")) Then Return True
            Return False
        End If
        For i As Integer = 0 To GridView1.RowCount - 1 'checkt alle Zeilen und durchläuft die Schleife, bis eine neue Zeile gefunden wird
            If Not IsNumeric(GridView1.GetRowCellValue(i, "Buchungsnummer")) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' prüft, ob ein Kassenbuch existiert.
    ''' </summary>
    Friend Function checkIfKassenbuchExists() As Boolean
        If _CurrListOfKB.Count > 0 Then
            Return True
        Else
            Dim msg As String = "Ohne Kassenbuch kann keine Buchung durchgeführt werden." & vbCrLf &
                "Möchten Sie jetzt ein Kassenbuch anlegen?"
            Dim btnClicked As DialogResult = XtraMessageBox.Show(msg, "Fehlendes Kassenbuch", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If btnClicked = DialogResult.Yes Then
                RibbonControl1.SelectedPage = rpKassenbuch
                btnKBanlegen.PerformClick()
            End If
            ' False is returned even after the user chose to create a cash book, so callers stop
            ' the current action.
            Return False
        End If
    End Function

    Private Sub setFocusOnRow(ByVal rowHandle As Integer)
        ' Focus is moved only when there is more than one row. A single row keeps its current
        ' focus.
        If GridView1.RowCount > 1 Then
            GridView1.FocusedRowHandle = rowHandle
        End If
    End Sub

    Private Sub setFocusOnRow()
        If GridView1.RowCount > 1 Then
            GridView1.FocusedRowHandle = GridView1.RowCount - 1
        End If
    End Sub

    Private Sub setValuesForBKontoAndKSt(ByVal row As DataRow, ByVal bKontoBez As String, ByVal mwst As Double)
        ' An account is found by its description and VAT rate together, so the same name with
        ' different rates gives different accounts.
        Dim bkont As Konto = _CurrListOfKontos.getBKontoFromBezAndMwSt(bKontoBez, mwst) 'holt den Buchungskonto Obj. mit der Bez. des Bkontos
        ' An unknown description leaves the row unchanged.
        If bkont IsNot Nothing Then
            Dim kst As Kostenstelle = _CurrListOfKStellen.getKStFromKStNr(bkont.KStNummer)
            row("BuchungskontoNr") = bkont.BuchungskontoNr
            row("Kontonummer") = bkont.Kontonummer
            row("KStNummer") = kst.KStNummer
            row("Name") = kst.Name
            row("IDNummer") = kst.IDNummer
        End If
    End Sub

    Private Sub setIDNrForBKonto(ByVal row As DataRow, ByVal bKontoBez As String, ByVal mwst As Double)
        Dim bkont As Konto = _CurrListOfKontos.getBKontoFromBezAndMwSt(bKontoBez, mwst) 'holt den Buchungskonto Obj. mit der Bez. des Bkontos
        If bkont IsNot Nothing Then
            ' Only IDNummer is updated here. Account and cost centre numbers stay as they are.
            Dim idNr As String = _CurrListOfKStellen.getIDNrFromKStNr(bkont.KStNummer)
            row("IDNummer") = idNr
        End If
    End Sub

End Class
End Namespace
