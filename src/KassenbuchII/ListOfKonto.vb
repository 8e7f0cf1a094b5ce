' Keeps an in-memory list of Konto records in step with the database through Konto's insert,
' update and delete calls, which report 1 when they succeed. The write methods (Add, updateAt,
' RemoveAt) change the list only after such a 1, while updateMWStSatz sets the new rate in memory
' after calling update. loadFromDB fills the list from the Konto table, and the isUniqueBuchKonto
' checks block duplicate combinations of BuchungskontoNr, Bezeichnung and Steuersatz. The
' remaining queries feed DevExpress lookup editors and combo boxes with names, account numbers and
' tax rates, so they depend on the list already being loaded. fillGridFromDT separately binds
' Form1's grid to a join of Konto and Kostenstelle.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace KassenbuchII
''' <summary>
''' Database-backed list of accounts. Add and RemoveAt are declared Overloads, so they only run when
''' called through a ListOfKonto reference. A call through List(Of Konto) changes the list without
''' touching the database.
''' </summary>
Public Class ListOfKonto
    Inherits List(Of Konto)

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' One entry per account in list order, duplicates kept; each read builds a new list.
    ''' </summary>
    Friend ReadOnly Property ListOfKontonummern As List(Of Integer)
        Get
            Dim listOfKtNr = New List(Of Integer)
            For Each konto In Me
                listOfKtNr.Add(konto.Kontonummer)
            Next
            Return listOfKtNr
        End Get
    End Property

    ''' <summary>
    ''' Distinct names sorted ascending; every read rebuilds and re-sorts the list, so using it
    ''' inside a loop costs a full pass per use.
    ''' </summary>
    Friend ReadOnly Property ListOfBezeichnungen As List(Of String)
        Get
            Dim listOfBez = New List(Of String)
            For Each konto In Me
                If Not listOfBez.Contains(konto.Bezeichnung) Then listOfBez.Add(konto.Bezeichnung)
            Next
            listOfBez.Sort()
            Return listOfBez
        End Get
    End Property

    ''' <summary>
    ''' Account numbers in list order, unsorted and with duplicates kept.
    ''' </summary>
    Friend ReadOnly Property ListOfBKontoNr As List(Of String)
        Get
            Dim listBKNr = New List(Of String)
            For Each konto In Me
                listBKNr.Add(konto.BuchungskontoNr)
            Next
            Return listBKNr
        End Get
    End Property

    ''' <summary>
    ''' Validates, rejects duplicates, inserts with Kontonummer 0 as a placeholder, then takes the
    ''' real number from Konto.getID. A failed constraint shows a message, a duplicate exits without
    ''' one, and any exception is shown rather than rethrown.
    ''' </summary>
    Public Overloads Sub Add(bez As String, stSatz As Double, bKontoNr As String, kStNr As Integer)

        Try
            If Not Konto.checkConstraints(bez, stSatz) Then
                XtraMessageBox.Show("Überprüfen Sie die Eingabewerte!")
                Exit Sub
            End If

            If Not isUniqueBuchKonto(bKontoNr, bez, stSatz) Then Exit Sub

            Dim neuesKonto As Konto = New Konto(0, bez, stSatz, bKontoNr, kStNr)

            Dim result As Integer = neuesKonto.insert
            ' The number is assigned before the insert result is checked; the object joins the
            ' list only when insert reports 1.
            neuesKonto.Kontonummer = Konto.getID()
            If result = 1 Then
                MyBase.Add(neuesKonto)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the other Add, but reports through success, which is only ever set to True, so
    ''' callers must start it at False.
    ''' </summary>
    Public Overloads Sub Add(bez As String, stSatz As Double, bKontoNr As String, kstnr As Integer, ByRef success As Boolean)

        Try
            If Not Konto.checkConstraints(bez, stSatz) Then
                XtraMessageBox.Show("Überprüfen Sie die Eingabewerte!")
                Exit Sub
            End If

            If Not isUniqueBuchKonto(bKontoNr, bez, stSatz) Then Exit Sub

            Dim neuesKonto As Konto = New Konto(0, bez, stSatz, bKontoNr, kstnr)

            Dim result As Integer = neuesKonto.insert
            neuesKonto.Kontonummer = Konto.getID()
            If result = 1 Then
                MyBase.Add(neuesKonto)
                success = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The WHERE join drops any account whose KStNummer has no Kostenstelle row; LayoutChanged
    ''' makes the main view redraw against the new table.
    ''' </summary>
    Friend Shared Sub fillGridFromDT()
        Dim sql As String
        sql = "Select * from Konto,Kostenstelle " &
              "Where Konto.KStNummer = Kostenstelle.KStNummer"
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(sql)

        Form1.GridControl1.MainView.LayoutChanged()

    End Sub

    ''' <summary>
    ''' If reading fails partway, the exception is shown and the accounts read so far are returned.
    ''' </summary>
    Public Shared Function loadFromDB() As ListOfKonto

        Dim listOfKonto = New ListOfKonto

        Try
            Dim dt = Datenbank.retrieveDT("Select * from Konto")
            For Each row As DataRow In dt.Rows
                Dim kto = Konto.createFromDataRow(row)
                ' A Konto argument resolves to the base List.Add, so loading performs no database
                ' insert.
                listOfKonto.Add(kto)
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString())
        End Try

        Return listOfKonto

    End Function

    ''' <summary>
    ''' Any delete result other than 1 is reported as existing bookings; an index outside the list
    ''' throws from Item before delete runs.
    ''' </summary>
    Public Overloads Sub RemoveAt(i As Integer)
        If Me.Item(i).delete = 1 Then
            MyBase.RemoveAt(i)
        Else
            XtraMessageBox.Show("Löschen des Buchungskontos ist nicht möglich, da Buchungen für das Buchungskonto existieren.",
                                "Buchungskonto löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the overload below, this one skips the uniqueness check; invalid input is ignored
    ''' without a message.
    ''' </summary>
    Public Sub updateAt(i As Integer, Bez As String, STSatz As Double, BKonto As String, kstNr As Integer)

        If Konto.checkConstraints(Bez, STSatz) Then

            Dim neueDaten = New Konto With {
                .Bezeichnung = Bez,
                .Steuersatz = STSatz,
                .BuchungskontoNr = BKonto,
                .KStNummer = kstNr
            }

            If Me.Item(i).update(neueDaten.Bezeichnung, neueDaten.Steuersatz,
                                    neueDaten.BuchungskontoNr, neueDaten.KStNummer) = 1 Then

                Dim kontonr = Me.Item(i).Kontonummer
                ' The list entry becomes a new object carrying only the four edited fields plus
                ' the old Kontonummer, so references to the previous Konto elsewhere keep stale
                ' values.
                Me.Item(i) = neueDaten
                Me.Item(i).Kontonummer = kontonr
            End If

        End If

    End Sub

    ''' <summary>
    ''' row is the account's grid row; passing it lets the uniqueness check ignore the account
    ''' itself, so saving unchanged values is not a duplicate. success is only set to True.
    ''' </summary>
    Public Sub updateAt(i As Integer, Bez As String, STSatz As Double, BKontoNr As String, kstNr As Integer, row As DataRow, ByRef success As Boolean)

        If Konto.checkConstraints(Bez, STSatz) AndAlso isUniqueBuchKonto(BKontoNr, Bez, STSatz, row) Then

            Dim neueDaten = New Konto With {
            .Bezeichnung = Bez,
            .Steuersatz = STSatz,
            .BuchungskontoNr = BKontoNr,
            .KStNummer = kstNr
           }

            If Me.Item(i).update(neueDaten.Bezeichnung, neueDaten.Steuersatz,
                                     neueDaten.BuchungskontoNr, neueDaten.KStNummer) = 1 Then

                Dim kontonr = Me.Item(i).Kontonummer
                Me.Item(i) = neueDaten
                Me.Item(i).Kontonummer = kontonr
                success = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves every account at oldMWST to newMWST unless the same name and account number already
    ''' exist at newMWST. Example: ("Porto","4910",7) stays at 7 when ("Porto","4910",19) exists and
    ''' 7 is changed to 19. Rates compare by exact Double equality.
    ''' </summary>
    Public Sub updateMWStSatz(oldMWST As Double, newMWST As Double)

        If newMWST < 0 Then
            Exit Sub
        End If

        For Each konto As Konto In Me
            If konto.Steuersatz = oldMWST Then
                If isUniqueBuchKonto(konto.BuchungskontoNr, konto.Bezeichnung, newMWST) Then
                    konto.update(konto.Bezeichnung, newMWST, konto.BuchungskontoNr, konto.KStNummer)
                    konto.Steuersatz = newMWST
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' CInt fails on a DBNull Kontonummer; FindIndex yields -1 when no account matches.
    ''' </summary>
    Friend Function getIndexOf(row As DataRow) As Integer
        Dim kontonummer As Integer = CInt(row!Kontonummer)
        Return FindIndex(Function(k) k.Kontonummer = kontonummer)
    End Function

    ''' <summary>
    ''' First match in list order wins; returns an empty string when none match.
    ''' </summary>
    Friend Function getBezeichnungFrom(mwst As Double, bKontoNr As String) As String
        For Each k In Me
            If k.Steuersatz = mwst AndAlso k.BuchungskontoNr = bKontoNr Then
                Return k.Bezeichnung
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' True only when no account matches all three values exactly.
    ''' </summary>
    Friend Function isUniqueBuchKonto(bKontoNr As String, bez As String, mwst As Double) As Boolean

        If (From bkt In Me Where bkt.BuchungskontoNr = bKontoNr AndAlso bkt.Bezeichnung = bez AndAlso bkt.Steuersatz = mwst Select bkt.Kontonummer).ToList.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Same test, but the account whose Kontonummer equals the row's is left out.
    ''' </summary>
    Friend Function isUniqueBuchKonto(bKontoNr As String, bez As String, mwst As Double, row As DataRow) As Boolean

        Dim origKonto = Konto.createFromDataRow(row)
        If (From k In Me Where k.BuchungskontoNr = bKontoNr AndAlso k.Bezeichnung = bez AndAlso
            k.Steuersatz = mwst AndAlso Not (k.Kontonummer = origKonto.Kontonummer) Select k.Bezeichnung).ToList.Count > 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Binds both lookup editors to a copy of this list, extended by placeholder accounts built
    ''' from bookings with Kontonummer 0, so names and numbers used in such bookings stay
    ''' selectable.
    ''' </summary>
    Friend Sub loadGridLookUpEdits(repGridLookupBez As RepositoryItemGridLookUpEdit,
                                   repGridLookupBKNr As RepositoryItemGridLookUpEdit,
                                   listOfBuch As ListOfBuchung)

        repGridLookupBez.View.OptionsBehavior.AutoPopulateColumns = False
        repGridLookupBez.View.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Default

        repGridLookupBKNr.View.OptionsBehavior.AutoPopulateColumns = False
        repGridLookupBKNr.View.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.Default

        Dim listOfKonto = New ListOfKonto
        listOfKonto.AddRange(Me)

        If listOfBuch IsNot Nothing AndAlso listOfBuch.Count > 0 Then
            ' Placeholders keep Kontonummer 0 and get KStNummer 1.
            For Each konto In (From buch In listOfBuch Where IsNumeric(buch.Kontonummer) AndAlso buch.Kontonummer = 0
                              Select New Konto With {
                              .Kontonummer = buch.Kontonummer, .Bezeichnung = buch.Bezeichnung,
                              .BuchungskontoNr = buch.BuchungskontoNr, .Steuersatz = buch.Steuersatz,
                              .KStNummer = 1})
                ' A placeholder is skipped when its name and its number each occur somewhere, not
                ' necessarily in one account: with ("Porto","4910") and ("Miete","4210") present,
                ' a booking ("Porto","4210") is skipped. Placeholders added earlier count too, so
                ' repeated bookings add one entry.
                If Not (listOfKonto.ListOfBezeichnungen.Contains(konto.Bezeichnung) AndAlso listOfKonto.ListOfBKontoNr.Contains(konto.BuchungskontoNr)) Then
                    ' Base List.Add again, so placeholders never reach the database.
                    listOfKonto.Add(konto)
                End If
            Next
        End If

        ' Both editors share one list object; display and value member are the same field, so the
        ' cell receives the text itself.
        repGridLookupBez.DataSource = listOfKonto
        repGridLookupBez.DisplayMember = "Bezeichnung"
        repGridLookupBez.ValueMember = "Bezeichnung"

        repGridLookupBKNr.DataSource = listOfKonto
        repGridLookupBKNr.DisplayMember = "BuchungskontoNr"
        repGridLookupBKNr.ValueMember = "BuchungskontoNr"

        ' Four columns are added once; later calls find at least four and skip, so columns are not
        ' duplicated.
        If repGridLookupBez.View.Columns.Count < 4 Then
            Dim columnBez As GridColumn = repGridLookupBez.View.Columns.AddField("Bezeichnung")
            With columnBez
                .VisibleIndex = 0
                .Caption = "Bezeichnung"
                .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            Dim columnKteoNr As GridColumn = repGridLookupBez.View.Columns.AddField("BuchungskontoNr")
            With columnKteoNr
                .VisibleIndex = 1
                .Caption = "BuchungskontoNr"
            End With
            Dim columnMWSt As GridColumn = repGridLookupBez.View.Columns.AddField("Steuersatz")
            With columnMWSt
                .VisibleIndex = 2
                .Caption = "MWSt-Satz"
            End With
            repGridLookupBez.View.Columns.AddField("Kontonummer").Visible = False
        End If

        If repGridLookupBKNr.View.Columns.Count < 4 Then
            Dim columnKtoNummer As GridColumn = repGridLookupBKNr.View.Columns.AddField("BuchungskontoNr")
            With columnKtoNummer
                .VisibleIndex = 0
                .Caption = "Buchungskonto-Nr."
                .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            Dim columnBez As GridColumn = repGridLookupBKNr.View.Columns.AddField("Bezeichnung")
            With columnBez
                .VisibleIndex = 1
                .Caption = "Bezeichnung"
            End With
            Dim columnMWSt As GridColumn = repGridLookupBKNr.View.Columns.AddField("Steuersatz")
            With columnMWSt
                .VisibleIndex = 2
                .Caption = "MWSt-Satz"
            End With
            repGridLookupBKNr.View.Columns.AddField("Kontonummer").Visible = False
        End If

        ' Reads the non-public PropertyStore instance property by reflection and clears the
        ' dictionary it holds.
        Dim pi As Reflection.PropertyInfo = repGridLookupBez.GetType().GetProperty("PropertyStore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        TryCast(pi.GetValue(repGridLookupBez, Nothing), IDictionary).Clear()

        repGridLookupBKNr.GetType().GetProperty("PropertyStore", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        TryCast(pi.GetValue(repGridLookupBKNr, Nothing), IDictionary).Clear()

        ' The popup filters by prefix and opens while typing; autocomplete is off.
        With repGridLookupBez
            .BestFitMode = Controls.BestFitMode.BestFitResizePopup
            .PopupFilterMode = PopupFilterMode.StartsWith
            .ImmediatePopup = True
            .AutoComplete = False
        End With

        With repGridLookupBKNr
            .BestFitMode = Controls.BestFitMode.BestFitResizePopup
            .PopupFilterMode = PopupFilterMode.StartsWith
            .ImmediatePopup = True
            .AutoComplete = False
        End With
    End Sub

    ''' <summary>
    ''' Offers the rates of the given name and number, highest first; with zero or one choice the
    ''' first button is hidden, as there is nothing to pick.
    ''' </summary>
    Friend Sub loadMwStCombo(bez As String, bkNr As String, repItemStSatz As RepositoryItemComboBox)
        repItemStSatz.Items.Clear()
        repItemStSatz.Items.AddRange(getMWStFromBezAndBkNr(bez, bkNr))
        If repItemStSatz.Items.Count <= 1 Then
            repItemStSatz.Buttons(0).Visible = False
        Else
            repItemStSatz.Buttons(0).Visible = True
        End If
    End Sub

    Friend Sub loadMwStCombo(repItemStSatz As RepositoryItemComboBox)
        repItemStSatz.Items.Clear()
    End Sub

    ''' <summary>
    ''' Duplicates are kept and the result is descending: rates 7, 19, 7 give 19, 7, 7.
    ''' </summary>
    Friend Function getMWStFromBezeichnung(bez As String) As List(Of Double)
        Dim list = New List(Of Double)
        For Each k In Me
            If k.Bezeichnung = bez Then list.Add(k.Steuersatz)
        Next
        list.Sort()
        list.Reverse()
        Return list
    End Function

    Friend Function getMWStFromBezAndBkNr(bez As String, bkNr As String) As List(Of Double)
        Dim list = New List(Of Double)
        For Each k In Me
            If k.Bezeichnung = bez AndAlso k.BuchungskontoNr = bkNr Then list.Add(k.Steuersatz)
        Next
        list.Sort()
        list.Reverse()
        Return list
    End Function

    ''' <summary>
    ''' This finder and the two below return the first account in list order that matches, or
    ''' Nothing.
    ''' </summary>
    Friend Function getBKontoFromBezAndMwSt(bez As String, stSatz As Double) As Konto
        For Each k In Me
            If k.Bezeichnung = bez AndAlso k.Steuersatz = stSatz Then Return k
        Next
        Return Nothing
    End Function

    Friend Function getBKontoFromBkNrAndMwSt(bkNr As String, stSatz As Double) As Konto
        For Each k In Me
            If k.BuchungskontoNr = bkNr AndAlso k.Steuersatz = stSatz Then Return k
        Next
        Return Nothing
    End Function

    Friend Function getBKontoFromValues(bez As String, stSatz As Double, bKNr As String) As Konto
        For Each k In Me
            If k.Bezeichnung = bez AndAlso k.Steuersatz = stSatz AndAlso k.BuchungskontoNr = bKNr Then Return k
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Default rates that getSteuersätze offers even when no account uses them.
    ''' </summary>
    Private Shared _Steuersätze() As Double = {19.00, 7.00, 0.00}

    ''' <summary>
    ''' Union of the defaults and the rates in use, descending: accounts at 16 and 7 give 19, 16, 7,
    ''' 0.
    ''' </summary>
    Friend Function getSteuersätze() As Double()
        Dim list = New List(Of Double)
        list.AddRange(_Steuersätze)
        For Each k In Me
            If Not list.Contains(k.Steuersatz) Then list.Add(k.Steuersatz)
        Next
        list.Sort()
        list.Reverse()
        Return list.ToArray
    End Function

    ''' <summary>
    ''' Only rates in use, each once and descending; an empty list gives an empty array.
    ''' </summary>
    Friend Function getExistingSteuersätze() As Double()
        Dim list = New List(Of Double)
        Dim sätze = (From k In Me Select k.Steuersatz).Distinct
        list.AddRange(sätze)
        list.Sort()
        list.Reverse()
        Return list.ToArray
    End Function
End Class
End Namespace
