Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Löscht das gewählte Kassenbuch (vorgewählt: die Zeile in GridView2). Ein Kassenbuch, zu dem es
''' Belege gibt (Kassenbuch.isEmpty ist False), bleibt stehen.
''' </summary>
Public Class frmKBLöschen

    Private Sub frmKBLöschen_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim kbList As ListOfKassenbuch = Form1._CurrListOfKB
        cmbKassenbuch.Properties.Items.Clear()
        cmbKassenbuch.Properties.Items.AddRange(kbList.ListOfNames)
        ' Combo und Liste haben dieselbe Reihenfolge.
        cmbKassenbuch.SelectedIndex = kbList.getIndexOf(Form1.GridView2.GetFocusedDataRow)
    End Sub

    Private Sub btnLöschen_Click(sender As Object, e As EventArgs) Handles btnLöschen.Click
        Dim kbList As ListOfKassenbuch = Form1._CurrListOfKB
        Dim i As Integer = cmbKassenbuch.SelectedIndex
        If i < 0 Then Exit Sub
        Dim kb As Kassenbuch = kbList(i)

        If Not kb.isEmpty Then
            XtraMessageBox.Show(String.Format("Das Kassenbuch '{0}' enthält Belege und kann nicht gelöscht werden.", kb.Name), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        kbList.RemoveAt(i)
        If kbList.Contains(kb) Then Exit Sub
        ' Ohne aktuelles Kassenbuch wählt loadKBCombo das erste verbliebene.
        If Form1._CurrKB IsNot Nothing AndAlso kb.isEqualTo(Form1._CurrKB) Then Form1._CurrKB = Nothing
        Form1.loadKBCombo(kbList)
        ListOfKassenbuch.fillGridFromDT()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
