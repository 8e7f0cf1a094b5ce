Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Legt eine Kostenstelle an oder ändert die übergebene Zeile aus GridView4. Name und Nummer
''' müssen gesetzt und unter den Kostenstellen eindeutig sein (isUniqueName, isUniqueIDNr).
''' </summary>
Public Class frmKStSpeichern
    ' Die zu ändernde Zeile; Nothing legt eine neue Kostenstelle an.
    Private _Row As DataRow

    ''' <summary>
    ''' A row passed in means editing, and Nothing gives empty fields for a new cost centre. The row
    ''' must have the columns "Name" and "IDNummer".
    ''' </summary>
    Friend Sub setFormKStText(ByVal text As String, Optional ByVal row As DataRow = Nothing)
        Me.Text = text
        _Row = row
        txtName.Text = If(row Is Nothing, "", row("Name").ToString)
        txtIDNummer.Text = If(row Is Nothing, "", row("IDNummer").ToString)
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim kstList As ListOfKostenstelle = Form1._CurrListOfKStellen
        Dim kstName As String = txtName.Text
        Dim idNr As String = txtIDNummer.Text
        Dim msg As String = String.Empty
        Dim success As Boolean

        ' The checks run in order: constraints, then name, then number. Only the first one that
        ' fails produces a message, so a duplicate number is reported only once the name is
        ' unique.
        Select Case False
            Case Kostenstelle.checkConstraints(kstName, idNr)
                msg = "Bitte geben Sie einen Namen und eine Nummer mit höchstens 20 Zeichen ein."
            Case If(_Row Is Nothing, kstList.isUniqueName(kstName), kstList.isUniqueName(kstName, _Row))
                msg = String.Format("Eine Kostenstelle mit dem Namen '{0}' existiert bereits.", kstName)
            Case If(_Row Is Nothing, kstList.isUniqueIDNr(idNr), kstList.isUniqueIDNr(idNr, _Row))
                msg = String.Format("Eine Kostenstelle mit der Nummer '{0}' existiert bereits.", idNr)
        End Select
        If msg <> String.Empty Then
            XtraMessageBox.Show(msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' Add and updateAt report the outcome through success.
        If _Row Is Nothing Then
            kstList.Add(kstName, idNr, success)
        Else
            kstList.updateAt(kstList.getIndexOf(_Row), kstName, idNr, _Row, success)
        End If
        ' On failure the form stays open with the entries. No grid or list is refreshed in this
        ' method.
        If success Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
End Namespace
