Imports System.Globalization
Imports DevExpress.XtraEditors


Namespace KassenbuchII
''' <summary>
''' Holds one Beleg record and maps it to and from the Beleg table. Instances are built either from
''' a stored row or from a booking row, and in the second case KBNummer comes from the cash book
''' currently open in Form1. insert and the two update overloads then write SQL through Datenbank,
''' while getID and getSplitID read maximum Belegnummer values back. Each database method catches
''' its own exceptions, shows them in a message box and returns -1 or Nothing.
''' </summary>
Public Class Beleg

#Region "Eigenschaften"
    Private _Belegnummer As Integer
    ''' <summary>
    ''' Nullable so a Beleg can exist without a date. The Belegdatum getter reads .Value and
    ''' therefore throws InvalidOperationException while this field is Nothing.
    ''' </summary>
    Private _Belegdatum As Date?
    Private _KBNummer As Integer
    ''' <summary>
    ''' Nothing here makes insert choose the short statement that writes only KBNummer.
    ''' </summary>
    Private _KBBelegnummer As Integer?
    Private _Abgeschlossen As Boolean

#End Region

    ''' <summary>
    ''' 0 is also the Belegnummer an instance holds after the parameterless constructor, or when the
    ''' source row's Belegnummer is DBNull.
    ''' </summary>
    Friend Const DefaultNullBelegNr As Integer = 0
    Public Sub New()

    End Sub
    Public Sub New(BNr As Integer, BDatum As Date?, KBNr As Integer, KBBelegNr As Integer?, abgeschlossen As Boolean)
        _Belegnummer = BNr
        _Belegdatum = BDatum
        _KBNummer = KBNr
        _KBBelegnummer = KBBelegNr
        _Abgeschlossen = abgeschlossen
    End Sub
    Friend Property Belegnummer As Integer
        Set(value As Integer)
            _Belegnummer = value
        End Set
        Get
            Return _Belegnummer
        End Get
    End Property
    Friend Property Belegdatum As Date
        Set(value As Date)
            _Belegdatum = value
        End Set
        Get
            Return _Belegdatum.Value
        End Get
    End Property
    Friend Property KBNummer As Integer
        Set(value As Integer)
            _KBNummer = value
        End Set
        Get
            Return _KBNummer
        End Get
    End Property
    Friend Property KBBelegnummer As Integer?
        Set(value As Integer?)
            _KBBelegnummer = value
        End Set
        Get
            Return _KBBelegnummer
        End Get
    End Property
    Friend Property Abgeschlossen As Boolean
        Set(value As Boolean)
            _Abgeschlossen = value
        End Set
        Get
            Return _Abgeschlossen
        End Get
    End Property

#Region "Rückgabefunktionen"
    ''' <summary>
    ''' DBNull in Belegdatum or KBBelegnummer becomes Nothing. The other columns are converted
    ''' implicitly, so a DBNull in them throws; the error is shown and Nothing is returned.
    ''' </summary>
    Friend Shared Function createFromDataRow(row As DataRow) As Beleg
        Dim b As Beleg
        Try
            b = New Beleg(row("Belegnummer"), If(IsDBNull(row("Belegdatum")), Nothing, CDate(row("Belegdatum"))), row("KBNummer"), If(IsDBNull(row("KBBelegnummer")), CType(Nothing, Integer?), CInt(row("KBBelegnummer"))), row("Abgeschlossen"))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
            Return Nothing
        End Try
        Return b
    End Function

    ''' <summary>
    ''' DBNull columns leave their defaults (Belegnummer 0, no date, no KBBelegnummer). KBNummer
    ''' never comes from the row, and Abgeschlossen stays False.
    ''' </summary>
    Friend Shared Function createFromBuchungszeile(row As DataRow) As Beleg
        Dim b As New Beleg
        Try
            ' Belegnummer
            If Not IsDBNull(row("Belegnummer")) Then
                b.Belegnummer = CInt(row("Belegnummer"))
            End If
            ' Belegdatum und Kassenbuchnummer
            If Not IsDBNull(row("Belegdatum")) Then
                b.Belegdatum = CDate(row("Belegdatum"))
            End If
            b.KBNummer = Form1._CurrKB.KBNummer
            ' Kassenbuchbelegnummer
            If Not IsDBNull(row("KBBelegnummer")) Then
                b.KBBelegnummer = CInt(row("KBBelegnummer"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
            Return Nothing
        End Try
        Return b
    End Function

#End Region

#Region "Laufende Instanz"
    ''' <summary>
    ''' Returns the affected-row count from executeNQ rather than a new Belegnummer, or -1 on
    ''' failure.
    ''' </summary>
    Friend Function insert() As Integer
        Dim ID As Integer = -1
        Dim query As String
        ' Without a KBBelegnummer, only KBNummer is written. Otherwise Belegdatum must be set,
        ' because its getter runs before the Try block and would throw straight to the caller.
        If IsNothing(KBBelegnummer) Then
            query = String.Format("Insert Into Beleg (KBNummer) Values ({0})",
                                       KBNummer)
        Else
            ' en-US formatting keeps the date text independent of the user's culture.
            ' Abgeschlossen is written as 1 or 0.
            query = String.Format("Insert Into Beleg (Belegdatum,KBNummer,KBBelegnummer,Abgeschlossen) Values ('{0}',{1},{2},{3})",
                                Belegdatum.ToString(New CultureInfo("en-us")),
                                KBNummer,
                                KBBelegnummer,
                                CStr(IIf(Abgeschlossen, 1, 0)))
        End If
        Try
            ID = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return ID
    End Function
    Friend Function update(belDatum As Date) As Integer
        Dim c As Integer = -1
        ' Changes only the stored row with this Belegnummer, and _Belegdatum keeps its old value.
        ' The result is 0 when no row matches.
        Dim query As String = String.Format("Update Beleg Set Belegdatum = '{0}' Where Belegnummer = {1}", belDatum.ToString(New CultureInfo("en-us")), Belegnummer)
        Try
            c = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function

    Friend Function update(abg As Boolean) As Integer
        Dim c As Integer = -1
        ' Same pattern for Abgeschlossen, stored as 1 or 0; the instance field is left unchanged.
        Dim a As Integer = If(abg, 1, 0)
        Dim query As String = String.Format("Update Beleg Set Abgeschlossen = {0} Where Belegnummer = {1}", a, Belegnummer)
        Try
            c = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return c
    End Function


#End Region

    Friend Shared Function getID() As Integer
        Dim i As Integer = -1
        Try
            ' Max over an empty table is NULL. Converting that DBNull to Integer throws, so -1 is
            ' returned after the message.
            i = Datenbank.executeScalar("Select Max(Belegnummer) From Beleg")
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return i
    End Function

    Friend Shared Function getSplitID() As Integer
        Dim i As Integer = -1
        Try
            ' A NULL KBBelegnummer fails the > 0 test, so only Belege with a positive
            ' KBBelegnummer count. With none, the result is -1, as in getID.
            Dim sql As String = "Select Max(Belegnummer) From Beleg Where KBBelegnummer > 0"
            Dim zw As Object = Datenbank.executeScalar(sql)
            i = Datenbank.executeScalar(sql)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return i
    End Function
End Class
End Namespace
