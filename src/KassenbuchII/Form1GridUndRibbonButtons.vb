' Event handlers for the booking grid (GridView1) and for the ribbon buttons. Editor validation
' checks dates against each other and against the selected period, and it checks amounts and VAT
' rates. Choosing an account or a cost centre in a lookup copies the related fields into the
' focused row. Edited rows that meet Buchung.checkConstraints and the date check are kept in
' _TempListOfBuchungszeilen, whose sums feed the footer. The ribbon buttons open the dialogs for
' cash books, accounts and cost centres, then reload the matching lists and lookup editors.
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports DevExpress.Printing.Native.LayoutAdjustment
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Ribbon.ViewInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab.Buttons
Imports System.Data.SqlClient
Imports Cursor = System.Windows.Forms.Cursor
Imports Keys = System.Windows.Forms.Keys


Namespace KassenbuchII
Partial Public Class Form1
    Inherits DevExpress.XtraEditors.XtraForm


#Region "GridEvents"
    ''' <summary>
    ''' Each check runs only while the focused row is a real data row, since the filter row returns
    ''' at once. Setting e.Valid to False with an ErrorText rejects the value and keeps the editor
    ''' open.
    ''' </summary>
    Private Sub GridView1_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles GridView1.ValidatingEditor
        Dim column As GridColumn = GridView1.FocusedColumn
        Dim focusedRowHandle As Integer = GridView1.FocusedRowHandle
        Dim row As DataRow = GridView1.GetDataRow(focusedRowHandle)
        If GridView1.IsFilterRow(focusedRowHandle) Then Return
        ' Cases are matched by the column's current visible position, so the first Case whose
        ' column sits where the focused column sits is the one that runs.
        Select Case column.VisibleIndex
            Case GridView1.Columns("Buchungsdatum").VisibleIndex
                ' A missing date is rejected first. After that, the Buchungsdatum must not be
                ' earlier than the row's Belegdatum, for example a Belegdatum of the 10th rejects
                ' a Buchungsdatum of the 9th.
                If ((e.Value) Is Nothing) Then
                    e.ErrorText = "Bitte geben Sie ein Buchungsdatum ein!"
                    e.Valid = False
                ElseIf ((CDate(e.Value)) < CDate(GridView1.GetFocusedRowCellValue(GridView1.Columns("Belegdatum")))) Then
                    e.ErrorText = "Das Buchungsdatum darf nicht vor dem Belegdatum liegen!"
                    e.Valid = False
                Else
                    GridView1.SetColumnError(GridView1.Columns("Belegdatum"), "")
                End If
            ' KBBelegnummer and Bezeichnung are accepted without checks here. Whether
            ' KBBelegnummer can be edited at all is decided in GridView1_ShowingEditor.
            Case GridView1.Columns("KBBelegnummer").VisibleIndex
            Case GridView1.Columns("Belegdatum").VisibleIndex
                ' Three checks run in order: a value must be present, isValidBelegdatum must
                ' accept it for the chosen month, and it must not be later than the row's
                ' Buchungsdatum.
                If ((e.Value) Is Nothing) Then
                    e.ErrorText = "Bitte geben Sie ein Belegdatum ein!"
                    e.Valid = False
                ElseIf isValidBelegdatum(CDate(e.Value)) = False Then
                    e.ErrorText = "Das Belegdatum muss im ausgewählten Monat liegen!"
                    e.Valid = False
                ElseIf (CDate(e.Value) > CDate(GridView1.GetFocusedRowCellValue(GridView1.Columns("Buchungsdatum")))) Then
                    e.ErrorText = "Das Belegdatum darf nicht nach dem Buchungsdatum liegen!"
                    e.Valid = False
                Else
                    GridView1.SetColumnError(GridView1.Columns("Belegdatum"), "")
                End If

            Case GridView1.Columns("Bezeichnung").VisibleIndex
            Case GridView1.Columns("Steuersatz").VisibleIndex
                If (e.Value Is String.Empty) Then
                    e.ErrorText = "Bitte geben Sie einen MwSt-Satz ein!"
                    e.Valid = False
                ElseIf Not IsNumeric(e.Value) OrElse CDbl(e.Value) < 0.0 Then
                    e.ErrorText = "Bitte geben Sie eine nicht-negative Zahl als MwSt-Satz ein!"
                    e.Valid = False
                End If
            Case GridView1.Columns("Einnahme").VisibleIndex
                ' An emptied amount cell is stored as 0 and skips the remaining checks, so
                ' clearing one side never conflicts with the other.
                If (e.Value Is String.Empty) Then
                    e.Value = 0
                    Return
                End If
                ' Only one of Einnahme and Ausgabe may be positive. With Ausgabe at 20, an
                ' Einnahme of 50 is rejected, while an Einnahme of 0 is accepted.
                If Not IsNumeric(e.Value) OrElse CDbl(e.Value) < 0 Then
                    e.ErrorText = "Bitte geben Sie eine nicht-negative Zahl als Einnahme ein!"
                    e.Valid = False
                ElseIf CDbl(e.Value) > 0 AndAlso IsNumeric(GridView1.GetFocusedRowCellValue(GridView1.Columns("Ausgabe"))) AndAlso
                    CDbl(GridView1.GetFocusedRowCellValue(GridView1.Columns("Ausgabe"))) > 0 Then
                    e.ErrorText = "Bitte geben Sie entweder Einnahme oder Ausgabe ein!"
                    e.Valid = False
                End If
            Case GridView1.Columns("Ausgabe").VisibleIndex
                If (e.Value Is String.Empty) Then
                    e.Value = 0
                    Return
                End If
                ' Mirror of the Einnahme rule: a positive Ausgabe is rejected while the row's
                ' Einnahme is numeric and above 0.
                If Not IsNumeric(e.Value) OrElse CDbl(e.Value) < 0 Then
                    e.ErrorText = "Bitte geben Sie eine nicht-negative Zahl als Ausgabe ein!"
                    e.Valid = False
                ElseIf CDbl(e.Value) > 0 AndAlso IsNumeric(GridView1.GetFocusedRowCellValue(GridView1.Columns("Einnahme"))) AndAlso
                    CDbl(GridView1.GetFocusedRowCellValue(GridView1.Columns("Einnahme"))) > 0 Then
                    e.ErrorText = "Bitte geben Sie entweder Einnahme oder Ausgabe ein!"
                    e.Valid = False
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Keeps _TempListOfBuchungszeilen in step with the focused row after every cell change. The
    ''' save-all button is handed to the list together with the row.
    ''' </summary>
    Private Sub GridView1_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridView1.CellValueChanged
        Dim focRowHandle As Integer = GridView1.FocusedRowHandle
        Dim focRow As DataRow = GridView1.GetDataRow(focRowHandle)
        ' Continues only when a row exists and isGelöscht reports False for it.
        If (focRow Is Nothing OrElse focRow.isGelöscht) = False Then
            ' A row is queued when it passes Buchung.checkConstraints and hasValidDate for the
            ' current cash book and the period from getZeitraum.
            If (Buchung.checkConstraints(focRow) AndAlso focRow.hasValidDate(_CurrKB, getZeitraum())) Then
                _TempListOfBuchungszeilen.Add(focRow, btnAlleSpeichern)
            ElseIf focRow.isNewBuchungszeileAndInTempList Then
                _TempListOfBuchungszeilen.Remove(focRow, btnAlleSpeichern)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs after a Bezeichnung was chosen. Fields are copied only when the popup's focused Konto
    ''' has exactly the text shown in the editor, which means typed text that matches no entry
    ''' copies nothing.
    ''' </summary>
    Private Sub repGridLookupBez_EditValueChanged(sender As Object, e As EventArgs) Handles repGridLookupBez.EditValueChanged
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVBK As GridView = currGridLookUp.Properties.View
        Dim selKonto As Konto = CType(currGLVBK.GetFocusedRow, Konto)
        ' A KStNummer of 0 on the Konto object is replaced by 1 before the cost centre lookup, and
        ' the Konto in the list keeps that change.
        If Not selKonto Is Nothing AndAlso selKonto.KStNummer = 0 Then
            selKonto.KStNummer = 1
        End If
        If Not selKonto Is Nothing AndAlso selKonto.Bezeichnung = currGridLookUp.Text Then
            ' The cost centre's Name and IDNummer are written only if getKStFromKStNr finds one.
            ' Otherwise those cells keep their previous values.
            Dim selKostenstelle As Kostenstelle = _CurrListOfKStellen.getKStFromKStNr(selKonto.KStNummer)
            GridView1.SetFocusedRowCellValue("Steuersatz", selKonto.Steuersatz)
            GridView1.SetFocusedRowCellValue("BuchungskontoNr", selKonto.BuchungskontoNr)
            GridView1.SetFocusedRowCellValue("Kontonummer", selKonto.Kontonummer)
            GridView1.SetFocusedRowCellValue("KStNummer", selKonto.KStNummer)
            If Not selKostenstelle Is Nothing Then
                GridView1.SetFocusedRowCellValue("Name", selKostenstelle.Name)
                GridView1.SetFocusedRowCellValue("IDNummer", selKostenstelle.IDNummer)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the case where the new value does not match the popup's focused Konto. It looks up a
    ''' Konto from the new value and the row's current Steuersatz and copies its fields.
    ''' </summary>
    Private Sub repGridLookupBez_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles repGridLookupBez.EditValueChanging
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVBK As GridView = currGridLookUp.Properties.View
        Dim selKonto As Konto = CType(currGLVBK.GetFocusedRow, Konto)
        If selKonto Is Nothing OrElse selKonto.Bezeichnung <> currGridLookUp.Text Then
            ' Nothing happens while the row has no Steuersatz or the new value is Nothing, because
            ' the lookup needs both.
            If Not IsDBNull(GridView1.GetFocusedDataRow.Item("Steuersatz")) AndAlso (Not e.NewValue Is Nothing) Then
                Dim mwstSatz As Double = CDbl(GridView1.GetFocusedDataRow.Item("Steuersatz"))
                Dim newKonto As Konto = _CurrListOfKontos.getBKontoFromBkNrAndMwSt(e.NewValue.ToString, mwstSatz)
                Select Case Not newKonto Is Nothing
                    Case True
                        Dim selKostenstelle As Kostenstelle = _CurrListOfKStellen.getKStFromKStNr(newKonto.KStNummer)
                        GridView1.SetFocusedRowCellValue("Steuersatz", newKonto.Steuersatz)
                        GridView1.SetFocusedRowCellValue("BuchungskontoNr", newKonto.BuchungskontoNr)
                        GridView1.SetFocusedRowCellValue("Kontonummer", newKonto.Kontonummer)
                        GridView1.SetFocusedRowCellValue("KStNummer", newKonto.KStNummer)
                        If Not selKostenstelle Is Nothing Then
                            GridView1.SetFocusedRowCellValue("Name", selKostenstelle.Name)
                            GridView1.SetFocusedRowCellValue("IDNummer", selKostenstelle.IDNummer)
                        End If
                    ' When no Konto matches, the row is left unchanged.
                    Case False

                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts a Bezeichnung that is not in the list yet. A Konto is built from the typed text plus
    ''' the row's Steuersatz and BuchungskontoNr, and it is added to the editor's own ListOfKonto.
    ''' </summary>
    Private Sub repGridLookupBez_ProcessNewValue(sender As Object, e As ProcessNewValueEventArgs) Handles repGridLookupBez.ProcessNewValue
        Dim currLookupEdit As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currFocusedDataRow As DataRow = GridView1.GetFocusedDataRow
        If Not currFocusedDataRow Is Nothing AndAlso Not currLookupEdit.EditValue Is Nothing Then
            Dim newKonto As New Konto() With {
                       .Bezeichnung = e.DisplayValue.ToString,
                       .Steuersatz = If(Not IsDBNull(currFocusedDataRow("Steuersatz")), CDbl(currFocusedDataRow("Steuersatz")), Nothing),
                       .BuchungskontoNr = currFocusedDataRow("BuchungskontoNr").ToString,
                       .Kontonummer = 0
                   }
            ' The row's Kontonummer is set to 0 so that it matches the Kontonummer of 0 given to
            ' the new Konto.
            GridView1.SetFocusedRowCellValue("Kontonummer", 0)
            CType(currLookupEdit.Properties.DataSource, ListOfKonto).Add(newKonto)
            ' RefreshData makes the added entry visible in the popup. e.Handled = True tells the
            ' editor to accept the typed value instead of rejecting it.
            currLookupEdit.Properties.View.RefreshData()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Counterpart of repGridLookupBez_EditValueChanged for the account number editor. The match is
    ''' made on BuchungskontoNr, and Bezeichnung is copied in place of the number.
    ''' </summary>
    Private Sub repGridLookupBKNummer_EditValueChanged(sender As Object, e As EventArgs) Handles repGridLookupBKNummer.EditValueChanged
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVBK As GridView = currGridLookUp.Properties.View
        Dim selKonto As Konto = CType(currGLVBK.GetFocusedRow, Konto)
        If Not selKonto Is Nothing AndAlso selKonto.KStNummer = 0 Then
            selKonto.KStNummer = 1
        End If
        If Not selKonto Is Nothing AndAlso selKonto.BuchungskontoNr = currGridLookUp.Text Then
            Dim selKostenstelle As Kostenstelle = _CurrListOfKStellen.getKStFromKStNr(selKonto.KStNummer)
            GridView1.SetFocusedRowCellValue("Bezeichnung", selKonto.Bezeichnung)
            GridView1.SetFocusedRowCellValue("Steuersatz", selKonto.Steuersatz)
            GridView1.SetFocusedRowCellValue("Kontonummer", selKonto.Kontonummer)
            GridView1.SetFocusedRowCellValue("KStNummer", selKonto.KStNummer)
            If Not selKostenstelle Is Nothing Then
                GridView1.SetFocusedRowCellValue("Name", selKostenstelle.Name)
                GridView1.SetFocusedRowCellValue("IDNummer", selKostenstelle.IDNummer)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counterpart of repGridLookupBez_EditValueChanging. Here a mismatch is judged by
    ''' BuchungskontoNr, and it needs the same non-empty Steuersatz and new value.
    ''' </summary>
    Private Sub repGridLookupBKNummer_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles repGridLookupBKNummer.EditValueChanging
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVBK As GridView = currGridLookUp.Properties.View
        Dim selKonto As Konto = CType(currGLVBK.GetFocusedRow, Konto)
        If selKonto Is Nothing OrElse selKonto.BuchungskontoNr <> currGridLookUp.Text Then
            If Not IsDBNull(GridView1.GetFocusedDataRow.Item("Steuersatz")) AndAlso (Not e.NewValue Is Nothing) Then
                Dim mwstSatz As Double = CDbl(GridView1.GetFocusedDataRow.Item("Steuersatz"))
                Dim newKonto As Konto = _CurrListOfKontos.getBKontoFromBkNrAndMwSt(e.NewValue.ToString, mwstSatz)
                Select Case Not newKonto Is Nothing
                    Case True
                        Dim selKostenstelle As Kostenstelle = _CurrListOfKStellen.getKStFromKStNr(newKonto.KStNummer)
                        GridView1.SetFocusedRowCellValue("Bezeichnung", newKonto.Bezeichnung)
                        GridView1.SetFocusedRowCellValue("Steuersatz", newKonto.Steuersatz)
                        GridView1.SetFocusedRowCellValue("Kontonummer", newKonto.Kontonummer)
                        GridView1.SetFocusedRowCellValue("KStNummer", newKonto.KStNummer)
                        If Not selKostenstelle Is Nothing Then
                            GridView1.SetFocusedRowCellValue("Name", selKostenstelle.Name)
                            GridView1.SetFocusedRowCellValue("IDNummer", selKostenstelle.IDNummer)
                        End If
                    Case False

                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts a new account number. The Konto takes its Bezeichnung and Steuersatz from the
    ''' focused row, with a Steuersatz of 0 when the row has none, and it gets Kontonummer 0 like
    ''' the row.
    ''' </summary>
    Private Sub repGridLookupBKNummer_ProcessNewValue(sender As Object, e As ProcessNewValueEventArgs) Handles repGridLookupBKNummer.ProcessNewValue
        Dim currLookupEdit As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currFocusedDataRow As DataRow = GridView1.GetFocusedDataRow
        If Not currFocusedDataRow Is Nothing AndAlso Not currLookupEdit.EditValue Is Nothing Then
            Dim newKonto As New Konto() With {
                       .BuchungskontoNr = e.DisplayValue.ToString,
                       .Steuersatz = If(Not IsDBNull(currFocusedDataRow("Steuersatz")), CDbl(currFocusedDataRow("Steuersatz")), Nothing),
                       .Bezeichnung = currFocusedDataRow("Bezeichnung").ToString,
                       .Kontonummer = 0
                   }
            GridView1.SetFocusedRowCellValue("Kontonummer", 0)
            CType(currLookupEdit.Properties.DataSource, ListOfKonto).Add(newKonto)
            currLookupEdit.Properties.View.RefreshData()
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Picking a cost centre by name fills its IDNummer and KStNummer into the row. With no focused
    ''' entry in the popup, nothing changes.
    ''' </summary>
    Private Sub repGridLookupKStName_EditValueChanged(sender As Object, e As EventArgs) Handles repGridLookupKStName.EditValueChanged
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVKSt As GridView = currGridLookUp.Properties.View
        Dim selKostenstelle As Kostenstelle = CType(currGLVKSt.GetFocusedRow, Kostenstelle)
        If selKostenstelle Is Nothing Then Return
        GridView1.SetFocusedRowCellValue("IDNummer", selKostenstelle.IDNummer)
        GridView1.SetFocusedRowCellValue("KStNummer", selKostenstelle.KStNummer)
    End Sub
    ''' <summary>
    ''' Picking a cost centre by IDNummer fills its Name and KStNummer, so both lookups leave the
    ''' row consistent.
    ''' </summary>
    Private Sub repGridLookupKStIDNummer_EditValueChanged(sender As Object, e As EventArgs) Handles repGridLookupKStIDNummer.EditValueChanged
        If GridView1.IsFilterRow(GridView1.FocusedRowHandle) Then Exit Sub
        Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
        Dim currGLVKSt As GridView = currGridLookUp.Properties.View
        Dim selKostenstelle As Kostenstelle = CType(currGLVKSt.GetFocusedRow, Kostenstelle)
        If selKostenstelle Is Nothing Then Return
        GridView1.SetFocusedRowCellValue("Name", selKostenstelle.Name)
        GridView1.SetFocusedRowCellValue("KStNummer", selKostenstelle.KStNummer)
    End Sub

    ''' <summary>
    ''' Shared by the Bezeichnung and account number editors. Backspace reopens the popup so the
    ''' matching list stays visible while text is deleted.
    ''' </summary>
    Private Sub repGridLookupBez_KeyUp(sender As Object, e As KeyEventArgs) Handles repGridLookupBez.KeyUp, repGridLookupBKNummer.KeyUp
        If e.KeyCode = Keys.Back Then
            Dim currGridLookUp As GridLookUpEdit = TryCast(sender, GridLookUpEdit)
            If Not (currGridLookUp Is Nothing) Then
                If Not currGridLookUp.IsPopupOpen Then
                    currGridLookUp.ShowPopup()
                End If
            End If
            e.SuppressKeyPress = False
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Shared by the four lookup popup views. After their filter changes, the popup of the grid's
    ''' active editor is resized while it is open.
    ''' </summary>
    Private Sub repGridLookUpEditBezView_ColumnFilterChanged(sender As Object, e As EventArgs) Handles repGridLookUpEditBezView.ColumnFilterChanged, repGridLookUpEditKStNameView.ColumnFilterChanged, repGridLookUpEditKStIDNummerView.ColumnFilterChanged, repGridLookUpEditBKNummerView.ColumnFilterChanged
        Dim currGridLookUp As GridLookUpEdit = CType(GridView1.ActiveEditor, GridLookUpEdit)
        Dim currGLV As GridView = CType(sender, GridView)
        If currGridLookUp.IsPopupOpen Then updatePopupFormSize(currGLV, currGridLookUp)
    End Sub


#Region "Editor"
    ''' <summary>
    ''' When the VAT rate changes on a row that has a Bezeichnung, setValuesForBKontoAndKSt sets the
    ''' account and cost centre for that pair. Non-numeric rates are ignored.
    ''' </summary>
    Private Sub repItemSteuersatz_EditValueChanged(sender As Object, e As EventArgs) Handles repItemSteuersatz.EditValueChanged
        Dim repositoryItem As ComboBoxEdit = CType(sender, ComboBoxEdit)
        Dim currentRowHandle As Integer = GridView1.FocusedRowHandle
        Dim row As DataRow = GridView1.GetDataRow(currentRowHandle)
        Dim bezeichnung As Object = GridView1.GetRowCellValue(currentRowHandle, "Bezeichnung")
        If Not IsDBNull(bezeichnung) AndAlso IsNumeric(repositoryItem.EditValue) Then
            setValuesForBKontoAndKSt(row, bezeichnung.ToString, CDbl(repositoryItem.EditValue))
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Each row change refreshes the VAT combo and recomputes the footer. It passes the first two
    ''' sums that SumsForNewRows returns for the queued rows.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        setComboMwStSatz()
        Dim summen As Double() = SumsForNewRows(_TempListOfBuchungszeilen)
        setFooter(summen(0), summen(1))
    End Sub

    ''' <summary>
    ''' The VAT combo is refreshed only when the Steuersatz column gains focus.
    ''' </summary>
    Private Sub GridView1_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles GridView1.FocusedColumnChanged
        If GridView1.FocusedColumn.FieldName = "Steuersatz" Then
            setComboMwStSatz()
        End If
    End Sub

    ''' <summary>
    ''' KBBelegnummer becomes read-only once the row has a Buchungsnummer, that is, when the value
    ''' is not DBNull.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor
        Dim column As GridColumn = GridView1.FocusedColumn
        Dim fieldname As String = column.FieldName
        Select Case fieldname

            Case "KBBelegnummer"
                If (IsDBNull(GridView1.GetFocusedRowCellValue("Buchungsnummer"))) = False Then
                    e.Cancel = True
                End If

        End Select

    End Sub
#End Region


    ''' <summary>
    ''' Each double click moves the caption to the next of three variants that differ only in
    ''' trailing spaces, and the third leads back to the first.
    ''' </summary>
    Private Sub cmbKassenbuch_ItemDoubleClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles cmbKassenbuch.ItemDoubleClick
        If cmbKassenbuch.Caption = "Kassenbuch:" Then
            cmbKassenbuch.Caption = "Kassenbuch: "
        ElseIf cmbKassenbuch.Caption = "Kassenbuch: " Then
            cmbKassenbuch.Caption = "Kassenbuch:  "
        Else
            cmbKassenbuch.Caption = "Kassenbuch:"
        End If
    End Sub


    ''' <summary>
    ''' checkToSaveBuchungszeilen is always evaluated first. When it returns False, or the selection
    ''' is empty, the current cash book stays active.
    ''' </summary>
    Private Sub cmbKassenbuch_EditValueChanged(sender As Object, e As EventArgs) Handles cmbKassenbuch.EditValueChanged
        If (checkToSaveBuchungszeilen() = False OrElse cmbKassenbuch.EditValue.ToString = String.Empty) Then
            Exit Sub
        Else

            ' The cash book is chosen by the position of the selected value in
            ' repItemKassenbuch.Items. This requires _CurrListOfKB to hold the same entries in the
            ' same order.
            _CurrKB = _CurrListOfKB.Item(repItemKassenbuch.Items.IndexOf(cmbKassenbuch.EditValue))

            ' Belege and Buchungen are loaded for the new KBNummer, so _CurrKB must be set first.
            ' The grid is rebuilt after that and the footer starts at zero.
            _CurrListOfBelege = ListOfBeleg.loadFromDB(_CurrKB.KBNummer)
            _CurrListofBuchungen = ListOfBuchung.loadFromDB(_CurrKB.KBNummer)
            setInitGrid()
            setFooter(0.0, 0.0)

        End If
    End Sub


#Region "RibbonButtons"
    ''' <summary>
    ''' Opens the cash book dialog titled for creating a new one.
    ''' </summary>
    Private Sub btnKBanlegen_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKBanlegen.ItemClick
        frmKBSpeichern.setFormKBText("Neues Kassenbuch")
        frmKBSpeichern.ShowDialog()
    End Sub
    Private Sub btnKBÄndern_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKBÄndern.ItemClick
        ' Editing needs at least one cash book in GridView2.
        If GridView2.RowCount > 0 Then
            frmKBSpeichern.setFormKBText("Kassenbuch ändern")
            frmKBSpeichern.ShowDialog()
        End If

    End Sub
    Private Sub btnKBLöschen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKBLöschen.ItemClick
        Dim messageLöschen As String = "Sie möchten ein Kassenbuch löschen. Um diesen Vorgang fortzusetzen," &
         vbCrLf & "drücken Sie bitte 'OK', ansonsten brechen Sie den Vorgang ab."

        ' With no cash books nothing happens. Otherwise the user must confirm, with Cancel as the
        ' default button, before the delete dialog opens.
        If GridView2.RowCount = 0 Then
        Else
            Dim resultDialog As DialogResult = XtraMessageBox.Show(messageLöschen, "Löschvorgang fortsetzen", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

            If resultDialog = DialogResult.OK Then
                frmKBLöschen.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The filter toggle does nothing on the rpEinstellungen page. The caption names the next
    ''' action, not the current state.
    ''' </summary>
    Private Sub btKBFilter_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKBFilter.ItemClick
        If RibbonControl1.SelectedPage IsNot rpEinstellungen Then
            Dim view As GridView = CType(GridControl1.FocusedView, GridView)

            If view.OptionsView.ShowAutoFilterRow Then
                btnKBFilter.Caption = "Zeige Auto Filterzeile"
            Else
                btnKBFilter.Caption = "Verstecke Auto Filterzeile"
            End If

            view.OptionsView.ShowAutoFilterRow = Not view.OptionsView.ShowAutoFilterRow
            ' clear entire filter
            GridView1.ClearColumnsFilter()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the find panel of the focused view, with the same page restriction and caption logic
    ''' as the filter button.
    ''' </summary>
    Private Sub btnKBFind_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKBFind.ItemClick
        If RibbonControl1.SelectedPage IsNot rpEinstellungen Then
            Dim view As GridView = CType(GridControl1.FocusedView, GridView)

            If view.IsFindPanelVisible Then
                view.HideFindPanel()
                btnKBFind.Caption = "Suche einblenden"
            Else
                view.ShowFindPanel()
                btnKBFind.Caption = "Suche ausblenden"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the account dialog titled for a new booking account.
    ''' </summary>
    Private Sub btnKontoanlegen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKontoanlegen.ItemClick
        frmKontoSpeichern.setFormKontoText("Neues Buchungskonto")
        frmKontoSpeichern.ShowDialog()
    End Sub
    Private Sub btnKontoändern_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKontoändern.ItemClick
        ' Editing needs at least one account in GridView3.
        If GridView3.RowCount > 0 Then
            frmKontoSpeichern.setFormKontoText("Buchungskonto ändern")
            frmKontoSpeichern.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' ListOfKonto.RemoveAt lehnt ein Konto ab, für das Buchungen existieren.
    ''' </summary>
    Private Sub btnKontolöschen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKontolöschen.ItemClick
        ' Needs a focused account row. After confirmation, the row's index from getIndexOf is
        ' passed to RemoveAt, and the views are reloaded whether or not the removal was refused.
        If GridView3.RowCount = 0 Then Exit Sub
        Dim row As DataRow = GridView3.GetFocusedDataRow
        Dim resultDialog As DialogResult = XtraMessageBox.Show(String.Format("Möchten Sie das Buchungskonto '{0}' löschen?", row("Bezeichnung")), "Buchungskonto löschen", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        If resultDialog = DialogResult.OK Then
            _CurrListOfKontos.RemoveAt(_CurrListOfKontos.getIndexOf(row))
            reloadKonten()
        End If
    End Sub
    ''' <summary>
    ''' Setzt alle Konten mit dem bisherigen MwSt-Satz auf den neuen; ein Konto, das damit doppelt
    ''' wäre, behält seinen Satz (ListOfKonto.updateMWStSatz).
    ''' </summary>
    Private Sub btnUpdateMWSTSatz_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnUpdateMWSTSatz.ItemClick
        ' Needs at least one account. The dialog gets the rates in use and the available rates,
        ' and the old and new rates are read from its two combos as Double.
        If _CurrListOfKontos.Count = 0 Then Exit Sub
        frmMwStSatz.setSteuersätze(_CurrListOfKontos.getExistingSteuersätze, _CurrListOfKontos.getSteuersätze)

        If frmMwStSatz.ShowDialog() = DialogResult.OK Then
            _CurrListOfKontos.updateMWStSatz(CDbl(frmMwStSatz.cmbAlterSatz.EditValue), CDbl(frmMwStSatz.cmbNeuerSatz.EditValue))
            reloadKonten()
        End If
    End Sub
    ''' <summary>
    ''' Refills the accounts grid first and then reloads both account lookup editors, which also
    ''' receive the current booking list.
    ''' </summary>
    Private Sub reloadKonten()
        ListOfKonto.fillGridFromDT()
        _CurrListOfKontos.loadGridLookUpEdits(repGridLookupBez, repGridLookupBKNummer, _CurrListofBuchungen)
    End Sub

    ''' <summary>
    ''' Lists are reloaded only when the dialog ends with OK.
    ''' </summary>
    Private Sub btnKStNeu_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKStNeu.ItemClick
        frmKStSpeichern.setFormKStText("Neue Kostenstelle")
        If frmKStSpeichern.ShowDialog() = DialogResult.OK Then reloadKStellen()
    End Sub
    ''' <summary>
    ''' Die Kostenstelle "Keine" wird weder geändert noch gelöscht.
    ''' </summary>
    Private Sub btnKStÄndern_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKStÄndern.ItemClick
        ' The focused row is handed to the dialog so it can prefill the fields. The default cost
        ' centre is refused before the dialog opens.
        If GridView4.RowCount = 0 OrElse isDefaultKStSelected("geändert") Then Exit Sub
        frmKStSpeichern.setFormKStText("Kostenstelle ändern", GridView4.GetFocusedDataRow)
        If frmKStSpeichern.ShowDialog() = DialogResult.OK Then reloadKStellen()
    End Sub
    ''' <summary>
    ''' ListOfKostenstelle.RemoveAt lehnt eine Kostenstelle ab, auf die sich Konten oder Buchungen beziehen.
    ''' </summary>
    Private Sub btnKStLöschen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnKStLöschen.ItemClick
        ' After confirmation, the focused row's index is passed to RemoveAt, and the lists are
        ' reloaded afterwards.
        If GridView4.RowCount = 0 OrElse isDefaultKStSelected("gelöscht") Then Exit Sub
        Dim row As DataRow = GridView4.GetFocusedDataRow
        Dim resultDialog As DialogResult = XtraMessageBox.Show(String.Format("Möchten Sie die Kostenstelle '{0}' löschen?", row("Name")), "Kostenstelle löschen", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

        If resultDialog = DialogResult.OK Then
            _CurrListOfKStellen.RemoveAt(_CurrListOfKStellen.getIndexOf(row))
            reloadKStellen()
        End If
    End Sub
    ''' <summary>
    ''' Returns True, after telling the user, when the focused cost centre is the default one by
    ''' Name and IDNummer. The vorgang word completes the sentence, for example "kann nicht gelöscht
    ''' werden".
    ''' </summary>
    Private Function isDefaultKStSelected(ByVal vorgang As String) As Boolean
        Dim row As DataRow = GridView4.GetFocusedDataRow
        If Kostenstelle.isDefaultKSt(row("Name").ToString, row("IDNummer").ToString) Then
            XtraMessageBox.Show(String.Format("Die Kostenstelle '{0}' kann nicht {1} werden.", Kostenstelle.DefaultKSt, vorgang), "Kostenstelle", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Refills the cost centre grid, then rebinds the name and IDNummer lookups of the booking
    ''' grid.
    ''' </summary>
    Private Sub reloadKStellen()
        ListOfKostenstelle.fillGridFromDT()
        _CurrListOfKStellen.loadGridLookupEdits(repGridLookupKStName, repGridLookupKStIDNummer)
    End Sub

#End Region

End Class
End Namespace
