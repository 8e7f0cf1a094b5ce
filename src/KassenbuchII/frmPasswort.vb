Imports System.Data.SqlServerCe
Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Fragt das Passwort der geschützten Datenbank ab (Datenbank.openConn). Mit dem richtigen
''' Passwort ist die Verbindung offen und das Passwort in Geschäftsdaten.UnhashedPasswort gemerkt;
''' Abbrechen beendet das Programm ohne weitere Rückfrage.
''' </summary>
Public Class frmPasswort

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            Datenbank.openConn(txtPasswort.Text)
            Geschäftsdaten.UnhashedPasswort = txtPasswort.Text
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As SqlCeException
            XtraMessageBox.Show("Das Passwort ist nicht korrekt.", "Passwort", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtPasswort.Text = ""
            txtPasswort.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Schließen ohne gültiges Passwort (Abbrechen, Esc oder das Fensterkreuz) beendet das Programm
    ''' ohne Rückfrage: Datenbank.openConn schließt danach Form1.
    ''' </summary>
    Private Sub frmPasswort_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Me.DialogResult <> DialogResult.OK Then Geschäftsdaten.AllowFormClosing = True
    End Sub
End Class
End Namespace
