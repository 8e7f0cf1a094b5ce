Imports System.Data.SqlServerCe
Imports System.Globalization
Imports DevExpress.XtraEditors
Namespace KassenbuchII

''' <summary>
''' Holds one Buchung line with its amounts and tax rate and writes it to the Buchung table through
''' Datenbank. createFromDataRow builds instances from stored rows, and createFromBuchungszeile
''' builds them from booking rows whose key columns may be empty. checkConstraints tests a row's
''' values. insert, update and delete send SQL in which the text values travel as SqlCe parameters.
''' Amounts are treated as gross, so UmsatzSt and VorSt derive the contained tax from Einnahme or
''' Ausgabe via GetSteuer, and database failures come back as -1 or Nothing after a message box.
''' </summary>
Public Class Buchung

    Private _Buchungsnummer As Integer
    Private _Belegnummer As Integer
    Private _Kontonummer As Integer
    Private _Bezeichnung As String
    ''' <summary>
    ''' A percentage as a whole number, for example 19, because GetSteuer divides by 100 plus this
    ''' value.
    ''' </summary>
    Private _Steuersatz As Double
    Private _BuchungskontoNr As String
    Private _Buchungsdatum As Date
    Private _Einnahme As Double
    Private _Ausgabe As Double
    Private _KStNummer As Integer
    ''' <summary>
    ''' Deletion flag. delete sets it in the table instead of removing the row.
    ''' </summary>
    Private _Geloescht As Boolean

    Public Sub New()

    End Sub
    Public Sub New(BuchNr As Integer, BelNr As Integer, KNr As Integer, BKontoNr As String, StSatz As Double, Bez As String, BDatum As Date, Ein As Double, Aus As Double, KStNr As Integer, Gel As Boolean)
        Buchungsnummer = BuchNr
        Belegnummer = BelNr
        Kontonummer = KNr
        BuchungskontoNr = BKontoNr
        Steuersatz = StSatz
        Bezeichnung = Bez
        Buchungsdatum = BDatum
        Einnahme = Ein
        Ausgabe = Aus
        KStNummer = KStNr
        Geloescht = Gel
    End Sub
    Friend Property Buchungsnummer As Integer
        Get
            Return _Buchungsnummer
        End Get
        Set(value As Integer)
            _Buchungsnummer = value
        End Set
    End Property
    Friend Property Belegnummer As Integer
        Get
            Return _Belegnummer
        End Get
        Set(value As Integer)
            _Belegnummer = value
        End Set
    End Property
    Friend Property Kontonummer As Integer
        Get
            Return _Kontonummer
        End Get
        Set(value As Integer)
            _Kontonummer = value
        End Set
    End Property
    Public Property Bezeichnung As String
        Get
            Return _Bezeichnung
        End Get
        Set(value As String)
            _Bezeichnung = value
        End Set
    End Property
    Friend Property Steuersatz As Double
        Get
            Return _Steuersatz
        End Get
        Set(value As Double)
            _Steuersatz = value
        End Set
    End Property
    Public Property BuchungskontoNr As String
        Get
            Return _BuchungskontoNr
        End Get
        Set(value As String)
            _BuchungskontoNr = value
        End Set
    End Property
    Friend Property Buchungsdatum As Date
        Get
            Return _Buchungsdatum
        End Get
        Set(value As Date)
            _Buchungsdatum = value
        End Set
    End Property
    Friend Property Einnahme As Double
        Get
            Return _Einnahme
        End Get
        Set(value As Double)
            _Einnahme = value
        End Set
    End Property
    Friend Property Ausgabe As Double
        Get
            Return _Ausgabe
        End Get
        Set(value As Double)
            _Ausgabe = value
        End Set
    End Property
    ''' <summary>
    ''' Tax contained in the gross Einnahme; it is 0 whenever Einnahme is 0.
    ''' </summary>
    Friend ReadOnly Property UmsatzSt As Double
        Get
            Return GetSteuer(Einnahme, Steuersatz)
        End Get
    End Property
    ''' <summary>
    ''' Tax contained in the gross Ausgabe, using the same formula.
    ''' </summary>
    Friend ReadOnly Property VorSt As Double
        Get
            Return GetSteuer(Ausgabe, Steuersatz)
        End Get
    End Property
    Friend Property KStNummer As Integer
        Get
            Return _KStNummer
        End Get
        Set(value As Integer)
            _KStNummer = value
        End Set
    End Property
    Friend Property Geloescht As Boolean
        Get
            Return _Geloescht
        End Get
        Set(value As Boolean)
            _Geloescht = value
        End Set
    End Property

    ''' <summary>
    ''' DBNull in Einnahme or Ausgabe becomes 0. Every other column must be non-null and
    ''' convertible, otherwise the exception is shown and Nothing is returned. Unlike
    ''' createFromBuchungszeile, Geloescht is read from the row.
    ''' </summary>
    Friend Shared Function createFromDataRow(row As DataRow) As Buchung
        Dim b As Buchung
        Try
            b = New Buchung(row("Buchungsnummer"),
                            row("Belegnummer"),
                            row("Kontonummer"),
                            row("BuchungskontoNr"),
                            row("Steuersatz"),
                            row("Bezeichnung"),
                            row("Buchungsdatum"),
                            If(IsDBNull(row("Einnahme")), 0, CDbl(row("Einnahme"))),
                            If(IsDBNull(row("Ausgabe")), 0, CDbl(row("Ausgabe"))),
                            row("KStNummer"),
                            row("Geloescht"))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
            Return Nothing
        End Try
        Return b
    End Function

    ''' <summary>
    ''' Kontonummer, Buchungsnummer, Belegnummer and the amounts fall back to 0 when DBNull, and the
    ''' text columns use ToString, so DBNull gives an empty string. Steuersatz, Buchungsdatum and
    ''' KStNummer are not guarded, so an empty value there returns Nothing. Geloescht stays False.
    ''' </summary>
    Friend Shared Function createFromBuchungszeile(row As DataRow) As Buchung
        Dim b As Buchung
        Dim Buch As New Buchung

        Try
            Buch.Kontonummer = If(Not IsDBNull(row("Kontonummer")), CInt(row("Kontonummer")), 0)
            Buch.Buchungsnummer = If(Not IsDBNull(row("Buchungsnummer")), CInt(row("Buchungsnummer")), 0)
            Buch.Belegnummer = If(Not IsDBNull(row("Belegnummer")), CInt(row("Belegnummer")), 0)
            Buch.BuchungskontoNr = row("BuchungskontoNr").ToString
            Buch.Steuersatz = row("Steuersatz")
            Buch.Bezeichnung = row("Bezeichnung").ToString
            Buch.Buchungsdatum = row("Buchungsdatum")
            Buch.Einnahme = If(Not IsDBNull(row("Einnahme")), CDbl(row("Einnahme")), 0)
            Buch.Ausgabe = If(Not IsDBNull(row("Ausgabe")), CDbl(row("Ausgabe")), 0)
            Buch.KStNummer = row("KStNummer")
            b = Buch
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
            Return Nothing
        End Try
        Return b
    End Function


    ''' <summary>
    ''' Only sets the Geloescht flag in the table, so the row remains. This instance's Geloescht
    ''' property is not changed. Returns the affected-row count or -1.
    ''' </summary>
    Friend Function delete() As Integer
        Dim query As String = String.Format("Update Buchung Set Geloescht=1 Where Buchungsnummer={0}",
                           Buchungsnummer)
        Dim c As Integer = -1
        Try
            c = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function
    Friend Function insert() As Integer
        Dim c As Integer = -1
        Dim query As String = String.Format("Insert Into Buchung(Belegnummer,Kontonummer,BuchungskontoNr,Steuersatz,Bezeichnung,Buchungsdatum,Einnahme,Ausgabe,KStNummer,Geloescht) Values ({0},{1},@BuchungskontoNr,{3},@Bezeichnung,'{5}',{6},{7},'{8}',{9})",
                             Belegnummer,
                             Kontonummer,
                             BuchungskontoNr,
                             Steuersatz.ToString(New CultureInfo("en-us")),
                             Bezeichnung,
                             Buchungsdatum.ToString(New CultureInfo("en-us")),
                                Einnahme.ToString(New CultureInfo("en-us")),
                                Ausgabe.ToString(New CultureInfo("en-us")),
                                KStNummer,
                                CStr(IIf(Geloescht, 1, 0)))
        Try
            ' A text property that is Nothing is stored as an empty string.
            c = Datenbank.executeNQ(query,
                                    New SqlCeParameter("@BuchungskontoNr", If(BuchungskontoNr, String.Empty)),
                                    New SqlCeParameter("@Bezeichnung", If(Bezeichnung, String.Empty)))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function
    ''' <summary>
    ''' Rewrites every editable column of the stored line with this Buchungsnummer, leaving
    ''' Belegnummer and Geloescht alone. The instance's own properties keep their old values. As in
    ''' insert, positions {1} and {3} are unused, and the text values go in only as parameters.
    ''' </summary>
    Friend Function update(kNr As Integer, bKontoNr As String, stSatz As Double, bez As String, buchDatum As Date, ein As Double, aus As Double, KStNr As Integer) As Integer
        Dim c As Integer = -1
        Dim query As String = String.Format("Update Buchung Set Kontonummer={0},BuchungskontoNr=@BuchungskontoNr,Steuersatz={2},Bezeichnung=@Bezeichnung,Buchungsdatum='{4}',Einnahme={5},Ausgabe={6},KStNummer='{7}' Where Buchungsnummer={8}",
                                kNr,
                                bKontoNr,
                                stSatz.ToString(New CultureInfo("en-us")),
                                bez,
                                buchDatum.ToString(New CultureInfo("en-us")),
                                ein.ToString(New CultureInfo("en-us")),
                                aus.ToString(New CultureInfo("en-us")),
                                KStNr,
                                Buchungsnummer)
        Try
            c = Datenbank.executeNQ(query,
                                    New SqlCeParameter("@BuchungskontoNr", If(bKontoNr, String.Empty)),
                                    New SqlCeParameter("@Bezeichnung", If(bez, String.Empty)))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Updates just the two text columns. bez and bkNr fill no placeholder, so only Buchungsnummer
    ''' at {2} enters the text.
    ''' </summary>
    Friend Function update(bez As String, bkNr As String) As Integer
        Dim c As Integer = -1
        Dim query As String = String.Format("Update Buchung Set Bezeichnung=@Bezeichnung,BuchungskontoNr=@BuchungskontoNr Where Buchungsnummer={2}",
                                bez,
                                bkNr,
                                Buchungsnummer)
        Try
            c = Datenbank.executeNQ(query,
                                    New SqlCeParameter("@Bezeichnung", If(bez, String.Empty)),
                                    New SqlCeParameter("@BuchungskontoNr", If(bkNr, String.Empty)))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Returns True only for a non-negative tax rate, exactly one positive amount, both dates
    ''' present, and a Belegdatum no later than Buchungsdatum. The row must therefore also carry a
    ''' Belegdatum column.
    ''' </summary>
    Friend Shared Function checkConstraints(row As DataRow) As Boolean
        If row Is Nothing Then Return False
        ' Steuersatz
        If IsDBNull(row("Steuersatz")) Then
            Return False
        ElseIf CDbl(row("Steuersatz")) < 0 Then
            Return False
        End If
        ' Einnahme und Ausgabe
        If IsDBNull(row("Einnahme")) And IsDBNull(row("Ausgabe")) Then
            ' At least one amount must be present, and neither may be negative.
            Return False
        ElseIf Not IsDBNull(row("Einnahme")) AndAlso CDbl(row("Einnahme")) < 0 Then
            Return False
        ElseIf Not IsDBNull(row("Ausgabe")) AndAlso CDbl(row("Ausgabe")) < 0 Then
            Return False
        ElseIf Not ((IsNumeric(row("Einnahme")) AndAlso CDbl(row("Einnahme")) > 0) Xor (IsNumeric(row("Ausgabe")) AndAlso CDbl(row("Ausgabe")) > 0)) Then
            ' Reached unless exactly one amount is positive, with IsNumeric returning False for
            ' DBNull. For example, Einnahme 50 with Ausgabe empty passes, 50 with 20 fails, and 0
            ' with empty fails.
            Return False
        End If
        ' Buchungsdatum
        If IsDBNull(row("Buchungsdatum")) Then
            ' Both dates are checked for null before the CDate comparison can meet DBNull; equal
            ' dates pass.
            Return False
            ' Belegdatum
        ElseIf IsDBNull(row("Belegdatum")) Then
            Return False
        ElseIf Not IsDBNull(row("Belegdatum")) AndAlso CDate(row("Belegdatum")) > CDate(row("Buchungsdatum")) Then
            Return False
        End If

        Return True

    End Function

    Friend Shared Function getID() As Integer
        Dim i As Integer = -1
        Try
            ' Max over an empty table yields DBNull. The Integer conversion then throws, and -1 is
            ' returned after the message.
            i = Datenbank.executeScalar("Select Max(Buchungsnummer) From Buchung")
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return i
    End Function

    ''' <summary>
    ''' Extracts the tax from a gross amount. For example, 119 at 19 gives 119 / 119 * 19 = 19.00,
    ''' and 10.70 at 7 gives 0.70. Math.Round with two digits rounds midpoints to even by default.
    ''' </summary>
    Friend Shared Function GetSteuer(Summe As Double, SteuerSatz As Double) As Double
        Return Math.Round((Summe / (100 + SteuerSatz)) * SteuerSatz, 2)
    End Function

End Class
End Namespace
