' Extension methods on DataRow sort booking rows by their Buchungsnummer, check a row's Belegdatum
' against a displayed month and a cash book's date range, and compute output or input tax from
' Einnahme or Ausgabe. The Buchungsnummer value falls into one of three groups: DBNull, zero or
' negative, and positive. isNewBuchungszeile is True for the first two groups, each TempList
' variant is True for one of them, and isExistingBuchungszeile is True for the last. Tax amounts
' come from Buchung.GetSteuer, and two overloads copy a row's values into a grid row or into
' another DataRow.
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace KassenbuchII
Module DatensatzExtensions
    ''' <summary>
    ''' True, wenn (row("Buchungsnummer") &lt;= 0) => neuer Datensatz; 
    ''' False, wenn (row("Buchungsnummer") > 0) => bearbeiteter Datensatz, 
    ''' True, wenn row("Buchungsnummer") DBNull ist
    ''' </summary>
    ''' <param name="row">Datensatz</param>
    ''' <returns>True, wenn Datensatz neu ist, sonst False.</returns>
    <Runtime.CompilerServices.Extension()>
    Friend Function isNewBuchungszeile(ByVal row As DataRow) As Boolean
        ' A Nothing row is reported as not new.
        If row Is Nothing Then
            Return False
        End If
        ' DBNull is tested first so that OrElse keeps CInt from seeing it; 0 or -3 give True, 17
        ' gives False.
        Return (IsDBNull(row("Buchungsnummer")) OrElse Not (CInt(row("Buchungsnummer")) > 0))
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Function isNewBuchungszeileAndInTempList(ByVal row As DataRow) As Boolean
        If row Is Nothing Then
            Return False
        End If
        ' Only numeric values of zero or below count; DBNull fails IsNumeric and gives False here,
        ' unlike in isNewBuchungszeile.
        If (IsNumeric(row("Buchungsnummer")) AndAlso CInt(row("Buchungsnummer")) <= 0) Then
            Return True
        End If
        Return False
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Function isNewBuchungszeileAndNotInTempList(ByVal row As DataRow) As Boolean
        If row Is Nothing Then
            Return False
        End If

        ' Only DBNull qualifies, so a zero or negative number gives False; with the previous
        ' function this splits the True cases of isNewBuchungszeile in two.
        Return (IsDBNull(row("Buchungsnummer")))
    End Function
    ''' <summary>
    ''' True: Buchungsnummer  > 0 --> update
    ''' </summary>
    ''' <param name="row"> die zu analysierende Zeile</param>
    ''' <returns>gibt zurück, ob die Zeile bereits in der Datenbank existiert</returns>
    <Runtime.CompilerServices.Extension()>
    Friend Function isExistingBuchungszeile(ByVal row As DataRow) As Boolean
        ' IsNumeric guards the CInt conversion, so DBNull or non-numeric values give False.
        If IsNumeric(row("Buchungsnummer")) AndAlso CInt(row("Buchungsnummer")) > 0 Then
            Return True
        End If
        Return False
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Function hasValidDate(ByVal row As DataRow, ByVal kb As Kassenbuch, ByVal dt As Date) As Boolean
        'gültiges Datum: innerhalb des angezeigten Monats und
        'innerhalb des Anfangs- und Enddatums
        If IsDBNull(row("Belegdatum")) Then
            Return False
        End If

        ' For a dt anywhere in February of a leap year, datumMonat is the 1st and datumEndeMonat
        ' the 29th; AddMonths(1) followed by AddDays(-1) finds the last day of any month.
        Dim d As Date = CDate(row("Belegdatum"))
        Dim datumMonat As New Date(dt.Year, dt.Month, 1)
        Dim datumEndeMonat = (datumMonat.AddMonths(1).AddDays(-1))

        ' All four bounds are inclusive, and the row must lie both in the displayed month and
        ' between the Anfangsdatum and Enddatum of kb.
        If d >= datumMonat AndAlso d <= datumEndeMonat AndAlso
            d >= kb.Anfangsdatum AndAlso d <= kb.Enddatum Then

            Return True
        End If
        Return False
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Function isGelöscht(ByVal row As DataRow) As Boolean
        ' New rows are never reported as deleted, so Geloescht is read only for rows with a
        ' positive Buchungsnummer.
        If isNewBuchungszeile(row) Then
            Return False
        End If
        Return CBool(row("Geloescht"))
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Sub copyValuesToNewRow(ByVal oldRow As DataRow, ByVal newRowHandle As Integer, ByVal grid As GridView)
        ' Each grid column is filled by its FieldName; the empty Catch skips a column with no
        ' matching field in oldRow, or a value the grid rejects, so the remaining columns are
        ' still copied.
        For Each col As GridColumn In grid.Columns
            Try
                grid.SetRowCellValue(newRowHandle, col.FieldName, oldRow(col.FieldName))
            Catch ex As Exception

            End Try

        Next
    End Sub
    <Runtime.CompilerServices.Extension()>
    Friend Sub copyValuesToNewRow(ByVal oldRow As DataRow, ByVal newRow As DataRow)
        ' ItemArray copies every column by position, so both rows need the same column layout.
        newRow.ItemArray = oldRow.ItemArray
    End Sub
    <Runtime.CompilerServices.Extension()>
    Friend Function GetUmsatzSt(ByVal row As DataRow) As Double
        ' Or evaluates both tests; if either value is DBNull the tax is 0.
        If IsDBNull(row("Einnahme")) Or IsDBNull(row("Steuersatz")) Then
            Return 0
        End If
        Return Buchung.GetSteuer(CDbl(row("Einnahme")), CDbl(row("Steuersatz")))
    End Function
    <Runtime.CompilerServices.Extension()>
    Friend Function GetVorSt(ByVal row As DataRow) As Double
        If IsDBNull(row("Ausgabe")) Or IsDBNull(row("Steuersatz")) Then
            Return 0
        End If
        Return Buchung.GetSteuer(CDbl(row("Ausgabe")), CDbl(row("Steuersatz")))
    End Function

End Module
End Namespace
