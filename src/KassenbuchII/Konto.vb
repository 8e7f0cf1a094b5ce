' Konto holds an account with its description, tax rate, booking-account number and KStNummer, and
' saves itself to the Konto table through Datenbank using SQL built with String.Format. After the
' SQL update succeeds, it also writes the new description and booking-account number into the
' matching Buchung objects in Form1._CurrListofBuchungen, so bookings already loaded show the
' current values. createFromDataRow maps DBNull to defaults for the optional columns, and getID
' reads back the highest Kontonummer, which insert leaves to the database.
Imports System.Globalization
Imports DevExpress.XtraEditors

Namespace KassenbuchII
Public Class Konto

#Region "Eigenschaften"
    Friend Const DefaultNrForNonExistingBKonto As Integer = 0
    Property Kontonummer As Integer
    Property Bezeichnung As String
    Property Steuersatz As Double
    Property BuchungskontoNr As String
    Property KStNummer As Integer

#End Region

    Sub New()
    End Sub
    Sub New(ByVal KNr As Integer, ByVal Bez As String, ByVal StSatz As Double, ByVal BKontoNr As String, ByVal KStNr As Integer)
        Kontonummer = KNr
        Bezeichnung = Bez
        Steuersatz = StSatz
        BuchungskontoNr = BKontoNr
        Me.KStNummer = KStNr
    End Sub
    ''' <summary>
    ''' Gibt Instanz von Konto des übergebenen rows zurück. 
    ''' </summary>
    ''' <param name="row">Datensatz</param>
    ''' <returns>Instanz von Konto</returns>
    Friend Shared Function createFromDataRow(ByVal row As DataRow) As Konto
        Try
            ' Bezeichnung and BuchungskontoNr fall back to empty strings and KStNummer to 1;
            ' DBNull in Kontonummer or Steuersatz ends in the Catch and returns Nothing.
            Return New Konto(CInt(row("Kontonummer")), _
                             If(Not IsDBNull(row("Bezeichnung")), CStr(row("Bezeichnung")), ""), _
                             CDbl(row("Steuersatz")), _
                             If(Not IsDBNull(row("BuchungskontoNr")), CStr(row("BuchungskontoNr")), ""), _
                             If(Not IsDBNull(row("KStNummer")), CInt(row("KStNummer")), 1) _
                             )
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Löscht aktuelles Objekt.
    ''' </summary>
    ''' <returns>Anzahl gelöschter Datensätze</returns>
    Friend Function delete() As Integer
        Dim SQL As String = String.Format("Delete from Konto Where Kontonummer={0}", Me.Kontonummer)
        Dim numRows As Integer = -1
        ' The empty Catch shows no message, so the caller sees only -1.
        Try
            numRows = Datenbank.executeNQ(SQL)
        Catch ex As Exception

        End Try

        Return numRows
    End Function
    ''' <summary>
    ''' Fügt aktuelles Objekt in Datentabelle ein.
    ''' </summary>
    ''' <returns>Anzahl eingefügter Datensätze</returns>
    Friend Function insert() As Integer
        Dim numRows As Integer = -1
        ' Kontonummer is left out of the column list so the database assigns it; apostrophes are
        ' doubled and the tax rate is written with a period.
        Dim SQL As String = String.Format("Insert Into Konto (Bezeichnung,Steuersatz,BuchungskontoNr,KStNummer) " & _
                                          "Values ('{0}',{1},'{2}',{3})",
                                          If(Me.Bezeichnung, "").Replace("'", "''"),
                                          Me.Steuersatz.ToString(New Globalization.CultureInfo("en-us")),
                                          If(Me.BuchungskontoNr, "").Replace("'", "''"), Me.KStNummer)
        Try
            numRows = Datenbank.executeNQ(SQL)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try

        Return numRows
    End Function

    ''' <summary>
    ''' Verändert aktuelles Objekt in der Datenbank.
    ''' </summary>
    ''' <returns>Anzahl geänderter Datensätze</returns>
    Friend Function update(ByVal Bez As String, ByVal StSatz As Double, ByVal BkNr As String, ByVal KStNr As Integer) As Integer
        Dim numRows As Integer = -1
        Dim SQL As String = String.Format("Update Konto Set Bezeichnung='{0}',Steuersatz={1},BuchungskontoNr='{2}'," & _
                                          "KStNummer={3} Where Kontonummer={4}",
                                          If(Bez, "").Replace("'", "''"), StSatz.ToString(New Globalization.CultureInfo("en-us")), If(BkNr, "").Replace("'", "''"), KStNr, Me.Kontonummer)
        Try
            numRows = Datenbank.executeNQ(SQL)
            ' Runs only if executeNQ returned without throwing; Steuersatz and KStNummer are not
            ' passed on to the bookings.
            updateBuchungen(Bez, BkNr)
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return numRows
    End Function


    Friend Shared Function checkConstraints(ByVal bez As String, ByVal mwst As Double) As Boolean
        Dim inputisOK As Boolean = True
        ' Only a negative tax rate fails; bez is not checked.
        If Not IsNumeric(mwst) OrElse mwst < 0 Then
            inputisOK = False
            Return inputisOK
        End If
        Return inputisOK
    End Function

    Friend Shared Function getID() As Integer
        Try
            ' On an empty table Max yields DBNull, which CInt rejects, so -1 is returned after the
            ' message.
            Dim kNr As Integer = CInt(Datenbank.executeScalar("Select Max(Kontonummer) From Konto"))
            Return kNr
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return -1
    End Function
    ''' <summary>
    ''' Gibt zurück, ob ein oder mehrere Buchungen mit diesem Konto existieren.
    ''' </summary>
    ''' <returns></returns>
    Friend Function hasBuchungen() As Boolean
        Try

            Dim dTable As DataTable
            ' Any Buchung row with this account counts, whether deleted or not.
            dTable = Datenbank.retrieveDT(String.Format("Select Kontonummer From Buchung Where Kontonummer={0}", Me.Kontonummer))
            If dTable.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Die Bezeichnung des Kontos wird in Buchungen immer aktualisiert.
    ''' </summary>
    ''' <param name="bez"></param>
    ''' <param name="bkNr"></param>
    Private Sub updateBuchungen(ByVal bez As String, ByVal bkNr As String)
        'Tabelle aktualisieren
        For Each bu As Buchung In If(Form1._CurrListofBuchungen, New ListOfBuchung)
            ' Only Buchungen in Form1._CurrListofBuchungen are updated here; before a cash book is
            ' chosen that list is Nothing and there is nothing to update.
            If bu.Kontonummer = Me.Kontonummer Then
                bu.update(bez, bkNr)
            End If
        Next
    End Sub
End Class
End Namespace
