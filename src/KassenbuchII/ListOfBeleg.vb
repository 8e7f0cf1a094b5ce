' Holds the receipts (Beleg) of one cash book and links grid rows to database rows. Add(DataRow)
' builds a Beleg from an entry row, inserts it and reads its new number. ListOfBuchung.Add detects
' a failed insert through the list's Count. isSplit tells ListOfBuchung whether a row's
' KBBelegnummer already belongs to a loaded receipt, so that the booking can share it. Month-based
' helpers derive the first and last day of a month and act on the receipts dated in that range.
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class ListOfBeleg
    Inherits List(Of Beleg)
    ''' <summary>
    ''' Rebuilt on every access by scanning the whole list; receipts without a KBBelegnummer are
    ''' skipped.
    ''' </summary>
    Friend ReadOnly Property ListOfKBBelegnummern As List(Of Integer)
        Get
            Dim ret As New List(Of Integer)
            For Each b In Me
                If b.KBBelegnummer IsNot Nothing Then
                    ret.Add(b.KBBelegnummer.Value)
                End If
            Next
            Return ret
        End Get
    End Property
    Overloads Sub Add(row As DataRow)
        Try
            Dim b As Beleg = Beleg.createFromBuchungszeile(row)
            Dim res As Integer = b.insert()
            ' The number is read before the insert result is checked, but the receipt joins the
            ' list only when insert returned 1.
            b.Belegnummer = Beleg.getID()
            If res = 1 Then MyBase.Add(b) Else XtraMessageBox.Show("Beleg konnte nicht eingetragen werden!")
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try

    End Sub
    Friend Shared Function loadFromDB(KBNr As Integer) As ListOfBeleg
        Dim res As New ListOfBeleg
        Dim b As Beleg
        Dim dt As DataTable
        Dim row As DataRow
        Try
            dt = Datenbank.retrieveDT(String.Format("Select * from Beleg Where KBNummer={0}", KBNr))
            For Each row In dt.Rows
                b = Beleg.createFromDataRow(row)
                ' This calls the inherited List.Add(Beleg), not the DataRow overload, so loading
                ' inserts nothing. If an exception occurs, the receipts read so far are returned.
                res.Add(b)
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
        Return res
    End Function

    Friend Sub updateAt(i As Integer, row As DataRow)
        If Buchung.checkConstraints(row) Then
            Dim b As Beleg = Beleg.createFromBuchungszeile(row)
            Try
                ' Reading Belegdatum probes whether the parsed date is usable; if the getter
                ' throws, nothing is updated.
                Dim d = b.Belegdatum
            Catch
                Exit Sub
            End Try
            ' Only the date is written, and the in-memory receipt changes only after the database
            ' update returned 1.
            If Me(i).update(b.Belegdatum) = 1 Then
                Me(i).Belegdatum = b.Belegdatum
            End If
        End If
    End Sub
    Friend Function isSplit(KBBelegNR) As Boolean
        ' DBNull, 0 and negative values never count as split. For example, with KBBelegnummern {5,
        ' 7}, an argument of 7 gives True and 6 gives False.
        If IsDBNull(KBBelegNR) OrElse CInt(KBBelegNR) <= 0 Then
            Return False
        Else
            If ListOfKBBelegnummern.IndexOf(KBBelegNR) >= 0 Then
                Return True
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns -1 when no receipt has the row's Belegnummer.
    ''' </summary>
    Friend Function getIndexOf(row As DataRow) As Integer
        Dim Belegnummer As Integer = CInt(row("Belegnummer"))
        Dim res As Integer = Me.FindIndex(Function(b As Beleg)
                                              Return b.Belegnummer = Belegnummer
                                          End Function)
        Return res
    End Function
    ''' <summary>
    ''' Schließt alle Belege ab bzw. öffnet alle Belege.
    ''' </summary>
    ''' <returns>Anzahl der Belege, die geändert wurden.</returns>
    Friend Function abschließen(dt As DateTime, abg As Boolean) As Integer
        ' anfang is the first day of dt's month and ende is the day before the first of the next
        ' month, so any day in a 30-day month selects days 1 to 30. res starts at 0 and adds each
        ' update's result.
        Dim anfang As New DateTime(dt.Year, dt.Month, 1)
        Dim ende = anfang.AddMonths(1).AddDays(-1)
        Dim res As Integer
        For Each b In Me
            If b.Belegdatum >= anfang And b.Belegdatum <= ende Then
                b.Abgeschlossen = abg
                res = res + b.update(abg)
            End If
        Next
        Return res
    End Function
    Friend Function getNumberOfBelegeInMonth(dte As DateTime) As Integer
        Dim von As New DateTime(dte.Year, dte.Month, 1)
        ' Counts the receipts dated inside dte's month, using the same first-to-last-day range as
        ' abschließen.
        Dim query = From b In Me Where b.Belegdatum >= von AndAlso b.Belegdatum <= von.AddMonths(1).AddDays(-1) Select b.Belegnummer
        Return query.ToList().Count()
    End Function
End Class
End Namespace
