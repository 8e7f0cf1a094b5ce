' Keeps copies of booking rows in a pending list keyed by the Buchungsnummer column, and enables
' or disables a toolbar button to match. Add stores a copy of the focused row; a new row gets a
' temporary number that is also written back to the row. Remove matches entries on that number.
' KBBelegnummer values across the entries set the next receipt number.
Imports DevExpress.XtraBars

Namespace KassenbuchII
Public Class ListOfDatensatz
    Inherits List(Of DataRow)

    ''' <summary>
    ''' Temporary numbers count down from zero. Pending new rows numbered -1 and -3 give a minimum
    ''' of -3, so -4 is returned; with no such rows the result is 0.
    ''' </summary>
    Friend Function GetNewIndex() As Integer
        Dim MinValue As Integer = 1
        Dim TempBuchungsnummer As Integer
        For Each TempDataRow As DataRow In Me
            If TempDataRow.isNewBuchungszeileAndInTempList Then
                TempBuchungsnummer = CInt(TempDataRow.Item("Buchungsnummer"))
                If TempBuchungsnummer < MinValue Then MinValue = TempBuchungsnummer
            End If
        Next
        Return MinValue - 1
    End Function

    Public Overloads Sub Add(ByRef focRow As DataRow)
        Dim selectedListIndex As Integer
        Dim selectedBuchungsnummer As Integer
        ' The stored entry is a separate row built from the grid table's schema, not focRow
        ' itself.
        Dim newDatensatz As DataRow = CType(Form1.GridControl1.DataSource, DataTable).NewRow

        With newDatensatz
            focRow.copyValuesToNewRow(newDatensatz)
            If .isNewBuchungszeileAndNotInTempList Then
                selectedBuchungsnummer = GetNewIndex()
                newDatensatz.Item("Buchungsnummer") = selectedBuchungsnummer
                ' Writing the number back to focRow lets later Add or Remove calls find this
                ' entry.
                focRow.Item("Buchungsnummer") = selectedBuchungsnummer
                MyBase.Add(newDatensatz)
            ElseIf newDatensatz.isNewBuchungszeileAndInTempList Then
                'Tätigkeit Knöpfe: 1. Auf btnSpeichern keine Anfügt/Aktionen
                selectedBuchungsnummer = CInt(newDatensatz.Item("Buchungsnummer"))
                ' Replaces the earlier copy in place, so each temporary number keeps one entry.
                selectedListIndex = FindIndex(Function(dr As DataRow) CInt(dr.Item("Buchungsnummer")) = selectedBuchungsnummer)
                Me(selectedListIndex) = newDatensatz
            Else 'Ist Änderung einer Buchungszeile und nicht new-Item oder Plus-Minus
                MyBase.Add(newDatensatz)
            End If
        End With

    End Sub

    Overloads Sub Add(ByVal row As DataRow, ByVal btn As BarButtonItem)
        Add(row)
        If Not btn.Enabled Then btn.Enabled = True
    End Sub

    Overloads Function Remove(ByRef row As DataRow) As Boolean
        Dim rowIndex As Integer = CInt(row.Item("Buchungsnummer"))

        If RemoveAll(Function(dr As DataRow) CInt(dr.Item("Buchungsnummer")) = rowIndex) >= 1 Then
            ' Clearing the number on the source row happens only after at least one entry was
            ' removed.
            row.Item("Buchungsnummer") = System.DBNull.Value
            Remove = True

        Else
            Remove = False
        End If
    End Function

    Overloads Function Remove(ByRef row As DataRow, ByVal btn As BarButtonItem) As Boolean
        Dim AntridWar As Boolean = Remove(row)

        ' Disables the button whenever the list ends up empty, even if nothing was removed.
        If Count = 0 Then btn.Enabled = False

        Remove = AntridWar
    End Function

    Friend Function getListOfKBBelegNrn() As List(Of Integer)
        getListOfKBBelegNrn = New List(Of Integer)
        For Each row As DataRow In Me
            If Not IsDBNull(row.Item("KBBelegnummer")) Then
                getListOfKBBelegNrn.Add(CInt(row.Item("KBBelegnummer")))
            End If
        Next
    End Function

    Friend Function nextKBBelegNr(ByVal kb As Kassenbuch) As Integer
        Dim liste As List(Of Integer) = getListOfKBBelegNrn()

        If Count = 0 OrElse liste.Count = 0 Then Return kb.nextKBBelegNr

        ' Pending numbers 7 and 9 with the book at 8 give 10.
        If liste.Max + 1 > kb.nextKBBelegNr Then Return liste.Max + 1

        Return kb.nextKBBelegNr
    End Function

    Public Overloads Sub Clear(btn As BarButtonItem)
        MyBase.Clear()
        btn.Enabled = False
    End Sub
End Class
End Namespace
