' Represents a cost centre with a number, a name and an ID string, and maps it to the Kostenstelle
' table through SQL text built with String.Format. insert leaves the number out of the column
' list, so the database assigns it, and the caller reads the new number afterwards through getID.
' Shared helpers validate a name/ID pair before it is written and recognise the "Keine"
' placeholder by either field. CompareTo orders instances by name. KostenstellenComparer treats
' two cost centres as equal when either their names or their IDs match.
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class Kostenstelle
    Implements IComparable
    Private _KStNummer As Integer
    Private _Name As String
    Private _IDNummer As String
    Friend Const DefaultKSt As String = "Keine"
    Friend Const KStNummerOfDefaultKSt As Integer = 1
    ''' <summary>
    ''' checkConstraints compares an ID's length with this limit: an ID of 20 characters passes and
    ''' one of 21 is rejected. Names have no length limit.
    ''' </summary>
    Private Const MaxLengthOfIDNummer As Integer = 20
    ''' <summary>
    ''' Leaves the number at 0 and Name and IDNummer at Nothing until they are assigned.
    ''' </summary>
    Sub New()

    End Sub
    Sub New(newKStNr As Integer, newName As String, newIDNr As String)
        _KStNummer = newKStNr
        Name = newName
        IDNummer = newIDNr
    End Sub

    Public Property KStNummer As Integer
        Get
            Return _KStNummer
        End Get
        Set(value As Integer)
            _KStNummer = value
        End Set
    End Property
    Public Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property
    Public Property IDNummer As String
        Get
            Return _IDNummer
        End Get
        Set(value As String)
            _IDNummer = value
        End Set
    End Property

    ''' <summary>
    ''' Retrieve the subtype "Kostenstelle" object.
    ''' </summary>
    ''' <param name="row">DataRow containing the Kostenstelle object's data.</param>
    ''' <returns>null, if no creation is possible, Kostenstelle object otherwise.</returns>
    Friend Shared Function createFromDataRow(row As DataRow) As Kostenstelle
        ' CInt and CStr throw on a DBNull column value. The exception is shown in a message box
        ' and Nothing is returned, so callers must check the result for Nothing.
        Try
            Return New Kostenstelle(CInt(row("KStNummer")), CStr(row("Name")), CStr(row("IDNummer")))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Deletes Kostenstelle from the Datenbank table Kostenstelle.
    ''' </summary>
    ''' <returns>1, if delete operation is successful, 0 otherwise.</returns>
    Friend Function delete() As Integer
        Dim query As String = String.Format("Delete from Kostenstelle Where KStNummer={0}", KStNummer)
        ' If executeNQ throws, the exception is discarded without a message and -1 is returned.
        Dim res As Integer = -1
        Try
            res = Datenbank.executeNQ(query)
        Catch ex As Exception
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Inserts Kostenstelle object into the Datenbank table Kostenstelle.
    ''' </summary>
    ''' <returns>1, if insert was successful, 0 otherwise.</returns>
    Friend Function insert() As Integer
        Dim res As Integer = -1
        ' Single quotes are doubled so that they stay inside the SQL string literals; Büro 'A' is
        ' written as 'Büro ''A'''. The instance's KStNummer is not changed by the insert.
        Dim query As String = String.Format("Insert Into Kostenstelle (Name,IDNummer) Values ('{0}','{1}')",
            Replace(Name, "'", "''"), Replace(IDNummer, "'", "''"))
        Try
            res = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Writes the new values to the row that has this KStNummer. The object's own Name and IDNummer
    ''' keep their old values, so a caller that gets 1 must copy the new values itself.
    ''' </summary>
    Friend Function update(newName As String, newIDNr As String) As Integer
        Dim res As Integer = -1
        Dim query As String = String.Format("Update Kostenstelle Set Name='{0}',IDNummer='{1}' Where KStNummer={2}",
                                            Replace(newName, "'", "''"),
                                            Replace(newIDNr, "'", "''"),
                                            KStNummer)
        Try
            res = Datenbank.executeNQ(query)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return res
    End Function
    Friend Shared Function checkConstraints(name As String, IDNr As String) As Boolean
        ' Nothing and the empty string both fail, for either argument.
        If String.IsNullOrEmpty(name) Or String.IsNullOrEmpty(IDNr) Then
            Return False
        End If
        If IDNr.Length > MaxLengthOfIDNummer Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the highest stored KStNummer, which is the number just assigned when this is called
    ''' directly after insert. On an empty table Max yields DBNull and CInt throws, so the result is
    ''' -1 after a message box.
    ''' </summary>
    Friend Shared Function getID() As Integer
        Dim max As Integer = -1
        Try
            max = CInt(Datenbank.executeScalar("Select Max(KStNummer) From Kostenstelle"))
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return max
    End Function

    Friend Function isDefaultKSt() As Boolean
        ' Either field alone matching "Keine" is enough; a cost centre named "Keine" with any ID
        ' counts as the placeholder.
        If Name = DefaultKSt Or IDNummer = DefaultKSt Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same test for values that are not yet held in an instance, for example raw input before
    ''' validation.
    ''' </summary>
    Friend Shared Function isDefaultKSt(name As String, IDNr As String) As Boolean
        If name = DefaultKSt Or IDNr = DefaultKSt Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Nach Namen sortieren.
    ''' </summary>
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        ' Returning 1 puts Nothing and objects of other types before every Kostenstelle. Names
        ' themselves are compared culture-sensitively by String.Compare.
        If obj Is Nothing Then
            Return 1
        End If
        Dim Other As Kostenstelle = TryCast(obj, Kostenstelle)
        If Other Is Nothing Then
            Return 1
        Else
            Return String.Compare(Name, Other.Name)
        End If
    End Function
End Class

''' <summary>
''' CLass to compare two Kostenstellen. It compares based on Name and IDNr.
''' </summary>
Public Class KostenstellenComparer
    Implements IEqualityComparer(Of Kostenstelle)

    Public Overloads Function Equals(x As Kostenstelle, y As Kostenstelle) As Boolean Implements IEqualityComparer(Of Kostenstelle).Equals
        ' This relation is not transitive. If A has name X and ID 1, B has name Y and ID 1, and C
        ' has name Y and ID 2, then A equals B and B equals C, but A does not equal C.
        If x.Name = y.Name OrElse x.IDNummer = y.IDNummer Then
            Return True
        End If
        Return False
    End Function

    Public Overloads Function GetHashCode(kst As Kostenstelle) As Integer Implements IEqualityComparer(Of Kostenstelle).GetHashCode
        ' Equals matches on Name or IDNummer alone, so every cost centre, and Nothing too, hashes to
        ' the same value.
        Return 0
    End Function
End Class
End Namespace
