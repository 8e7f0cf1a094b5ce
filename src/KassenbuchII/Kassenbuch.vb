' Kassenbuch models one cash book, with its number, name, valid date range, opening balance, first
' receipt number and receipt-number format, and reads and writes it through Datenbank using SQL
' built with String.Format. Apostrophes in strings are doubled, and dates and amounts are written
' in en-us culture. Besides its own Kassenbuch row, the class queries the Beleg and Buchung tables
' for balances, the next receipt number and whether any receipts exist. It turns the Belegformat
' pattern either into a report expression or into a sample string. Most methods that touch the
' database show an error in an XtraMessageBox and return -1, Nothing or a default value instead of
' throwing.
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class Kassenbuch
    ''' <summary>
    ''' The brace tokens are the placeholders that getBelegformatForReport and getBelegformatSample
    ''' replace; loadComboBelegformat preselects the first entry.
    ''' </summary>
    Friend Shared ReadOnly Property ListOfBelegNrFormate As String() =
        {"{Nr}", "{Jahr}-{Nr}", "{Jahr}-{Monat}-{Nr}", "{Jahr}-{Monat}-{Tag}-{Nr}", "{JahrZweistellig}-{Nr}", "{JahrZweistellig}-{Monat}-{Nr}", "{JahrZweistellig}-{Monat}-{Tag}-{Nr}"}

    ''' <summary>
    ''' Passed as numStr to getBelegformatSample, this string gives the number 1 padded to three
    ''' digits, 001.
    ''' </summary>
    Friend Const DefaultErsteBelegnummer As String = "001"

    Friend Property KBNummer As Integer
    Friend Property Name As String
    Friend Property Anfangsdatum As Date
    Friend Property Enddatum As Date
    Friend Property Anfangsbestand As Double
    Friend Property Startnummer As Integer
    Friend Property Belegformat As String
    Friend Property LängeBelegnummer As Integer

    Sub New()

    End Sub
    Sub New(ByVal KBNr As Integer, _
            ByVal Name As String, _
            ByVal von As Date, _
            ByVal bis As Date, _
            ByVal Bestand As Double, _
            ByVal StartNr As Integer, _
            ByVal BFormat As String, ByVal LängeBelNr As Integer)

        Me.KBNummer = KBNr
        Me.Name = Name
        Me.Anfangsdatum = von
        Me.Enddatum = bis
        Me.Anfangsbestand = Bestand
        Me.Startnummer = StartNr
        Me.Belegformat = BFormat
        Me.LängeBelegnummer = LängeBelNr
    End Sub

    ''' <summary>
    ''' Erzeugt aus dem übergebenen Datensatz ein neues Kassenbuch.
    ''' Liefert Nothing, falls keine Kassenbücher vorhanden sind.
    ''' </summary>
    ''' <param name="row">übergebener Datensatz zur Erstellung des Kassenbuches</param>
    ''' <returns>das Kassenbuch- Objekt</returns>
    Friend Shared Function createFromDataRow(ByVal row As DataRow) As Kassenbuch
        Try
            ' A failed conversion, such as DBNull in any column except Belegformat, ends in the
            ' Catch and yields Nothing; only Belegformat maps DBNull to an empty string.
            Return New Kassenbuch(CInt(row("KBNummer")), _
                                  CStr(row("Name")), _
                                  CDate(row("Anfangsdatum")), _
                                  CDate(row("Enddatum")), _
                                  CDbl(row("Anfangsbestand")), _
                                  CInt(row("Startnummer")), _
                                  If(IsDBNull(row("Belegformat")), "", CStr(row("Belegformat"))), CInt(row("LaengeBelegnummer")))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' löscht Kassenbuch
    ''' </summary>
    ''' <returns>Anzahl gelöschter Kassenbücher</returns>
    Friend Function delete() As Integer
        ' Deletes only the Kassenbuch row and returns the executeNQ count, or -1 if the call
        ' threw.
        Dim SQL As String = String.Format("Delete from Kassenbuch Where KBNummer={0}", Me.KBNummer)
        Dim numRows As Integer = -1
        Try
            numRows = Datenbank.executeNQ(SQL)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return numRows
    End Function

    ''' <summary>
    ''' Fügt Kassenbuch in Datenbank ein.
    ''' Gibt Anzahl eingefügter Kassenbücher aus.
    ''' </summary>
    ''' <returns></returns>
    Friend Function insert() As Integer
        Dim numRows As Integer = -1
        ' KBNummer is left out of the column list, so the database assigns it and getID can read
        ' it back as the highest number. Doubled apostrophes keep names inside the SQL literals,
        ' and en-us culture writes a period as the decimal separator and dates month-first.
        Dim SQL As String = String.Format("Insert Into Kassenbuch (Name,Anfangsdatum,Enddatum,Anfangsbestand,Startnummer,Belegformat,LaengeBelegnummer) Values " & _
                                          "('{0}','{1}','{2}',{3},{4},'{5}',{6})",
                                          If(Me.Name, "").Replace("'", "''"), Me.Anfangsdatum.ToString(New Globalization.CultureInfo("en-us")),
                                          Me.Enddatum.ToString(New Globalization.CultureInfo("en-us")),
                                          Me.Anfangsbestand.ToString(New Globalization.CultureInfo("en-us")),
                                          Me.Startnummer, If(Me.Belegformat, "").Replace("'", "''"), Me.LängeBelegnummer)

        Try
            numRows = Datenbank.executeNQ(SQL)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return numRows
    End Function
    ''' <summary>
    ''' Verändert dieses Objekt und die Eigenschaften beim übergebenen row.
    ''' </summary>
    ''' <returns>Anzahl geänderter Rows</returns>
    Friend Function update(ByVal Name As String, ByVal von As Date, ByVal bis As Date, ByVal Bestand As Double, ByVal StNr As Integer, ByVal BFormat As String, ByVal LängeBelNr As Integer) As Integer
        Dim numRows As Integer = -1
        ' The passed values are written, matched by Me.KBNummer; the properties of this instance
        ' are not changed here.
        Dim SQL As String = String.Format("Update Kassenbuch Set Name='{0}',Anfangsdatum='{1}',Enddatum ='{2}',Anfangsbestand={3}," & _
                                          "Startnummer={4},Belegformat='{5}',LaengeBelegnummer={6} Where KBNummer={7}",
                                          If(Name, "").Replace("'", "''"),
                                          von.ToString(New Globalization.CultureInfo("en-us")),
                                          bis.ToString(New Globalization.CultureInfo("en-us")),
                                          Bestand.ToString(New Globalization.CultureInfo("en-us")),
                                          StNr, If(BFormat, "").Replace("'", "''"), LängeBelNr, Me.KBNummer)
        Try
            numRows = Datenbank.executeNQ(SQL)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return numRows
    End Function

    ''' <summary>
    ''' Updatet die Kassenbuchnummern für alle Belege.
    ''' Die Buchungsnummern der bereits abgeschlossenen Belege bleiben unverändert.
    ''' </summary>
    ''' <param name="startBelNr">erster auszugebender Beleg (Startnummer oder i.d.R. die Nr des zum Druckdatum gehörigen Monats</param>
    Friend Sub updateKBBelegnummern(ByVal startBelNr As Integer)
        ' Nothing runs when startBelNr equals Startnummer. Otherwise every positive KBBelegnummer
        ' of this book moves by the difference: with Startnummer 1 and startBelNr 10, 9 is added,
        ' so receipt 1 becomes 10 and 2 becomes 11, while numbers of zero or below stay as they
        ' are.
        If Not startBelNr = Me.Startnummer Then 'Initialisierung
            Dim updateValue = startBelNr - Me.Startnummer
            Dim SQL As String = String.Format("Update Beleg Set KBBelegnummer = KBBelegnummer + {0} Where KBBelegnummer>0 And KBNummer={1}", updateValue, Me.KBNummer)
            Try
                Datenbank.executeNQ(SQL)
            Catch ex As Exception
                XtraMessageBox.Show(ex.ToString)
            End Try
        End If

    End Sub

    Friend Function saldo() As Double
        ' Adds up Einnahme minus Ausgabe over the non-deleted bookings of all receipts in this
        ' book; Sum yields DBNull when nothing matches, which leaves the opening balance.
        ' Anfangsbestand 100 with Einnahme 50 and Ausgabe 30 gives 120.
        Dim SQL As String = String.Format("Select Sum(Buchung.Einnahme-Buchung.Ausgabe) From Beleg,Buchung Where Beleg.Belegnummer=Buchung.Belegnummer And Buchung.Geloescht=0 And Beleg.KBNummer={0}", Me.KBNummer)
        Dim summe As Object = Datenbank.executeScalar(SQL)
        If IsDBNull(summe) Then
            Return Me.Anfangsbestand
        Else
            Return Me.Anfangsbestand + CDbl(summe)
        End If
    End Function
    Friend Function saldo(ByVal dt As Date) As Double
        ' Dates before 1900, including the Date default, return the opening balance without a
        ' query.
        If dt < New Date(1900, 1, 1) Then
            Return Anfangsbestand
        End If
        ' Belegdatum < dt is strict, so receipts dated at dt itself are excluded and the result is
        ' the balance carried into dt.
        Dim SQL As String = String.Format("Select Sum(Buchung.Einnahme-Buchung.Ausgabe) From Beleg,Buchung Where Beleg.Belegnummer=Buchung.Belegnummer And Buchung.Geloescht=0 And Beleg.Belegdatum<'{0}' And Beleg.KBNummer={1}", dt.ToString(New Globalization.CultureInfo("en-us")), Me.KBNummer)
        Dim summe As Object = Datenbank.executeScalar(SQL)
        If IsDBNull(summe) Then
            Return Me.Anfangsbestand
        Else
            Return Me.Anfangsbestand + CDbl(summe)
        End If
    End Function
    ''' <summary>
    ''' Gibt zurück, ob es zu diesem Kassenbuch Belege gibt.
    ''' </summary>
    ''' <returns></returns>
    Friend Function isEmpty() As Boolean
        Dim empty As Boolean = False

        Dim selectCommand As String = String.Format("Select Count(*) From Beleg Where KBNummer={0}", Me.KBNummer)
        Dim numRows As Object
        Try
            numRows = Datenbank.executeScalar(selectCommand)
            ' If the query throws, empty stays False, so an error reads as the book having
            ' receipts.
            If CInt(numRows) = 0 Then
                empty = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return empty
    End Function

    ''' <summary>
    ''' Ermittelt das aktuelle Limit der Belege zum Kassenbuch, 
    ''' falls noch keine Belege zum Kassenbuch angelegt sind, wird Startnummer geliefert.
    ''' </summary>
    ''' <returns></returns>
    Friend Function nextKBBelegNr() As Integer
        ' Max yields DBNull when the book has no receipts, and Startnummer is then returned
        ' unchanged; otherwise the result is the highest number plus one, so 41 gives 42.
        Dim NextNr As Object = Datenbank.executeScalar(String.Format("Select Max(KBBelegnummer) From Beleg Where Beleg.KBNummer={0}", Me.KBNummer))
        If IsDBNull(NextNr) Then
            Return Me.Startnummer
        End If
        Return CInt(NextNr) + 1
    End Function

    ''' <summary>
    '''   Überprüfung der Eingabefeldinhalte. Anf&lt;End falls 
    ''' Name = Nothing, von,bis = Nothing, Bestand nicht angegeben
    ''' </summary>
    Friend Shared Function checkConstraints(ByVal Name As String, ByVal von As Date, ByVal bis As Date, ByVal Bestand As Double, ByVal StNr As Integer) As Boolean
        Dim valide As Boolean = True 'Überprüfung
        ' In VB a Nothing string also compares equal to String.Empty, so a missing name fails too.
        If Name = String.Empty Then valide = False
        ' A Date equals Nothing when it holds the default value, so an unset from or to date
        ' fails.
        If von = Nothing Or bis = Nothing Then valide = False
        If von > bis Then valide = False
        ' A negative Bestand and a StNr below 1 are rejected; identical from and to dates pass.
        If IsNumeric(Bestand) Then
            If Bestand < 0 Then
                valide = False
            End If
        End If
        If IsNumeric(StNr) Then
            If StNr < 1 Then
                valide = False
            End If
        End If

        Return valide
    End Function

    Friend Shared Function getID() As Integer
        Dim KbNr As Integer = -1
        Try
            ' On an empty table Max yields DBNull, CInt throws, and -1 is returned after the
            ' message.
            KbNr = CInt(Datenbank.executeScalar("Select Max(KBNummer) From Kassenbuch"))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try

        Return KbNr
    End Function


    Friend Function isEqualTo(ByVal kb As Kassenbuch) As Boolean
        ' Identity rests on KBNummer alone; no other field is compared.
        If Me.KBNummer = kb.KBNummer Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' gibt zurück, ob das Abrechnungsdatum das letzte Vorgangsdatum ist
    ''' </summary>
    ''' <param name="dt">abzurechnendes Datum</param>
    ''' <returns></returns>
    Friend Function isLastMonth(ByVal dt As Date) As Boolean
        ' True only when dt lies in the year and month of Enddatum and not after Enddatum.
        If dt <= Me.Enddatum Then
            If dt.Year = Me.Enddatum.Year Then
                If dt.Month = Me.Enddatum.Month Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Erzeugung des Belegnummer-Ausdrucks für Reports
    ''' </summary>
    ''' <returns></returns>
    Friend Function getBelegformatForReport() As String
        Dim formatString As String = Me.Belegformat

        ' The capturing group makes Regex.Split keep each {Token} as its own element. For
        ' {Jahr}-{Nr} the pieces are "", "{Jahr}", "-", "{Nr}", "", with empty strings where a
        ' token sits at an edge.
        Dim regexstr As String = "({[\w]+?})"
        ' Every piece ends with a comma, and trailStr adds a final '' argument that closes the
        ' Concat list; rows with KBBelegnummer of 0 or less get an empty string.
        Dim initStr As String = "Iif([KBBelegnummer]>0,Concat("
        Dim trailStr As String = "''),'')"

        Dim valuesplit = System.Text.RegularExpressions.Regex.Split(formatString, regexstr)
        Dim resultString As String = ""

        For Each value In valuesplit
            ' For {Jahr}-{Nr} with LängeBelegnummer 3, the result is
            ' Iif([KBBelegnummer]>0,Concat(GetYear([Belegdatum]),'-',PadLeft([KBBelegnummer],3,0),''),'').
            Select Case value
                Case "{Nr}"
                    value = String.Format("PadLeft([KBBelegnummer],{0},0),", Me.LängeBelegnummer.ToString)
                Case "{Tag}"
                    value = "PadLeft(GetDay([Belegdatum]),2,0),"
                Case "{Monat}"
                    value = "PadLeft(GetMonth([Belegdatum]),2,0),"
                Case "{Jahr}"
                    value = "GetYear([Belegdatum]),"
                Case "{JahrZweistellig}"
                    ' Substring from index 2 with length 2 takes the last two digits of a
                    ' four-digit year.
                    value = "Substring(GetYear([Belegdatum]),2,2),"
                ' Empty pieces from the split add nothing.
                Case String.Empty
                Case Else
                    ' Literal text between tokens becomes a quoted string argument.
                    value = String.Format("'{0}',", value)
            End Select
            resultString &= value
        Next
        Return String.Concat(initStr, resultString, trailStr)
    End Function

    Friend Shared Function getBelegformatSample(ByVal formatString As String, ByVal numStr As String) As String
        ' An empty format gives an empty sample, and an empty numStr falls back to 1.
        If formatString Is Nothing OrElse formatString = String.Empty Then Return String.Empty

        If numStr Is Nothing OrElse numStr = String.Empty Then numStr = "1"

        Dim regexstr As String = "({[\w]+?})"
        Dim valuesplit = System.Text.RegularExpressions.Regex.Split(formatString, regexstr)
        Dim resultString As String = ""

        For Each value In valuesplit
            Select Case value
                Case "{Nr}"
                    ' numStr sets both the value and the width: 001 gives 1 padded to three
                    ' digits, and a non-numeric text such as abc gives 0 padded to three digits,
                    ' 000.
                    value = getNumOfString(numStr).ToString.PadLeft(getLengthOfNumStr(numStr), "0"c)
                Case "{Tag}"
                    ' Day, month and year come from today's date, not from any receipt.
                    value = DateAndTime.Today.Day.ToString.ToString.PadLeft(2, "0"c)
                Case "{Monat}"
                    value = DateAndTime.Today.Month.ToString.ToString.PadLeft(2, "0"c)
                Case "{Jahr}"
                    value = DateAndTime.Today.Year.ToString
                Case "{JahrZweistellig}"
                    value = DateAndTime.Today.Year.ToString.Substring(2, 2)
                Case String.Empty
                ' Literal text is appended unchanged, unlike in the report expression, where it is
                ' quoted.
                Case Else
            End Select
            resultString &= value
        Next
        Return resultString
    End Function

    Friend Shared Sub loadComboBelegformat(ByVal cmb As ComboBoxEdit)
        ' Replaces any earlier items and preselects the first format, {Nr}.
        cmb.Properties.Items.Clear()
        cmb.Properties.Items.AddRange(ListOfBelegNrFormate)
        cmb.EditValue = ListOfBelegNrFormate(0)
    End Sub
    ''' <summary>
    ''' Abgeschlossen, falls Umsatzsteuer erstellt worden ist.
    ''' </summary>
    ''' <param name="listOfBel"></param>
    ''' <returns></returns>
    Friend Function isAbgeschlossen(ByVal listOfBel As ListOfBeleg, ByVal fromDt As Date) As Boolean

        ' fromDt is taken as the start of the month; toDt is one day before the same date a month
        ' later.
        Dim toDt As Date = fromDt.AddMonths(1).AddDays(-1)
        If listOfBel.Count = 0 Then
            Return False
        Else
            ' Returns the Abgeschlossen flag of the first receipt in list order that falls in the
            ' range, so later receipts of that month are not consulted; a month with no receipts
            ' gives False.
            For Each Beleg As Beleg In listOfBel
                If Beleg.Belegdatum >= fromDt AndAlso Beleg.Belegdatum <= toDt Then
                    Return Beleg.Abgeschlossen
                End If
            Next
            Return False
        End If
    End Function

    Friend Shared Function getNumOfString(ByVal numStr As String) As Integer
        ' Non-numeric text maps to 0.
        If IsNumeric(numStr) Then
            Return CInt(numStr)
        Else
            Return 0
        End If
    End Function
    Friend Shared Function getLengthOfNumStr(ByVal numStr As String) As Integer
        ' The length counts leading zeros, so it serves as the padding width.
        Return numStr.Length
    End Function
    Friend Function getFormattedBelegNr(ByVal bNr As Integer) As String
        ' PadLeft only pads and never truncates: 7 with length 3 gives 007, and 12345 stays 12345.
        Return bNr.ToString.PadLeft(Me.LängeBelegnummer, "0"c)
    End Function
    Friend Shared Function getFormattedBelegNr(ByVal bNr As Integer, ByVal len As Integer) As String
        Return bNr.ToString.PadLeft(len, "0"c)
    End Function

End Class
End Namespace
