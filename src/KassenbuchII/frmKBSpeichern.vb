Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Legt ein Kassenbuch an oder ändert ("Kassenbuch ändern") das in GridView2 gewählte. Die erste
''' Belegnummer gibt Startnummer und Länge der Belegnummern: "001" wird zu 1 und 3. Der Name muss
''' unter den Kassenbüchern eindeutig sein (isUniqueKBName).
''' </summary>
Public Class frmKBSpeichern
    ' Die zu ändernde Zeile aus GridView2; Nothing legt ein neues Kassenbuch an.
    Private _Row As DataRow

    ''' <summary>
    ''' The title chooses the mode. Only the exact text "Kassenbuch ändern" loads the focused
    ''' GridView2 row; any other text gives empty fields for a new cash book. This must run before
    ''' the form is shown, because it fills every control.
    ''' </summary>
    Friend Sub setFormKBText(ByVal text As String)
        Me.Text = text
        _Row = If(text = "Kassenbuch ändern", Form1.GridView2.GetFocusedDataRow, Nothing)
        ' The format combo is filled first, so that the stored format of an existing book can be
        ' selected in it further down.
        Kassenbuch.loadComboBelegformat(cmbBelegformat)

        If _Row Is Nothing Then
            txtName.Text = ""
            ' A new book defaults to the current calendar year and an opening balance of 0.
            dteAnfangsdatum.EditValue = New Date(Today.Year, 1, 1)
            dteEnddatum.EditValue = New Date(Today.Year, 12, 31)
            spnAnfangsbestand.EditValue = 0D
            txtErsteBelegnummer.Text = Kassenbuch.DefaultErsteBelegnummer
        Else
            ' getIndexOf maps the grid row to its position in _CurrListOfKB.
            Dim kb As Kassenbuch = Form1._CurrListOfKB(Form1._CurrListOfKB.getIndexOf(_Row))
            txtName.Text = kb.Name
            dteAnfangsdatum.EditValue = kb.Anfangsdatum
            dteEnddatum.EditValue = kb.Enddatum
            spnAnfangsbestand.EditValue = CDec(kb.Anfangsbestand)
            ' The start number is shown in its stored length, so saving without changes keeps both
            ' the number and its length.
            txtErsteBelegnummer.Text = kb.getFormattedBelegNr(kb.Startnummer)
            ' An empty stored format leaves the combo at whatever loadComboBelegformat selected.
            If kb.Belegformat <> String.Empty Then cmbBelegformat.EditValue = kb.Belegformat
        End If
        ' This is called explicitly so the sample also appears when loading did not change either
        ' control's value.
        setBelegformatSample()
        Me.ActiveControl = txtName
    End Sub

    Private Sub setBelegformatSample() Handles cmbBelegformat.EditValueChanged, txtErsteBelegnummer.EditValueChanged
        lblBelegformatSample.Text = Kassenbuch.getBelegformatSample(CStr(cmbBelegformat.EditValue), txtErsteBelegnummer.Text)
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim kbList As ListOfKassenbuch = Form1._CurrListOfKB
        Dim kbName As String = txtName.Text
        Dim von As Date = dteAnfangsdatum.DateTime
        Dim bis As Date = dteEnddatum.DateTime
        Dim bestand As Double = CDbl(spnAnfangsbestand.Value)
        Dim ersteNr As String = txtErsteBelegnummer.Text
        ' Only the numeric value is taken from the text here; its length is read separately when
        ' saving.
        Dim stNr As Integer = Kassenbuch.getNumOfString(ersteNr)
        Dim format As String = CStr(cmbBelegformat.EditValue)
        Dim msg As String = String.Empty
        Dim success As Boolean

        ' With Select Case False, the first check that returns False supplies the message. A
        ' constraint error therefore hides a duplicate name, and msg stays empty only when both
        ' checks pass.
        Select Case False
            Case Kassenbuch.checkConstraints(kbName, von, bis, bestand, stNr)
                msg = "Bitte geben Sie einen Namen, ein Anfangs- und ein Enddatum ein." & vbCrLf & "Das Anfangsdatum darf nicht nach dem Enddatum liegen." & vbCrLf & "Der Anfangsbestand darf nicht negativ, die erste Belegnummer nicht kleiner als 1 sein."
            Case If(_Row Is Nothing, kbList.isUniqueKBName(kbName), kbList.isUniqueKBName(kbName, _Row))
                msg = String.Format("Ein Kassenbuch mit dem Namen '{0}' existiert bereits.", kbName)
        End Select
        If msg <> String.Empty Then
            XtraMessageBox.Show(msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If _Row Is Nothing Then
            ' Add reports through success. If it is False, the form stays open with the entries
            ' and no message is shown here.
            kbList.Add(kbName, von, bis, bestand, stNr, format, Kassenbuch.getLengthOfNumStr(ersteNr), success)
        Else
            Dim i As Integer = kbList.getIndexOf(_Row)
            kbList.updateAt(i, kbName, von, bis, bestand, stNr, format, Kassenbuch.getLengthOfNumStr(ersteNr), _Row, success)
            ' updateAt ersetzt das Kassenbuch in der Liste; ist es das aktuelle, zeigt Form1 das neue
            ' mit seinen (vielleicht neu nummerierten) Belegen.
            If success AndAlso Form1._CurrKB IsNot Nothing AndAlso kbList(i).isEqualTo(Form1._CurrKB) Then
                Form1._CurrKB = kbList(i)
                Form1._CurrListOfBelege = ListOfBeleg.loadFromDB(Form1._CurrKB.KBNummer)
            End If
        End If
        ' The combo and grid are refreshed and the dialog is closed only after a successful save;
        ' otherwise the user can correct the entries and try again.
        If success Then
            Form1.loadKBCombo(kbList)
            ListOfKassenbuch.fillGridFromDT()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
End Namespace
