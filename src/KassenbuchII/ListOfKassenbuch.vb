' Holds all cash books (Kassenbuch) and keeps the list in step with the Kassenbuch table. Adding
' validates the input, inserts with KBNummer 0 and then takes the stored number from
' Kassenbuch.getID. Updating writes to the database, renumbers the stored KBBelegnummern from the
' new start number, and then swaps in a new object carrying the old KBNummer. The overloads with a
' ByRef success flag also require the name to be unique. They set the flag only on success, so
' callers must start it at False.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Namespace KassenbuchII
Public Class ListOfKassenbuch
    Inherits List(Of Kassenbuch)
    ''' <summary>
    ''' Both name and number lists are rebuilt from the current entries on every access.
    ''' </summary>
    Friend ReadOnly Property ListOfKBNummern As List(Of Integer)
        Get
            Dim res As New List(Of Integer)
            For Each kb In Me
                res.Add(kb.KBNummer)
            Next
            Return res
        End Get
    End Property
    Friend ReadOnly Property ListOfNames As List(Of String)
        Get
            Dim res As New List(Of String)
            For Each kb In Me
                res.Add(kb.Name)
            Next
            Return res
        End Get
    End Property
    Friend ReadOnly Property maxKBNummer As Integer
        Get
            ' Enumerable.Max throws InvalidOperationException when the list is empty.
            Dim max As Integer = Me.ListOfKBNummern.Max
            Return max
        End Get
    End Property
    ''' <summary>
    ''' Unlike the overload with the success flag, this one does not check whether the name is
    ''' unique.
    ''' </summary>
    Overloads Sub Add(newName As String, von As DateTime, bis As DateTime, Bestand As Double, StNr As Integer, BFormat As String, LängeBelNr As Integer)
        Try
            If Not Kassenbuch.checkConstraints(newName, von, bis, Bestand, StNr) Then
                Exit Sub
            End If
            ' KBNummer 0 is replaced by the number read from getID after the insert.
            Dim newKB As New Kassenbuch(0, newName, von, bis, Bestand, StNr, BFormat, LängeBelNr)
            Dim res As Integer = newKB.insert()
            newKB.KBNummer = Kassenbuch.getID()
            If res = 1 Then
                MyBase.Add(newKB)
            Else
                XtraMessageBox.Show("Kassenbuch konnte nicht angelegt werden!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try

    End Sub
    ''' <param name="success">Success will be marked true if the add-operation was successful.False otherwise.</param>
    Overloads Sub Add(newName As String, von As DateTime, bis As DateTime, Bestand As Double, StNr As Integer, BFormat As String, LängeBelNr As Integer, ByRef success As Boolean)
        ' If validation fails or the name is taken, nothing is shown here and success stays
        ' unchanged.
        If Kassenbuch.checkConstraints(newName, von, bis, Bestand, StNr) AndAlso isUniqueKBName(newName) Then
            Try
                Dim newKB As New Kassenbuch(0, newName, von, bis, Bestand, StNr, BFormat, LängeBelNr)
                Dim res As Integer = newKB.insert()
                newKB.KBNummer = Kassenbuch.getID()
                If res = 1 Then
                    MyBase.Add(newKB)
                    success = True
                Else
                    XtraMessageBox.Show("Kassenbuch konnte nicht angelegt werden!")
                End If
            Catch ex As Exception
                XtraMessageBox.Show(ex.ToString())
            End Try
        End If
    End Sub

    ''' <summary>
    '''     Füllt das Datasource- Property von dataGrid1 mit den Daten aus der DB.
    ''' </summary>
    Friend Shared Sub fillGridFromDT()
        Dim query As String = String.Format("Select * from Kassenbuch")
        ' The steps run in order: the grid is unbound, switched to GridView2, rebound to the
        ' Kassenbuch table, and then told to refresh its layout.
        Form1.GridControl1.DataSource = Nothing
        Form1.GridControl1.MainView = Form1.GridView2
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(query)

        Form1.GridControl1.MainView.LayoutChanged()
    End Sub

    Friend Shared Function loadFromDB() As ListOfKassenbuch
        Dim res As New ListOfKassenbuch
        Dim b As Kassenbuch
        Dim dt As DataTable
        Dim row As DataRow
        Try
            dt = Datenbank.retrieveDT(String.Format("Select * from Kassenbuch"))
            For Each row In dt.Rows
                b = Kassenbuch.createFromDataRow(row)
                ' Inherited List.Add, so loading writes nothing back.
                res.Add(b)
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Removes Kassenbuch from both Datenbank (Kassenbuch) and ListOfKassenbuch.
    ''' </summary>
    ''' <param name="i">Index of KB in ListOfKassenbuch.</param>
    Public Overloads Sub RemoveAt(i As Integer)
        ' The entry leaves the list only when the database delete returned 1, so the list never
        ' loses a cash book the table still holds.
        If Me(i).delete() = 1 Then
            MyBase.RemoveAt(i)
        Else
            XtraMessageBox.Show("Löschen des Kassenbuchs nicht möglich!")
        End If
    End Sub

    ''' <param name="i">Index des zu ändernden KB's in Liste.</param>
    ''' <param name="newName">neuer Name</param>
    ''' <param name="von">neues Anfangsdatum</param>
    ''' <param name="bis">neues Enddatum</param>
    ''' <param name="Bestand">neuer Anfangsbestand</param>
    ''' <param name="StNr">neue Startnummer</param>
    Public Sub updateAt(i As Integer, newName As String, von As DateTime, bis As DateTime, Bestand As Double, StNr As Integer, BFormat As String, LängeBelNr As Integer)
        If Kassenbuch.checkConstraints(newName, von, bis, Bestand, StNr) Then
            ' The initializer does not set KBNummer, so the old number is copied onto the
            ' replacement after the database update succeeds.
            Dim newKB As Kassenbuch = New Kassenbuch With {
                .Name = newName,
                .Anfangsdatum = von,
                .Enddatum = bis,
                .Anfangsbestand = Bestand,
                .Startnummer = StNr,
                .Belegformat = BFormat,
                .LängeBelegnummer = LängeBelNr}
            If Me(i).update(newKB.Name, newKB.Anfangsdatum, newKB.Enddatum, newKB.Anfangsbestand, newKB.Startnummer, newKB.Belegformat, newKB.LängeBelegnummer) = 1 Then
                ' Buchung der versch. KBBelegnummern in DB.
                Me(i).updateKBBelegnummern(StNr)
                ' Saved before Me(i) is replaced, because newKB carries the default KBNummer.
                Dim kbnr As Integer = Me(i).KBNummer
                Me(i) = newKB
                Me(i).KBNummer = kbnr
            End If
        Else
            XtraMessageBox.Show("Es wurde kein Kassenbuch geändert.")
        End If
    End Sub
    Public Sub updateAt(i As Integer, newName As String, von As DateTime, bis As DateTime, Bestand As Double, StNr As Integer, BFormat As String, LängeBelNr As Integer, row As DataRow, ByRef success As Boolean)
        ' row identifies the cash book being edited, so it may keep its own name.
        If Kassenbuch.checkConstraints(newName, von, bis, Bestand, StNr) AndAlso isUniqueKBName(newName, row) Then
            Dim newKB As Kassenbuch = New Kassenbuch With {
                .Name = newName,
                .Anfangsdatum = von,
                .Enddatum = bis,
                .Anfangsbestand = Bestand,
                .Startnummer = StNr,
                .Belegformat = BFormat,
                .LängeBelegnummer = LängeBelNr}
            If Me(i).update(newKB.Name, newKB.Anfangsdatum, newKB.Enddatum, newKB.Anfangsbestand, newKB.Startnummer, newKB.Belegformat, newKB.LängeBelegnummer) = 1 Then
                ' Buchung der versch. KBBelegnummern in DB.
                Me(i).updateKBBelegnummern(StNr)
                Dim kbnr As Integer = Me(i).KBNummer
                Me(i) = newKB
                Me(i).KBNummer = kbnr
                success = True
            End If
        End If
    End Sub
    Friend Function getKasssenbuchByName(KBName As String) As Kassenbuch
        ' If no name matches, FindIndex gives -1 and Me(-1) throws ArgumentOutOfRangeException, so
        ' callers must pass an existing name.
        Dim index = Me.FindIndex(Function(kb) kb.Name = KBName)
        Return Me(index)
    End Function
    Friend Function getKassenbuchByKBNummer(nr As Integer) As Kassenbuch
        ' Same rule as the name lookup: an unknown number makes the indexer throw.
        Dim index = Me.FindIndex(Function(kb) kb.KBNummer = nr)
        Return Me(index)
    End Function
    Friend Function getIndexOf(row As DataRow) As Integer
        Dim KBNummer As Integer = CInt(row("KBNummer"))
        Dim res As Integer = Me.FindIndex(Function(kb As Kassenbuch)
                                              Return kb.KBNummer = KBNummer
                                          End Function)
        Return res
    End Function
    ''' <summary>
    ''' False if name is already set for at least one Kassenbuch in ListOfKassenbuch
    ''' </summary>
    Friend Overloads Function isUniqueKBName(name As String) As Boolean
        ' List.IndexOf compares strings ordinally, so "Kasse" and "kasse" count as different
        ' names.
        If Me.ListOfNames.IndexOf(name) >= 0 Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' False if name is already set for at least one Kassenbuch in ListOfKassenbuch other than the one in row.
    ''' </summary>
    Friend Overloads Function isUniqueKBName(name As String, row As DataRow) As Boolean
        ' A taken name is still accepted when it is the edited book's own name. With books "A" and
        ' "B", editing A's row to "A" is accepted, but renaming it to "B" is refused.
        Select Case Me.isUniqueKBName(name)
            Case True
                Return True
            Case False
                If Kassenbuch.createFromDataRow(row).Name = name Then
                    Return True
                Else
                    Return False
                End If
        End Select
        Return False
    End Function
End Class
End Namespace
