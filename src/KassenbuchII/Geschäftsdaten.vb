Imports DevExpress.XtraEditors

Namespace KassenbuchII
''' <summary>
''' Holds the single company record of the cash book, maps it to and from the Geschaeftsdaten table,
''' and derives licence, checksum and password checks from it. Reading goes from getLatestRecord
''' into createFromDatarow and always takes the row with the highest Nummer. Writing goes through
''' update or updateFirmierung, which copy values from a second instance into the row keyed by this
''' instance's Nummer. Name and ChecksumName are tied together by getChecksumFromEntity, and
''' passwords are compared as SHA-1 hex strings built by getSHA1HashData. The shared
''' UnhashedPasswort and AllowFormClosing belong to the class, not to any one record.
''' </summary>
Public Class Geschäftsdaten

    Private _Nummer As Integer
    Private _Name As String
    ''' <summary>
    ''' Expected to equal getChecksumFromEntity(Name); hasValidEntity compares the two.
    ''' </summary>
    Private _ChecksumName As String
    Private _Lizenz As String
    Private _Strasse As String
    Private _Ort As String
    Private _Geschäftsführer As String
    Private _Steuernummer As String
    Private _UmsatzsteuerID As String
    Private _Telefon As String
    Private _AutoSaveInterval As Integer '<--- ehemals für Minuten gedacht, nur noch für boolean (1 = enabled) verwendet.
    Private _Passwort As String

    ''' <summary>
    ''' Shared, so one value serves every instance for the life of the process, independent of the
    ''' record loaded.
    ''' </summary>
    Private Shared _UnhashedPasswort As String
    Private Shared _AllowFormClosing As Boolean '<-- Wenn die Form geschlossen werden kann.

    Friend Const LengthOfCheckSum = 4
    Friend Const LicKeyForTestversion = "F364-DAC5-CCF1-1B9B-DA29-026C-9D2C-55B3-A8FF-96B6-AF5E-E9E4-D82D-A6A8-27CF-032A"
    Friend Const NameOfTestversion = "Max Muster GmbH"

#Region "Properties"
    Public Property Nummer() As Integer
        Get
            Return _Nummer
        End Get
        Set(ByVal value As Integer)
            _Nummer = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property ChecksumName() As String
        Get
            Return _ChecksumName
        End Get
        Set(ByVal value As String)
            _ChecksumName = value
        End Set
    End Property

    Public Property Lizenz() As String
        Get
            Return _Lizenz
        End Get
        Set(ByVal value As String)
            _Lizenz = value
        End Set
    End Property

    Public Property Strasse() As String
        Get
            Return _Strasse
        End Get
        Set(ByVal value As String)
            _Strasse = value
        End Set
    End Property

    Public Property Ort() As String
        Get
            Return _Ort
        End Get
        Set(ByVal value As String)
            _Ort = value
        End Set
    End Property

    Public Property Geschäftsführer() As String
        Get
            Return _Geschäftsführer
        End Get
        Set(ByVal value As String)
            _Geschäftsführer = value
        End Set
    End Property
    Public Property Steuernummer() As String
        Get
            Return _Steuernummer
        End Get
        Set(ByVal value As String)
            _Steuernummer = value
        End Set
    End Property
    Public Property UmsatzsteuerID() As String
        Get
            Return _UmsatzsteuerID
        End Get
        Set(ByVal value As String)
            _UmsatzsteuerID = value
        End Set
    End Property

    Public Property Telefon() As String
        Get
            Return _Telefon
        End Get
        Set(ByVal value As String)
            _Telefon = value
        End Set
    End Property

    Friend Property AutoSaveInterval() As Integer
        Get
            Return _AutoSaveInterval
        End Get
        Set(ByVal value As Integer)
            _AutoSaveInterval = value
        End Set
    End Property

    Friend Property Passwort() As String
        Get
            Return _Passwort
        End Get
        Set(ByVal value As String)
            _Passwort = value
        End Set
    End Property

    Public Shared Property UnhashedPasswort() As String
        Get
            Return _UnhashedPasswort
        End Get
        Set(ByVal value As String)
            _UnhashedPasswort = value
        End Set
    End Property

    Public Shared Property AllowFormClosing As Boolean
        Get
            Return _AllowFormClosing
        End Get
        Set(ByVal value As Boolean)
            _AllowFormClosing = value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns Nothing both for a missing row and when a conversion fails; callers must handle
    ''' Nothing either way.
    ''' </summary>
    Friend Shared Function createFromDatarow(ByVal row As DataRow) As Geschäftsdaten
        If IsNothing(row) Then
            Return Nothing
        End If
        Try
            ' Only the optional columns are guarded against DBNull. A DBNull in Nummer, Name,
            ' ChecksumName or Lizenz makes the conversion throw, so the catch shows the message
            ' and Nothing is returned.
            Dim gd As Geschäftsdaten = New Geschäftsdaten() With {
                .Nummer = row("Nummer"),
                .Name = row("Name"),
                .ChecksumName = row("ChecksumName"),
                .Lizenz = row("Lizenz"),
                .Strasse = If(IsDBNull(row("Strasse")), Nothing, row("Strasse")),
                .Ort = If(IsDBNull(row("Ort")), Nothing, row("Ort")),
                .Geschäftsführer = If(IsDBNull(row("Geschaeftsfuehrer")), Nothing, row("Geschaeftsfuehrer")),
                .Steuernummer = If(IsDBNull(row("Steuernummer")), Nothing, row("Steuernummer")),
                .UmsatzsteuerID = If(IsDBNull(row("UmsatzsteuerID")), Nothing, row("UmsatzsteuerID")),
                .Telefon = If(IsDBNull(row("Telefon")), Nothing, row("Telefon")),
                .AutoSaveInterval = If(IsDBNull(row("AutoSaveInterval")), 0, row("AutoSaveInterval")),
                .Passwort = If(IsDBNull(row("Passwort")), Nothing, row("Passwort"))
            }
            Return gd
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function

    Friend Shared Sub fillGridFromDT()
        Dim sql As String = "SELECT TOP 1 * FROM Geschaeftsdaten ORDER BY Nummer DESC"
        ' Form1 is used through its default instance. The bound table holds at most one row, the
        ' same record that getLatestRecord reads.
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(sql)
        ' Tells the grid's main view to redraw for the newly bound source.
        Form1.GridControl1.MainView.LayoutChanged()
    End Sub

    ''' <summary
    ''' Escapes single quotes for use in an SQL string literal.
    ''' </summary>
    Private Shared Function sqlEscape(ByVal value As String) As String
        If value Is Nothing Then Return Nothing
        ' Doubling each quote keeps the value inside the '...' literal, e.g. O'Brien becomes
        ' O''Brien.
        Return value.Replace("'", "''")
    End Function

    ''' <summary
    ''' Updates the current record.
    ''' </summary>
    Friend Function update(ByVal newGD As Geschäftsdaten) As Integer
        ' Stays -1 when executeNQ throws; otherwise it holds whatever Datenbank.executeNQ returns.
        Dim result As Integer = -1
        ' New values come from newGD, but the WHERE key is Me.Nummer, so newGD's own Nummer is
        ' ignored. A Nothing field passes through sqlEscape as Nothing, and String.Format renders
        ' it as empty text, so the column receives ''.
        Dim sql As String = String.Format("Update Geschaeftsdaten Set Strasse='{0}',Ort='{1}',Geschaeftsfuehrer='{2}',Steuernummer='{3}',UmsatzsteuerID='{4}',Telefon='{5}',AutoSaveInterval={6},Passwort='{7}' Where Nummer={8}", sqlEscape(newGD.Strasse), sqlEscape(newGD.Ort), sqlEscape(newGD.Geschäftsführer), sqlEscape(newGD.Steuernummer), sqlEscape(newGD.UmsatzsteuerID), sqlEscape(newGD.Telefon), newGD.AutoSaveInterval, sqlEscape(newGD.Passwort), Me.Nummer)
        Try
            result = Datenbank.executeNQ(sql)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return result
    End Function

    ''' <summary
    ''' Updates the current record.
    ''' </summary>
    Friend Function updateFirmierung(ByVal newGD As Geschäftsdaten) As Integer
        Dim result As Integer = -1
        ' Writes only the licensing fields (Name, Lizenz, ChecksumName), kept apart from the
        ' address and settings columns that update writes.
        Dim sql As String = String.Format("Update Geschaeftsdaten Set Name='{0}',Lizenz='{1}',ChecksumName='{2}' Where Nummer={3}", sqlEscape(newGD.Name), sqlEscape(newGD.Lizenz), sqlEscape(newGD.ChecksumName), Me.Nummer)
        Try
            result = Datenbank.executeNQ(sql)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return result
    End Function

    ''' <summary
    ''' Get the latest record from the database.
    ''' </summary>
    Friend Shared Function getLatestRecord() As DataRow
        Dim sql As String = "SELECT TOP 1 * FROM Geschaeftsdaten ORDER BY Nummer DESC"
        ' A table with no rows yields Nothing, which getGDaten passes on to createFromDatarow.
        If Datenbank.retrieveDT(sql).Rows.Count > 0 Then Return Datenbank.retrieveDT(sql).Rows(0)
        Return Nothing
    End Function

    ''' <summary
    ''' Get the Geschäftsdaten entity from the latest record from the database.
    ''' </summary>
    Friend Shared Function getGDaten() As Geschäftsdaten
        Return createFromDatarow(getLatestRecord())
    End Function

    ''' <summary
    ''' Check if the system runs in Testversion-Modus (if Name or Lic is unset).
    ''' </summary>
    Friend Function isTestversion() As Boolean
        ' VB string equality treats Nothing as equal to "", so an unset Lizenz or Name also counts
        ' as the test version.
        If Lizenz = LicKeyForTestversion OrElse Lizenz = "" OrElse Name = "" OrElse Name = NameOfTestversion Then Return True Else Return False
    End Function

    ''' <summary
    ''' Check if the checksum of the given entities name equals to the stored checksum.
    ''' </summary>
    Friend Function hasValidEntity() As Boolean
        ' The checksum is recomputed from the current Name, so changing Name without also storing
        ' a new ChecksumName makes this return False.
        If String.Compare(getChecksumFromEntity(Name), ChecksumName) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary
    ''' Get a checksum from the given entities name.
    ''' </summary>
    Friend Shared Function getChecksumFromEntity(ByVal ent As String) As String
        ' Appending this constant text keeps the hashed input non-empty, so getSHA1HashData never
        ' returns its empty result here and Substring always has characters to take.
        Dim chksm = "Halloichbindassaltundsollhieraushelfen"
        ' SHA-1 yields 20 bytes, giving up to 40 hex characters; only the first four are kept,
        ' lowercased, e.g. a hash beginning 3F1A gives "3f1a".
        Return getSHA1HashData(ent & chksm).Substring(0, LengthOfCheckSum).ToLower
    End Function

    Public Overrides Function ToString() As String
        ' An incomplete record, one without a Steuernummer, renders as an empty string rather than
        ' a partial address.
        ToString = If(isCompleted(), String.Format("{0}, {1}, {2}, Steuernummer: {3}, UmSt-ID: {4}", Name, Strasse, Ort, Steuernummer, UmsatzsteuerID), String.Empty)
    End Function

    ''' <summary
    ''' Checks constraints for the Vorlagen.
    ''' </summary>
    Friend Function checkGDatenConstraints() As Boolean
        ' Comparing with String.Empty is also True for Nothing, so any unset field among the five
        ' fails the check.
        If Name = String.Empty OrElse Strasse = String.Empty OrElse Ort = String.Empty OrElse Steuernummer = String.Empty OrElse UmsatzsteuerID = String.Empty Then
            Return False '<-- No success!
        Else
            Return True '<-- Success!
        End If
    End Function

    ''' <summary
    ''' Tests if all data is available in Geschäftsdaten.
    ''' </summary>
    Friend Function isCompleted() As Boolean
        ' Only Steuernummer is examined; the other address fields do not affect this result.
        If Steuernummer Is Nothing OrElse Steuernummer = "" Then
            Return False
        End If
        Return True
    End Function

    ''' <summary
    ''' Returns an SHA-1 hash as hex string from an input string.
    ''' </summary>
    Friend Shared Function getSHA1HashData(ByVal data As String) As String
        ' Empty input, and Nothing, which equals String.Empty in VB, returns an empty string
        ' without hashing.
        If data = String.Empty Then
            Return String.Empty
        End If
        Dim hData As Byte()
        ' The string is encoded as UTF-16 little-endian bytes before hashing, so the hash depends
        ' on that encoding.
        hData = System.Security.Cryptography.SHA1.Create().ComputeHash(System.Text.Encoding.Unicode.GetBytes(data))
        Dim sb As New System.Text.StringBuilder
        For i As Integer = 0 To hData.Length - 1
            ' Hex gives uppercase digits with no leading zero, so a byte of 10 adds "A" and a byte
            ' of 171 adds "AB".
            sb.Append(Hex(hData(i)).ToString)
        Next i
        Return sb.ToString
    End Function

    ''' <summary
    ''' Checks the password using the SHA-1 hash method.
    ''' </summary>
    Friend Shared Function validateSHA1HashData(ByVal inputData As String, ByVal storedHashData As String) As Boolean
        ' The comparison is case-sensitive, so storedHashData must be in the uppercase form
        ' produced by getSHA1HashData. An empty input matches only an empty stored value.
        If String.Compare(getSHA1HashData(inputData), storedHashData) = 0 Then Return True Else Return False
    End Function

#End Region

End Class
End Namespace
