Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Legt ein Buchungskonto an oder ändert ("Buchungskonto ändern") das in GridView3 gewählte. Ein
''' Konto mit derselben Bezeichnung, Buchungskonto-Nr. und demselben MwSt-Satz darf es nur einmal
''' geben (isUniqueBuchKonto); die Kostenstelle wird über Name oder Nummer gewählt.
''' </summary>
Public Class frmKontoSpeichern
    ' Die zu ändernde Zeile aus GridView3; Nothing legt ein neues Konto an.
    Private _Row As DataRow

    ''' <summary>
    ''' The title chooses the mode. Only the exact text "Buchungskonto ändern" loads the focused
    ''' GridView3 row; any other text starts a new account.
    ''' </summary>
    Friend Sub setFormKontoText(ByVal text As String)
        Dim kstList As ListOfKostenstelle = Form1._CurrListOfKStellen
        Me.Text = text
        _Row = If(text = "Buchungskonto ändern", Form1.GridView3.GetFocusedDataRow, Nothing)
        ' Both lookups and the rate combo are filled before their EditValue is set below, so the
        ' preselected values exist among their items.
        kstList.loadGridLookupEdits(glkKStName, glkKStIDNummer)
        cmbMwStSatz.Properties.Items.Clear()
        cmbMwStSatz.Properties.Items.AddRange(Form1._CurrListOfKontos.getSteuersätze)

        If _Row Is Nothing Then
            txtBezeichnung.Text = ""
            ' A new account preselects the first rate that getSteuersätze returns.
            cmbMwStSatz.EditValue = cmbMwStSatz.Properties.Items(0)
            txtBuchungskontoNr.Text = ""
            ' Setting the name triggers glkKStName_EditValueChanged, which sets the matching
            ' number lookup.
            glkKStName.EditValue = kstList.getNameFromKStNr(Kostenstelle.KStNummerOfDefaultKSt)
        Else
            Dim k As Konto = Form1._CurrListOfKontos(Form1._CurrListOfKontos.getIndexOf(_Row))
            txtBezeichnung.Text = k.Bezeichnung
            cmbMwStSatz.EditValue = k.Steuersatz
            txtBuchungskontoNr.Text = k.BuchungskontoNr
            glkKStName.EditValue = kstList.getNameFromKStNr(k.KStNummer)
        End If
        Me.ActiveControl = txtBezeichnung
    End Sub

    ' Name und Nummer der Kostenstelle zeigen stets dieselbe Kostenstelle.
    Private Sub glkKStName_EditValueChanged(sender As Object, e As EventArgs) Handles glkKStName.EditValueChanged
        ' A name that matches no cost centre leaves the number lookup unchanged.
        Dim kst As Kostenstelle = Form1._CurrListOfKStellen.getKStFromKStName(CStr(glkKStName.EditValue))
        If kst IsNot Nothing Then glkKStIDNummer.EditValue = kst.IDNummer
    End Sub
    Private Sub glkKStIDNummer_EditValueChanged(sender As Object, e As EventArgs) Handles glkKStIDNummer.EditValueChanged
        ' A number that matches no cost centre leaves the name lookup unchanged.
        Dim kst As Kostenstelle = Form1._CurrListOfKStellen.getKStFromKStIDNummer(CStr(glkKStIDNummer.EditValue))
        If kst IsNot Nothing Then glkKStName.EditValue = kst.Name
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim kontoList As ListOfKonto = Form1._CurrListOfKontos
        Dim bez As String = txtBezeichnung.Text
        Dim bkNr As String = txtBuchungskontoNr.Text
        ' A non-numeric or empty rate becomes -1 instead of making CDbl throw; for example, "abc"
        ' reaches checkConstraints as -1.
        Dim mwst As Double = If(IsNumeric(cmbMwStSatz.EditValue), CDbl(cmbMwStSatz.EditValue), -1)
        Dim msg As String = String.Empty
        Dim success As Boolean

        ' The first check that returns False supplies the message, so a rate error hides a
        ' duplicate account.
        Select Case False
            Case Konto.checkConstraints(bez, mwst)
                msg = "Bitte geben Sie als MwSt-Satz eine Zahl ab 0 ein."
            Case If(_Row Is Nothing, kontoList.isUniqueBuchKonto(bkNr, bez, mwst), kontoList.isUniqueBuchKonto(bkNr, bez, mwst, _Row))
                msg = String.Format("Das Buchungskonto '{0}' mit der Nummer '{1}' und {2} % MwSt existiert bereits.", bez, bkNr, mwst)
        End Select
        If msg <> String.Empty Then
            XtraMessageBox.Show(msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The account stores the cost centre by its number, resolved from the name lookup, which
        ' the two handlers keep in step with the number lookup.
        Dim kstNr As Integer = Form1._CurrListOfKStellen.getKStNrFromName(CStr(glkKStName.EditValue))
        If _Row Is Nothing Then
            kontoList.Add(bez, mwst, bkNr, kstNr, success)
        Else
            kontoList.updateAt(kontoList.getIndexOf(_Row), bez, mwst, bkNr, kstNr, _Row, success)
        End If
        ' After a successful save, the account grid and Form1's two booking lookups are reloaded
        ' so that bookings can select the new or changed account.
        If success Then
            ListOfKonto.fillGridFromDT()
            kontoList.loadGridLookUpEdits(Form1.repGridLookupBez, Form1.repGridLookupBKNummer, Form1._CurrListofBuchungen)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
End Namespace
