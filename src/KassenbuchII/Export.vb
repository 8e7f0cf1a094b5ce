' Holds one export record (number, name, date, remarks, password) and moves it between the Export
' database table and the UI. createFromDataRow turns a table row into an object, fillGridFromDT
' binds the whole table to the grid on Form1, and insert writes an object's fields back as a new
' row. Conversion and database errors are shown in a message box instead of being thrown, so
' callers see them only as Nothing or -1.
Imports System.Data
Imports System.Globalization
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class Export
    Private _Nummer As Integer
    Private _Name As String
    Private _Datum As Date
    Private _Bemerkungen As String
    Private _Passwort As String

    Public Property Nummer() As Integer
        Set(ByVal value As Integer)
            _Nummer = value
        End Set
        Get
            Return _Nummer
        End Get
    End Property

    Public Property Name() As String
        Set(ByVal value As String)
            _Name = value
        End Set
        Get
            Return _Name
        End Get
    End Property

    Public Property Datum() As Date
        Set(ByVal value As Date)
            _Datum = value
        End Set
        Get
            Return _Datum
        End Get
    End Property

    Public Property Bemerkungen() As String
        Set(ByVal value As String)
            _Bemerkungen = value
        End Set
        Get
            Return _Bemerkungen
        End Get
    End Property

    Public Property Passwort() As String
        Set(ByVal value As String)
            _Passwort = value
        End Set
        Get
            Return _Passwort
        End Get
    End Property

    Sub New()

    End Sub

    Sub New(ByVal bez As String, ByVal dt As Date)
        Name = bez
        Datum = dt
    End Sub

    Sub New(ByVal bez As String, ByVal dt As Date, ByVal bem As String)
        Name = bez
        Datum = dt
        Bemerkungen = bem
    End Sub

    Sub New(ByVal bez As String, ByVal dt As Date, ByVal note As String, pw As String)
        Name = bez
        Datum = dt
        Bemerkungen = note
        Passwort = pw
    End Sub

    Sub New(ByVal nr As Integer, ByVal bez As String, ByVal dt As Date, ByVal note As String, pw As String)
        Nummer = nr
        Name = bez
        Datum = dt
        Bemerkungen = note
        Passwort = pw
    End Sub

    ''' <summary>
    ''' Returns Nothing when Name is DBNull or when any conversion throws. A DBNull Bemerkungen
    ''' becomes "", but a DBNull Nummer, Datum or Passwort makes CInt, CDate or CStr throw, which is
    ''' caught, shown, and also yields Nothing.
    ''' </summary>
    Friend Shared Function createFromDataRow(ByVal row As DataRow) As Export
        If IsDBNull(row("Name")) Then
            Return Nothing
        End If
        Try
            Return New Export(CInt(row("Nummer")), CStr(row("Name")), CDate(row("Datum")), If(IsDBNull(row("Bemerkungen")), "", CStr(row("Bemerkungen"))), CStr(row("Passwort")))
        Catch e As Exception
            XtraMessageBox.Show(e.ToString)
        End Try
        Return Nothing
    End Function

    Friend Shared Sub fillGridFromDT()
        Dim SQLStr As String = "Select * from Export"
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(SQLStr)
        ' Tells the grid's main view to re-read its layout after the data source has been
        ' replaced.
        Form1.GridControl1.MainView.LayoutChanged()
    End Sub

    Friend Function insert() As Integer
        ' Stays -1 only if executeNQ throws; otherwise executeNQ's own return value is passed
        ' through.
        Dim rval As Integer = -1
        ' Nummer is not written, so the database supplies it. Quotes are doubled (O'Neil becomes
        ' O''Neil inside the literal), Nothing becomes "", and the date uses en-US formatting so
        ' the text does not depend on the machine's locale.
        Dim SQLStr = String.Format("Insert Into Export(Name,Datum,Bemerkungen,Passwort) Values ('{0}','{1}','{2}','{3}')", If(Name, "").Replace("'", "''"), Datum.ToString(New CultureInfo("en-us")), If(Bemerkungen, "").Replace("'", "''"), If(Passwort, "").Replace("'", "''"))
        Try
            rval = Datenbank.executeNQ(SQLStr)
        Catch e As Exception
            XtraMessageBox.Show(e.ToString)
        End Try
        Return rval
    End Function
End Class
End Namespace
