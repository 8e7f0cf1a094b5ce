Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Assistent für den ersten Start. Er erscheint, solange die Geschäftsdaten unvollständig sind
''' (Geschäftsdaten.isCompleted), und speichert die Unternehmensdaten mit update und
''' updateFirmierung. Lizenz und Prüfsumme bleiben dabei, wie sie sind.
''' </summary>
Public Class frmWzrdStart

    ''' <summary>
    ''' The dialog opens with the company data already held in Form1._CurrGDaten, so the user
    ''' completes or corrects those values rather than starting from empty fields.
    ''' </summary>
    Private Sub frmWzrdStart_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim gd As Geschäftsdaten = Form1._CurrGDaten
        txtName.Text = gd.Name
        txtStrasse.Text = gd.Strasse
        txtOrt.Text = gd.Ort
        txtGF.Text = gd.Geschäftsführer
        txtSteuerNr.Text = gd.Steuernummer
        txtUmstID.Text = gd.UmsatzsteuerID
        txtTelefon.Text = gd.Telefon
    End Sub

    Private Sub btnFertigstellen_Click(sender As Object, e As EventArgs) Handles btnFertigstellen.Click
        Dim gd As Geschäftsdaten = Form1._CurrGDaten
        ' Lizenz, ChecksumName, AutoSaveInterval and Passwort come from the current record, so
        ' this dialog can change only the address and tax fields and the name.
        Dim newGD As New Geschäftsdaten With {
            .Name = txtName.Text,
            .Lizenz = gd.Lizenz,
            .ChecksumName = gd.ChecksumName,
            .Strasse = txtStrasse.Text,
            .Ort = txtOrt.Text,
            .Geschäftsführer = txtGF.Text,
            .Steuernummer = txtSteuerNr.Text,
            .UmsatzsteuerID = txtUmstID.Text,
            .Telefon = txtTelefon.Text,
            .AutoSaveInterval = gd.AutoSaveInterval,
            .Passwort = gd.Passwort
        }

        ' If a required field is missing, the user sees a warning and nothing is written; the
        ' dialog stays open for correction.
        If Not newGD.checkGDatenConstraints Then
            XtraMessageBox.Show("Bitte füllen Sie alle Pflichtfelder (*) aus.", "Unternehmensdaten", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' AndAlso means updateFirmierung runs only after update returned 1. If either call returns
        ' anything else, the dialog stays open without a message.
        If gd.update(newGD) = 1 AndAlso gd.updateFirmierung(newGD) = 1 Then
            ' Form1 gets the record reloaded from the database, not newGD, so it holds what was
            ' actually stored.
            Form1._CurrGDaten = Geschäftsdaten.getGDaten
            Form1.setStatusbar()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
End Namespace
