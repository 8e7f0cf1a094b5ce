Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Namespace KassenbuchII
''' <summary>
''' Fragt für "MwSt-Satz aktualisieren" den bisherigen Satz (einer der von Konten verwendeten) und
''' den neuen, nicht-negativen Satz ab.
''' </summary>
Public Class frmMwStSatz

    ''' <summary>
    ''' The old-rate combo accepts only listed rates, because text editing is disabled. The new-rate
    ''' combo offers vorschläge but stays editable. If vorhandene is empty, the old rate is Nothing
    ''' and OK refuses.
    ''' </summary>
    Friend Sub setSteuersätze(ByVal vorhandene As Double(), ByVal vorschläge As Double())
        cmbAlterSatz.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        cmbAlterSatz.Properties.Items.Clear()
        cmbAlterSatz.Properties.Items.AddRange(vorhandene)
        cmbAlterSatz.EditValue = If(vorhandene.Length > 0, CObj(vorhandene(0)), Nothing)
        cmbNeuerSatz.Properties.Items.Clear()
        cmbNeuerSatz.Properties.Items.AddRange(vorschläge)
        cmbNeuerSatz.EditValue = Nothing
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' OrElse stops at the first failing check, so CDbl runs only on numeric input. For
        ' example, "" or "-7" is rejected and "0" is accepted.
        If cmbAlterSatz.EditValue Is Nothing OrElse Not IsNumeric(cmbNeuerSatz.EditValue) OrElse CDbl(cmbNeuerSatz.EditValue) < 0 Then
            XtraMessageBox.Show("Bitte wählen Sie den bisherigen MwSt-Satz und geben Sie einen nicht-negativen neuen MwSt-Satz ein.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' No rate is changed here. The result is the two combo values left after DialogResult.OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
