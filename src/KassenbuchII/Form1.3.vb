Imports DevExpress.Skins
Imports DevExpress.XtraEditors


Namespace KassenbuchII
Partial Public Class Form1

#Region "Geschäftsdaten"
    ''' <summary>
    ''' Turns the interval into a countdown that is 60 times larger, so an interval of 5 gives 300.
    ''' An interval of zero or less stops the timer and clears the countdown.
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
#End Region

#Region "Passwörter"
    ''' <summary>
    ''' Nothing counts as an empty string, so a missing and an empty password are equal. The
    ''' comparison is case-sensitive.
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

    Private Function checkIfIdenticalPasswords(pw1 As String, pw2 As String) As Boolean
        If pw1 Is Nothing Then pw1 = ""
        If pw2 Is Nothing Then pw2 = ""

        If String.Compare(pw1, pw2) = 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' A confirmation is required exactly when the ConfirmPasswort column is editable.
    ''' </summary>
    Private Function pwConfirmationIsNeeded() As Boolean
        Return LayoutView1.Columns("ConfirmPasswort").OptionsColumn.AllowEdit
    End Function
#End Region

#Region "Skins"
    Private Sub loadComboEinstSkins()
        Dim Skins As SkinContainerCollection = SkinManager.Default.Skins
        repItemEinstSkins.Items.Clear()

        For SkinCount As Integer = 0 To Skins.Count - 1
            repItemEinstSkins.Items.Add(Skins(SkinCount).SkinName)
        Next

        If My.Settings.SkinName IsNot String.Empty Then
            LayoutViewColumn12.UnboundExpression = String.Format("ToStr('{0}')", My.Settings.SkinName)
        End If
    End Sub

#End Region

#Region "Funktionen"
    ''' <summary>
    ''' Shortcuts of all other pages are cleared first, so Ctrl+S triggers only the settings save.
    ''' </summary>
    Private Sub setShortcutsEinst()
        resetShortcutsBuchung()
        resetShortcutsKB()
        resetShortcutsKonto()
        resetShortscutsKSt()
        resetShorcutsDatenbank()

        btnEinstSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S))
    End Sub

    ''' <summary>
    ''' An empty BarShortcut removes Ctrl+S.
    ''' </summary>
    Private Sub resetShortcutsEinst()
        btnEinstSpeichern.ItemShortcut = New DevExpress.XtraBars.BarShortcut()
    End Sub

#End Region

End Class
End Namespace
