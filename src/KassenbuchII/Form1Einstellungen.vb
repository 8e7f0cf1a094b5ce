' Edits and saves the settings page for the business data, runs the autosave countdown, and fills
' the skin list. Any edit enables the save button. That enabled state, together with the
' confirmation column's AllowEdit flag, is the form's record of unsaved settings and of a pending
' password change. Saving reads the posted LayoutView1 row into a new Geschäftsdaten and checks
' it. If the password changed, it re-keys the database and stores the hash. It then reloads
' _CurrGDaten and restarts the autosave countdown from it.
Imports DevExpress.Skins
Imports DevExpress.XtraEditors


Namespace KassenbuchII
Partial Public Class Form1

#Region "Geschäftsdaten"
    ''' <summary>
    ''' Converts the interval in minutes into timer ticks, so an interval of 5 gives _Cntdwn = 300.
    ''' An interval of 0 or less stops autosave. The guard tests the _CurrGDaten field, while the
    ''' interval is read from the argument.
    ''' </summary>
    Private Sub setTimerForAutosave(gd As Geschäftsdaten)
        If _CurrGDaten IsNot Nothing Then
            Dim i = gd.AutoSaveInterval

            If i > 0 Then
                _Cntdwn = 60 * i
                TimerAutoSave.Start()
            Else
                _Cntdwn = 0
                TimerAutoSave.Stop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Zählt den Countdown sekündlich herunter; bei null werden die offenen Buchungszeilen
    ''' gespeichert und der Countdown beginnt von vorn.
    ''' </summary>
    Private Sub TimerAutoSave_Tick(sender As Object, e As EventArgs) Handles TimerAutoSave.Tick
        ' _Cntdwn drops by one on each tick, so it reaches zero after 60 ticks per configured
        ' minute.
        _Cntdwn -= 1
        If _Cntdwn <= 0 Then
            ' Runs the same path as the "save all" button, which writes only when pending booking
            ' lines exist. setTimerForAutosave then reloads the countdown from the current
            ' interval, so an interval changed since the last start takes effect here.
            btnAlleSpeichern.PerformClick()
            setTimerForAutosave(_CurrGDaten)
        End If
    End Sub

    ''' <summary>
    ''' Jede Änderung auf der Einstellungsseite gibt "Speichern" frei, das zugleich als Merker für
    ''' ungespeicherte Einstellungen dient (checkToSaveEinstellungen).
    ''' </summary>
    Private Sub repItemEinst_EditValueChanged(sender As Object, e As EventArgs) Handles repItemEinstStrasse.EditValueChanged, repItemEinstOrt.EditValueChanged,
        repItemEinstGF.EditValueChanged, repItemEinstSteuerNr.EditValueChanged, repItemEinstUmstID.EditValueChanged, repItemEinstTelefon.EditValueChanged,
        repItemEinstAutoSaveInterval.EditValueChanged, repItemEinstPasswort.EditValueChanged, repItemEinstSkins.EditValueChanged
        btnEinstSpeichern.Enabled = True
    End Sub

    ''' <summary>
    ''' Prüft die Pflichtfelder, das Autospeichern-Intervall und die Passwortbestätigung.
    ''' </summary>
    Private Sub LayoutView1_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles LayoutView1.ValidatingEditor
        ' The check depends on the focused column, so each editor is validated only against its
        ' own rule.
        Select Case LayoutView1.FocusedColumn.FieldName
            Case "Strasse", "Ort", "Steuernummer", "UmsatzsteuerID"
                If Convert.ToString(e.Value) = String.Empty Then
                    e.ErrorText = "Bitte füllen Sie dieses Pflichtfeld aus!"
                    e.Valid = False
                End If
            Case "AutoSaveInterval"
                ' Values outside 0 to 99 are rejected, and so is any text IsNumeric refuses.
                If Not IsNumeric(e.Value) OrElse CDbl(e.Value) < 0 OrElse CDbl(e.Value) > 99 Then
                    e.ErrorText = "Bitte geben Sie eine Zahl von 0 bis 99 ein!"
                    e.Valid = False
                End If
            Case "ConfirmPasswort"
                ' Compares the value being entered against the Passwort cell of the same row. The
                ' confirmation cell is compared before it is posted.
                If Not checkIfIdenticalPasswords(Convert.ToString(LayoutView1.GetFocusedRowCellValue("Passwort")), Convert.ToString(e.Value)) Then
                    e.ErrorText = "Die Passwörter stimmen nicht überein!"
                    e.Valid = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Speichert die Geschäftsdaten der Einstellungsseite. Ein neues Passwort muss bestätigt sein; es
    ''' verschlüsselt die Datenbank neu und wird als Hash gespeichert.
    ''' </summary>
    Private Sub btnEinstSpeichern_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnEinstSpeichern.ItemClick
        Dim msg As String = String.Empty
        ' ValidateEditor checks only the active editor, so errors in cells that are not focused
        ' are caught later by checkGDatenConstraints.
        If Not LayoutView1.ValidateEditor() Then
            msg = "Bitte überprüfen Sie Ihre Eingaben, indem Sie den Mauszeiger auf die roten Fehlersymbole bewegen."
        Else
            ' Commits the active editor's value into the data row so that createFromDatarow reads
            ' the current input.
            LayoutView1.PostEditor()
            Dim newGD As Geschäftsdaten = Geschäftsdaten.createFromDatarow(LayoutView1.GetDataRow(LayoutView1.FocusedRowHandle))
            Dim newPW As String = If(newGD.Passwort, "")
            ' The first true case wins. Required fields are checked before the password, and the
            ' confirmation is checked only while the confirmation column is editable, which
            ' happens once the password has been edited.
            Select Case True
                Case Not newGD.checkGDatenConstraints
                    msg = "Bitte füllen Sie alle Pflichtfelder (*) aus."
                Case pwConfirmationIsNeeded() AndAlso Not checkIfIdenticalPasswords(newPW, Convert.ToString(LayoutView1.GetFocusedRowCellValue("ConfirmPasswort")))
                    msg = "Das Passwort und seine Bestätigung stimmen nicht überein."
                Case Else
                    ' Compares against the plain password kept in memory. If it changed, the
                    ' database is re-keyed from the old password to the new one before the shared
                    ' value is replaced, so a later change starts from the right key.
                    If isNewPasswort(Geschäftsdaten.UnhashedPasswort, newPW) Then
                        Datenbank.setPasswort(If(Geschäftsdaten.UnhashedPasswort, ""), newPW)
                        Geschäftsdaten.UnhashedPasswort = newPW
                    End If
                    ' Only the hash is written to the settings row; the plain password stays in
                    ' Geschäftsdaten.UnhashedPasswort.
                    newGD.Passwort = Geschäftsdaten.getSHA1HashData(newPW)
                    _CurrGDaten.update(newGD)
                    ' The skin is already live from repItemEinstSkins_EditValueChanged, so the
                    ' current look-and-feel name is what gets persisted.
                    My.Settings.SkinName = DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName
                    ' Reloads the stored data so that the timer and status bar use the values
                    ' actually saved.
                    _CurrGDaten = Geschäftsdaten.getGDaten
                    setTimerForAutosave(_CurrGDaten)
                    setStatusbar()
                    ' Locking the confirmation column and disabling Save clears both markers of
                    ' unsaved changes.
                    LayoutView1.Columns("ConfirmPasswort").OptionsColumn.AllowEdit = False
                    btnEinstSpeichern.Enabled = False
            End Select
        End If
        ' Each failure path sets msg, so the dialog appears only when saving did not complete.
        If msg <> String.Empty Then XtraMessageBox.Show("Die Einstellungen konnten nicht gespeichert werden." & vbNewLine & msg, "Einstellungen speichern", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

#Region "Passwörter"
    ''' <summary>
    ''' Nothing and "" count as the same password. Clearing a password that was never set therefore
    ''' does not trigger a database re-key.
    ''' </summary>
    Private Function isNewPasswort(oldPW As String, newPW As String) As Boolean
        If oldPW Is Nothing Then oldPW = ""
        If newPW Is Nothing Then newPW = ""

        If String.Compare(oldPW, newPW) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Treats Nothing as "", so an empty password and a missing one match.
    ''' </summary>
    Private Function checkIfIdenticalPasswords(pw1 As String, pw2 As String) As Boolean
        If pw1 Is Nothing Then pw1 = ""
        If pw2 Is Nothing Then pw2 = ""

        If String.Compare(pw1, pw2) = 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' The confirmation column's AllowEdit doubles as the "password edited" flag. It is set in
    ''' repItemEinstPasswort_EditValueChanged and cleared on entering the page and after saving.
    ''' </summary>
    Private Function pwConfirmationIsNeeded() As Boolean
        Return LayoutView1.Columns("ConfirmPasswort").OptionsColumn.AllowEdit
    End Function

    ''' <summary>
    ''' Ein geändertes Passwort verlangt eine Bestätigung.
    ''' </summary>
    Private Sub repItemEinstPasswort_EditValueChanged(sender As Object, e As EventArgs) Handles repItemEinstPasswort.EditValueChanged
        LayoutView1.Columns("ConfirmPasswort").OptionsColumn.AllowEdit = True
    End Sub
#End Region

#Region "Skins"
    Private Sub loadComboEinstSkins()
        ' Lists every skin registered with the SkinManager, including the bonus skins registered
        ' in the form constructor.
        Dim Skins As SkinContainerCollection = SkinManager.Default.Skins
        repItemEinstSkins.Items.Clear()

        For SkinCount As Integer = 0 To Skins.Count - 1
            repItemEinstSkins.Items.Add(Skins(SkinCount).SkinName)
        Next

        If My.Settings.SkinName IsNot String.Empty Then
            ' The unbound expression makes the skin column show the stored skin name as a string
            ' constant.
            LayoutViewColumn12.UnboundExpression = String.Format("ToStr('{0}')", My.Settings.SkinName)
        End If
    End Sub

    ''' <summary>
    ''' Der gewählte Skin gilt sofort; gespeichert wird er mit den Einstellungen.
    ''' </summary>
    Private Sub repItemEinstSkins_EditValueChanged(sender As Object, e As EventArgs) Handles repItemEinstSkins.EditValueChanged
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = CType(sender, ComboBoxEdit).EditValue.ToString
    End Sub

#End Region

#Region "Funktionen"
    Private Sub setShortcutsEinst()
        ' Clears the shortcuts of every other page first so that Ctrl+S triggers only the settings
        ' save.
        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShorcutsDatenbank()

        btnEinstSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
    End Sub

    Private Sub resetShortcutsEinst()
        btnEinstSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
    End Sub

#End Region

End Class
End Namespace
