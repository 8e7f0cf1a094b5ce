' Holds the cost centres (Kostenstelle) as an in-memory list, keeps it in step with the database
' table of the same name, and binds it to DevExpress grid lookup editors. Adds and updates first
' validate with Kostenstelle.checkConstraints and the uniqueness checks, then write to the
' database, and change the list only when exactly one row was affected. Removal also deletes in
' the database first. loadFromDB builds the list from the table, and the lookup functions search
' it by name, IDNummer or KStNummer. The uniqueness checks read only this list, so it must be
' loaded from the database before adding or updating, or they miss stored rows.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.Data

Namespace KassenbuchII
Public Class ListOfKostenstelle
    Inherits List(Of Kostenstelle)


    ''' <summary>
    ''' Builds a fresh list in list order on every read, so changing the returned list does not
    ''' change the collection; isUniqueIDNr depends on it.
    ''' </summary>
    Public ReadOnly Property ListOfIDNummern As List(Of String)
        Get
            Dim nrs As New List(Of String)
            For Each kst As Kostenstelle In Me
                nrs.Add(kst.IDNummer)
            Next
            Return nrs
        End Get
    End Property
    ''' <summary>
    ''' Same approach as ListOfIDNummern, but collects the names.
    ''' </summary>
    Public ReadOnly Property ListOfKStNamen As List(Of String)
        Get
            Dim namen As New List(Of String)
            For Each kst As Kostenstelle In Me
                namen.Add(kst.Name)
            Next
            Return namen
        End Get
    End Property


    ''' <summary>
    ''' Returns silently when the constraints fail or the name or IDNummer is already in the list.
    ''' The new entry is inserted with KStNummer 0. Its KStNummer is then taken from
    ''' Kostenstelle.getID before the insert count is checked. The list gains the entry only when
    ''' exactly one row was written. Exceptions are shown in a message box and not rethrown.
    ''' </summary>
    Public Overloads Sub Add(ByVal newName As String, ByVal newIDNr As String)
        Try
            If Not Kostenstelle.checkConstraints(newName, newIDNr) Then
                Exit Sub
            End If
            If Not isUniqueKStelle(newName, newIDNr) Then
                Exit Sub
            End If
            Dim aKStelle As New Kostenstelle(0, newName, newIDNr)
            Dim count As Integer = aKStelle.insert()
            aKStelle.KStNummer = Kostenstelle.getID
            If count = 1 Then
                MyBase.Add(aKStelle)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Kostenstelle konnte nicht eingetragen werden!")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Works like the two-argument Add but also reports the outcome through success. success is
    ''' only ever set to True, so the caller must set it to False before calling.
    ''' </summary>
    Public Overloads Sub Add(ByVal newName As String, ByVal IDNr As String, ByRef success As Boolean)
        Try
            If Not Kostenstelle.checkConstraints(newName, IDNr) Then
                Exit Sub
            End If
            If Not isUniqueKStelle(newName, IDNr) Then
                Exit Sub
            End If
            Dim aKStelle As New Kostenstelle(0, newName, IDNr)
            Dim count As Integer = aKStelle.insert
            aKStelle.KStNummer = Kostenstelle.getID
            If count = 1 Then
                MyBase.Add(aKStelle)
                success = True
            Else 
                DevExpress.XtraEditors.XtraMessageBox.Show("Kostenstelle konnte nicht eingetragen werden!")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Binds Form1's grid to the raw table, not to this list, so the grid shows database contents
    ''' whether or not the list is loaded; LayoutChanged makes the main view refresh its layout for
    ''' the new source.
    ''' </summary>
    Friend Shared Sub fillGridFromDT()
        Dim sqlStr As String = "Select * from Kostenstelle"
        Form1.GridControl1.DataSource = Datenbank.retrieveDT(sqlStr)
        Form1.GridControl1.MainView.LayoutChanged()
    End Sub


    ''' <summary>
    ''' A single Kostenstelle argument matches none of the Overloads Add signatures, so klist.Add
    ''' here is the inherited List.Add: no insert and no uniqueness check. If reading fails partway,
    ''' the rows converted so far are returned.
    ''' </summary>
    Public Overloads Shared Function loadFromDB() As ListOfKostenstelle
        Dim klist As New ListOfKostenstelle
        Try
            For Each krow As DataRow In Datenbank.retrieveDT("Select * from Kostenstelle").Rows
                Dim kst As Kostenstelle = Kostenstelle.createFromDataRow(krow)
                klist.Add(kst)
            Next
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.ToString)
        End Try
        Return klist
    End Function


    ''' <summary>
    ''' delete's return value is treated as an affected-row count. Any value other than 1 is
    ''' reported as the cost centre still being referenced by accounts or bookings, and the entry
    ''' stays in the list.
    ''' </summary>
    Public Overloads Sub RemoveAt(ByVal i As Integer)
        Dim txtDel As String = "Die Kostenstelle '{0}' mit Nummer {1} kann nicht gelöscht werden," & vbCrLf & "da es Buchungskonten oder Buchungen gibt, die sich auf diese beziehen."
        If Me(i).delete = 1 Then
            MyBase.RemoveAt(i)
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(txtDel, Me(i).Name, Me(i).IDNummer), "Kostenstelle löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


    ''' <summary>
    ''' row is the record being edited; it excludes that record's own KStNummer from the uniqueness
    ''' test. Example: an entry "Büro"/"100" renamed to "Büro"/"101" matches itself on the name, but
    ''' that match is excluded, so only another entry with "101" would block the change. update runs
    ''' on the old instance, and the slot is then replaced by a new object that keeps the same
    ''' KStNummer. success is only ever set to True.
    ''' </summary>
    Public Overloads Sub updateAt(ByVal i As Integer, ByVal newName As String, ByVal newIDNr As String, ByVal row As DataRow, ByRef success As Boolean)
        If Kostenstelle.checkConstraints(newName, newIDNr) AndAlso isUniqueKStelle(newName, newIDNr, row) Then
            Dim idnr As Integer = Me(i).KStNummer
            Dim aKStelle As New Kostenstelle(idnr, newName, newIDNr)
            Dim anz = Me(i).update(aKStelle.Name, aKStelle.IDNummer)
            If anz = 1 Then
                success = True
                Me(i) = aKStelle
            End If
        End If
    End Sub


    ''' <summary>
    ''' Sets up a repository item, the in-cell editor of a grid column, with this list as its
    ''' source. Name is both the display and the value member, so the cell stores the name. After
    ''' the first call the view holds three columns, so the Count &lt; 3 guard stops repeated calls
    ''' from adding duplicates.
    ''' </summary>
    Private Sub loadGridLookUpEditKStName(ByVal repGridLookupKStName As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit)
        With repGridLookupKStName.View.OptionsBehavior
            .AutoPopulateColumns = False
            .EditorShowMode = DevExpress.Utils.EditorShowMode.Default
        End With

        repGridLookupKStName.DataSource = Me
        repGridLookupKStName.DisplayMember = "Name"
        repGridLookupKStName.ValueMember = "Name"
        If repGridLookupKStName.View.Columns.Count < 3 Then
            With CType(repGridLookupKStName.View.Columns.AddField("Name"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 0
                .Caption = "KSt-Name"
                .SortOrder = ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            With CType(repGridLookupKStName.View.Columns.AddField("IDNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 1
                .Caption = "KSt-Nummer"
            End With

            ' Carries KStNummer in the popup without showing it.
            With CType(repGridLookupKStName.View.Columns.AddField("KStNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .Visible = False
                .Caption = "KStNr"
            End With
        End If
        ' Reads the editor's non-public PropertyStore by reflection and clears it. If that member
        ' is absent, GetProperty returns Nothing and the call throws NullReferenceException. If
        ' the value is not an IDictionary, pStore is Nothing and Clear throws instead.
        Dim pStore As IDictionary = TryCast(repGridLookupKStName.[GetType]().GetProperty("PropertyStore", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(repGridLookupKStName, Nothing), IDictionary)
        pStore.Clear()
        ' Best-fit resizes the popup to its column content, and ImmediatePopup opens the popup as
        ' soon as the user starts typing.
        repGridLookupKStName.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        repGridLookupKStName.ImmediatePopup = True
    End Sub


    ''' <summary>
    ''' Same setup as the repository variant, applied to a standalone GridLookUpEdit, where every
    ''' setting sits under Properties.
    ''' </summary>
    Private Sub loadGridLookUpEditKStName(ByVal GridLookupKStName As DevExpress.XtraEditors.GridLookUpEdit)
        With GridLookupKStName.Properties.View.OptionsBehavior
            .AutoPopulateColumns = False
            .EditorShowMode = DevExpress.Utils.EditorShowMode.Default
        End With

        GridLookupKStName.Properties.DataSource = Me
        GridLookupKStName.Properties.DisplayMember = "Name"
        GridLookupKStName.Properties.ValueMember = "Name"
        If GridLookupKStName.Properties.View.Columns.Count < 3 Then
            With CType(GridLookupKStName.Properties.View.Columns.AddField("Name"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 0
                .Caption = "KSt-Name"
                .SortOrder = ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            With CType(GridLookupKStName.Properties.View.Columns.AddField("IDNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 1
                .Caption = "KSt-Nummer"
            End With

            With CType(GridLookupKStName.Properties.View.Columns.AddField("KStNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .Visible = False
                .Caption = "KStNr"
            End With
        End If
        Dim pStore As IDictionary = TryCast(GridLookupKStName.Properties.[GetType]().GetProperty("PropertyStore", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(GridLookupKStName.Properties, Nothing), IDictionary)
        pStore.Clear()
        GridLookupKStName.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        GridLookupKStName.Properties.ImmediatePopup = True
    End Sub


    ''' <summary>
    ''' ID-number variant: IDNummer is both the display and the value member and the first,
    ''' ascending-sorted column, with the name beside it.
    ''' </summary>
    Private Sub loadGridLookUpEditKStIDNummer(ByVal repGridLookupIDNummer As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit)
        With repGridLookupIDNummer.View.OptionsBehavior
            .AutoPopulateColumns = False
            .EditorShowMode = DevExpress.Utils.EditorShowMode.Default
        End With

        repGridLookupIDNummer.DataSource = Me
        repGridLookupIDNummer.DisplayMember = "IDNummer"
        repGridLookupIDNummer.ValueMember = "IDNummer"
        If repGridLookupIDNummer.View.Columns.Count < 3 Then
            With CType(repGridLookupIDNummer.View.Columns.AddField("IDNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 0
                .Caption = "KSt-Nummer"
                .SortOrder = ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            With CType(repGridLookupIDNummer.View.Columns.AddField("Name"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 1
                .Caption = "KSt-Name"
            End With

            With CType(repGridLookupIDNummer.View.Columns.AddField("KStNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .Visible = False
                .Caption = "KStNr"
            End With
        End If
        Dim pStore As IDictionary = TryCast(repGridLookupIDNummer.[GetType]().GetProperty("PropertyStore", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(repGridLookupIDNummer, Nothing), IDictionary)
        pStore.Clear()
        repGridLookupIDNummer.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        repGridLookupIDNummer.ImmediatePopup = True
    End Sub


    ''' <summary>
    ''' Standalone GridLookUpEdit version of the ID-number setup; the Count &lt; 3 guard and the
    ''' PropertyStore access behave as in the name variant.
    ''' </summary>
    Private Sub loadGridLookUpEditKStIDNummer(ByVal GridLookupIDNummer As DevExpress.XtraEditors.GridLookUpEdit)
        With GridLookupIDNummer.Properties.View.OptionsBehavior
            .AutoPopulateColumns = False
            .EditorShowMode = DevExpress.Utils.EditorShowMode.Default
        End With

        GridLookupIDNummer.Properties.DataSource = Me
        GridLookupIDNummer.Properties.DisplayMember = "IDNummer"
        GridLookupIDNummer.Properties.ValueMember = "IDNummer"
        If GridLookupIDNummer.Properties.View.Columns.Count < 3 Then
            With CType(GridLookupIDNummer.Properties.View.Columns.AddField("IDNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 0
                .Caption = "KSt-Nummer"
                .SortOrder = ColumnSortOrder.Ascending
                .SortIndex = 0
            End With
            With CType(GridLookupIDNummer.Properties.View.Columns.AddField("Name"), DevExpress.XtraGrid.Columns.GridColumn)
                .VisibleIndex = 1
                .Caption = "KSt-Name"
            End With

            With CType(GridLookupIDNummer.Properties.View.Columns.AddField("KStNummer"), DevExpress.XtraGrid.Columns.GridColumn)
                .Visible = False
                .Caption = "KStNr"
            End With
        End If
        Dim pStore As IDictionary = TryCast(GridLookupIDNummer.Properties.[GetType]().GetProperty("PropertyStore", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(GridLookupIDNummer.Properties, Nothing), IDictionary)
        pStore.Clear()
        GridLookupIDNummer.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        GridLookupIDNummer.Properties.ImmediatePopup = True

    End Sub


    ''' <summary>
    ''' Configures the pair of in-grid editors, name first and ID number second, both bound to this
    ''' same list.
    ''' </summary>
    Friend Sub loadGridLookupEdits(ByVal repGridLookupKStName As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit, ByVal repGridLookupIDNummer As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit)
        loadGridLookUpEditKStName(repGridLookupKStName)
        loadGridLookUpEditKStIDNummer(repGridLookupIDNummer)
    End Sub


    ''' <summary>
    ''' Same as the repository overload, for two standalone editors.
    ''' </summary>
    Friend Sub loadGridLookupEdits(ByVal GridLookupKStName As DevExpress.XtraEditors.GridLookUpEdit, ByVal GridLookupIDNummer As DevExpress.XtraEditors.GridLookUpEdit)
        loadGridLookUpEditKStName(GridLookupKStName)
        loadGridLookUpEditKStIDNummer(GridLookupIDNummer)
    End Sub


    ''' <summary>
    ''' Matches on the row's KStNummer column and returns -1 when no entry has it; CInt throws if
    ''' that column is DBNull.
    ''' </summary>
    Public Function getIndexOf(ByVal row As DataRow) As Integer
        Return FindIndex(Function(ByVal kSt As Kostenstelle)
                             Return kSt.KStNummer = CInt(row.Item("KStNummer"))
                         End Function)
    End Function


    ''' <summary>
    ''' List.Contains uses the default string equality, so the match is exact and case-sensitive.
    ''' </summary>
    Friend Function isUniqueIDNr(ByVal IDNr As String) As Boolean
        Return Not ListOfIDNummern.Contains(IDNr)
    End Function


    ''' <summary>
    ''' Passes when nr is unused, or when it equals the edited row's own IDNummer, so keeping an
    ''' unchanged number is allowed.
    ''' </summary>
    Friend Function isUniqueIDNr(ByVal nr As String, ByVal row As DataRow) As Boolean
        Return If(isUniqueIDNr(nr), True, If(Kostenstelle.createFromDataRow(row).IDNummer = nr, True, False))
    End Function


    ''' <summary>
    ''' VB's = on strings follows the project's Option Compare setting, so case sensitivity here can
    ''' differ from isUniqueIDNr.
    ''' </summary>
    Friend Function isUniqueName(ByVal kstName As String) As Boolean
        Dim asd = From kst As Kostenstelle In Me
                  Where kst.Name = kstName
                  Select kst.Name

        If asd.ToList.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Ignores the entry whose KStNummer equals the edited row's, so a record does not clash with
    ''' its own current name.
    ''' </summary>
    Friend Function isUniqueName(ByVal kstName As String, ByVal row As DataRow) As Boolean
        Dim trow As Kostenstelle = Kostenstelle.createFromDataRow(row)
        Dim asd = From kst As Kostenstelle In Me
                  Where kst.Name = kstName AndAlso Not kst.KStNummer = trow.KStNummer
                  Select kst.Name

        If asd.ToList.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Fails when any entry has either the same name or the same IDNummer. Example: with
    ''' "Büro"/"100" stored, adding "Lager"/"100" returns False because of the number alone.
    ''' </summary>
    Friend Function isUniqueKStelle(ByVal kstName As String, ByVal IDNr As String) As Boolean
        Dim asd = From kst As Kostenstelle In Me
                  Where kst.Name = kstName Or kst.IDNummer = IDNr
                  Select kst.Name
        If asd.ToList.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' The combined test used by updateAt, again excluding the record being edited by its
    ''' KStNummer.
    ''' </summary>
    Friend Function isUniqueKStelle(ByVal kstName As String, ByVal IDNr As String, ByVal row As DataRow) As Boolean
        Dim trow As Kostenstelle = Kostenstelle.createFromDataRow(row)
        Dim asd = From kst As Kostenstelle In Me
                  Where (kst.Name = kstName Or kst.IDNummer = IDNr) AndAlso Not kst.KStNummer = trow.KStNummer
                  Select kst.Name
        If asd.ToList.Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Last throws InvalidOperationException when no entry has the name; if several do, the last
    ''' one in list order wins.
    ''' </summary>
    Friend Function getKStNrFromName(ByVal name As String) As Integer
        Dim X = From kostenstelle As Kostenstelle In Me
                Where kostenstelle.Name = name
                Select kostenstelle.KStNummer
        Return X.Last
    End Function


    ''' <summary>
    ''' Returns the text "Keine" instead of throwing when no entry matches; the query runs twice,
    ''' once for each ToList.
    ''' </summary>
    Friend Function getIDNrFromKStNr(ByVal kStNr As Integer) As String
        Dim X = From kostenstelle As Kostenstelle In Me
                Where kostenstelle.KStNummer = kStNr
                Select kostenstelle.IDNummer
        If X.ToList.Count = 0 Then
            Return "Keine"
        Else
            Return X.ToList.Last
        End If
    End Function


    ''' <summary>
    ''' Same pattern as getIDNrFromKStNr, looking up by IDNummer and returning the name, or "Keine"
    ''' when there is no match.
    ''' </summary>
    Friend Function getNameOFKStFromIDNr(ByVal IDNr As String) As String
        Dim X = From kostenstelle As Kostenstelle In Me
                Where kostenstelle.IDNummer = IDNr
                Select kostenstelle.Name

        If X.ToList.Count = 0 Then
            Return "Keine"
        Else
            Return X.ToList.Last
        End If
    End Function

    
    ''' <summary>
    ''' Unlike the lookups that return "Keine", this one throws InvalidOperationException when the
    ''' number is absent.
    ''' </summary>
    Friend Function getNameFromKStNr(ByVal kstNr As Integer) As String
        Dim X = From kst As Kostenstelle In Me
                Where kst.KStNummer = kstNr
                Select kst.Name

        Return X.ToList.Last
    End Function


    ''' <summary>
    ''' Also throws when kstNr is absent, while getIDNrFromKStNr returns "Keine" in that case.
    ''' </summary>
    Friend Function getIDNummerFromKStNr(ByVal kstNr As Integer) As String
        Dim X = From kst As Kostenstelle In Me
                Where kst.KStNummer = kstNr
                Select kst.IDNummer

        Return X.ToList.Last
    End Function


    ''' <summary>
    ''' Returns the first match in list order, not the last as the query-based lookups do, and
    ''' Nothing when there is none.
    ''' </summary>
    Friend Function getKStFromKStNr(ByVal kstNr As Integer) As Kostenstelle
        For Each kst As Kostenstelle In Me
            If kst.KStNummer = kstNr Then Return kst
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' First entry with exactly this name, or Nothing; the = comparison follows Option Compare.
    ''' </summary>
    Friend Function getKStFromKStName(ByVal kstName As String) As Kostenstelle
        For Each kst As Kostenstelle In Me
            If kst.Name = kstName Then Return kst
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' First entry with this IDNummer, or Nothing when none matches.
    ''' </summary>
    Friend Function getKStFromKStIDNummer(ByVal kstIDNr As String) As Kostenstelle
        For Each kst As Kostenstelle In Me
            If kst.IDNummer = kstIDNr Then Return kst
        Next
        Return Nothing
    End Function
End Class
End Namespace
