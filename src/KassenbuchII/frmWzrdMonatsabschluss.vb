Namespace KassenbuchII
''' <summary>
''' Schließt die Belege des in Form1 angezeigten Monats im aktuellen Kassenbuch ab
''' (ListOfBeleg.abschließen); danach ist der Monat im Grid schreibgeschützt. Form1 hat vorher
''' geprüft, dass der Monat Belege hat und keine Buchungszeile ungespeichert ist.
''' </summary>
Public Class frmWzrdMonatsabschluss

    Private Sub frmWzrdMonatsabschluss_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim zeitraum As Date = Form1.getZeitraum
        Dim kb As Kassenbuch = Form1._CurrKB
        lblMonatsabschluss.Text = String.Format("Der Monat {0} {1} des Kassenbuchs '{2}' wird abgeschlossen." & vbCrLf & "Abgeschlossen werden {3} Beleg(e).",
                                                MonthName(zeitraum.Month), zeitraum.Year, kb.Name, Form1._CurrListOfBelege.getNumberOfBelegeInMonth(zeitraum))
        If kb.isLastMonth(zeitraum) Then
            lblMonatsabschluss.Text &= vbCrLf & String.Format("Es ist der letzte Monat des Kassenbuchs (Enddatum {0:d}); für spätere Belege" & vbCrLf & "legen Sie bitte ein neues Kassenbuch an.", kb.Enddatum)
        End If
    End Sub

    Private Sub btnAbschließen_Click(sender As Object, e As EventArgs) Handles btnAbschließen.Click
        Form1._CurrListOfBelege.abschließen(Form1.getZeitraum, True)
        Form1.setGrid()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
