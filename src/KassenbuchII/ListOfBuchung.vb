' Holds the bookings (Buchung) of one cash book and ties each new booking to a receipt. Add
' validates an entry row first. It then either reuses a split receipt's number or creates a new
' receipt through ListOfBeleg.Add, and finally inserts the booking with that Belegnummer. Deleting
' only flags the entry, and updateAt replaces an entry while keeping its Buchungsnummer. The
' shared fillGridFromDT overloads bind a Beleg/Buchung/Kostenstelle join to Form1's grid, either
' for the whole book or for one month.
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class ListOfBuchung
    Inherits List(Of Buchung)
    Overloads Sub Add(row As DataRow, lisOfBel As ListOfBeleg)
        Try
            'Abfangen wenn falsch keine Buchung hinzufügen,keine Belegnummer erzeugen und keinen neuen Beleg anlegen
            If Buchung.checkConstraints(row) = False Then
                XtraMessageBox.Show("Überprüfen Sie die Eingabewerte!")
                Exit Sub
            End If
            Dim belegNr As Integer
            'Beleg
            If lisOfBel.isSplit(row("KBBelegnummer")) Then
                ' The booking joins a receipt whose KBBelegnummer is already in use, so no new
                ' Beleg is created.
                belegNr = Beleg.getSplitID()
            Else
                Dim anzahlBelege As Integer = lisOfBel.Count
                lisOfBel.Add(row)
                ' An unchanged Count means ListOfBeleg.Add did not add the receipt, so no booking
                ' is written without one.
                If lisOfBel.Count = anzahlBelege Then Exit Sub
                ' Read right after the receipt insert, this gives the new receipt's number.
                belegNr = Beleg.getID()
            End If
            'Buchung
            Dim b As Buchung = Buchung.createFromBuchungszeile(row)
            b.Belegnummer = belegNr
            Dim res As Integer = b.insert()
            ' Read before the result is checked; the booking is added to the list only on a result
            ' of 1.
            b.Buchungsnummer = Buchung.getID()
            If res = 1 Then
                MyBase.Add(b)
            Else
                XtraMessageBox.Show("Buchung konnte nicht eingetragen werden!")
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Delete Buchung from the table Buchung and mark it as deleted in ListOfBuchung
    ''' </summary>
    ''' <param name="i">Index of Buchung in ListOfBuchung</param>
    Friend Sub deleteAt(i As Integer)
        ' The entry stays in the list with Geloescht set, so the indices of the other bookings do
        ' not shift.
        If Me(i).delete() = 1 Then Me(i).Geloescht = True
    End Sub

    ''' <summary>
    ''' Füllt das Datasource- Property von dataGrid1 mit den Daten aus der DB.
    ''' </summary>
    Friend Shared Sub fillGridFromDT(KBnr As Integer)
        ' The WHERE conditions act as inner joins, so a booking appears only if both its receipt
        ' and its cost centre exist.
        Dim query As String = String.Format("Select * From Beleg,Buchung,Kostenstelle Where Buchung.Belegnummer=Beleg.Belegnummer and Buchung.KStNummer=Kostenstelle.KStNummer And Beleg.KBNummer={0}",
                                            KBnr)
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(query)
        Form1.GridControl1.MainView.LayoutChanged()
    End Sub
    Friend Shared Sub fillGridFromDT(KBnr As Integer, dt As DateTime)
        Dim von As DateTime = New DateTime(dt.Year, dt.Month, 1)
        ' The en-us culture writes the bounds in the form M/d/yyyy h:mm:ss tt, quoted as literals
        ' in the query. The upper bound is midnight on the month's last day.
        Dim strVon = von.ToString(New Globalization.CultureInfo("en-us"))
        Dim von2 As DateTime = New DateTime(dt.Year, dt.Month, 1)
        von2 = von2.AddMonths(1)
        von2 = von2.AddDays(-1)
        Dim bis = von2.ToString(New Globalization.CultureInfo("en-us"))
        Dim query As String = String.Format("Select * From Beleg,Buchung,Kostenstelle Where Buchung.Belegnummer=Beleg.Belegnummer and Buchung.KStNummer=Kostenstelle.KStNummer And Beleg.KBNummer={0} And Beleg.Belegdatum>='{1}' And Beleg.Belegdatum<='{2}'",
                                            KBnr, strVon, bis)
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(query)
    End Sub

    Public Shared Function loadFromDB(KBNr As Integer) As ListOfBuchung
        Dim res As New ListOfBuchung
        Dim b As Buchung
        Dim dt As DataTable
        Dim row As DataRow
        Try
            dt = Datenbank.retrieveDT(String.Format("Select * from Buchung, Beleg Where Buchung.Belegnummer=Beleg.Belegnummer AND Beleg.KBNummer={0}", KBNr))
            For Each row In dt.Rows
                b = Buchung.createFromDataRow(row)
                ' This calls the inherited List.Add(Buchung), so loading inserts nothing into the
                ' database.
                res.Add(b)
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try
        Return res
    End Function

    Public Sub updateAt(i As Integer, row As DataRow)
        If Not Buchung.checkConstraints(row) Then
            XtraMessageBox.Show("Überprüfen Sie ihre Eingabewerte.",
                                "Eingabefehler",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The old entry's Buchungsnummer is saved first and put on the replacement, so getIndexOf
        ' still finds the booking by its grid row.
        Dim b As Buchung = Buchung.createFromBuchungszeile(row)
        Dim id As Integer = Me(i).Buchungsnummer
        If Me(i).update(b.Kontonummer, b.BuchungskontoNr, b.Steuersatz, b.Bezeichnung, b.Buchungsdatum, b.Einnahme, b.Ausgabe, b.KStNummer) = 1 Then
            Me(i) = b
            Me.Item(i).Buchungsnummer = id
        End If
    End Sub
    Friend Function getIndexOf(row As DataRow) As Integer
        ' Returns -1 if no booking carries the row's Buchungsnummer.
        Dim Buchungsnummer As Integer = CInt(row("Buchungsnummer"))
        Dim res As Integer = Me.FindIndex(Function(b As Buchung)
                                              Return b.Buchungsnummer = Buchungsnummer
                                          End Function)
        Return res
    End Function
End Class
End Namespace
