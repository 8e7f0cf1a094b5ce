' Runs the main window of the cash book. A single GridControl1 is switched between one view per
' ribbon page, and each page loads its own data and keyboard shortcuts when selected. Leaving a
' page, or closing the form, first runs the save checks for pending booking lines or settings, and
' either can cancel the move. Booking edits collect in _TempListOfBuchungszeilen until "save all"
' merges them into _CurrListofBuchungen and _CurrListOfBelege and reloads the grid. The footer
' totals add the sums of those pending lines to the grid rows.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports System.Linq
Imports System.IO
Imports System.Threading
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout
Imports System.Windows.Forms
Imports DevExpress.Skins
Imports KassenbuchII.ListOfDatensatz
Imports KassenbuchII.Kassenbuch

Namespace KassenbuchII
Partial Public Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variablen"
    ''' <summary>
    ''' Buffer of new or changed booking lines not yet written. It is merged and emptied by
    ''' btnAlleSpeichern_ItemClick and emptied whenever the month or the "all bookings" mode
    ''' changes.
    ''' </summary>
    Private _TempListOfBuchungszeilen As New ListOfDatensatz
    ''' <summary>
    ''' Handle of the process started by the calculator button, kept so the next click can end it.
    ''' </summary>
    Private bu As Process
#End Region

#Region "Controls"
    ''' <summary>
    ''' Report viewer, made visible only while the reports page is selected.
    ''' </summary>
    Private _NewDV As New DocumentViewer
    Private _NewRibbonCtrl As New DocumentViewerRibbonController
    Private _StBAr As New RibbonStatusBar
#End Region

#Region "Konstruktor"
    Public Sub New()
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ' Bonus skins are registered before the designer code runs, so their names are available
        ' to the skin list and to a saved skin.
        DevExpress.Skins.SkinManager.Default.RegisterAssembly(GetType(DevExpress.UserSkins.BonusSkins).Assembly)
        InitializeComponent()
    End Sub
#End Region

#Region "Init und Close"
    Public Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The connection is opened before loadProcedures so that code runs against an open
        ' database.
        Datenbank.openConn()
        loadProcedures()
    End Sub

    Private Sub RibbonControl1_SelectedPageChanged(sender As Object, e As EventArgs) Handles RibbonControl1.SelectedPageChanged
        ' The page named here is the one just selected. Before another view is set, DataSource is
        ' cleared so the old page's data is detached before the new view takes over.
        Select Case RibbonControl1.SelectedPage.Name
            Case "rpBuchung"
                GridControl1.DataSource = Nothing
                GridControl1.MainView = GridView1
                setGrid()
                setFooter(0, 0)
                setShortcutsBuchung()
                ' Entering the booking page always starts in month mode rather than in the
                ' all-bookings view.
                resetAlleBuchungen()
            Case "rpKassenbuch"
                ListOfKassenbuch.fillGridFromDT()
                setShortcutsKB()
            Case "rpBuchungskonto"
                GridControl1.DataSource = Nothing
                GridControl1.MainView = GridView3
                ListOfKonto.fillGridFromDT()
                setShortcutsKonto()
            Case "rpKostenstelle"
                GridControl1.DataSource = Nothing
                GridControl1.MainView = GridView4
                ListOfKostenstelle.fillGridFromDT()
                setShortcutsKSt()
            Case "rpDatenbank"
                GridControl1.DataSource = Nothing
                GridControl1.MainView = GridView5
                Export.fillGridFromDT()
                setShortcutsDatenbank()
            Case "rpBerichte"
                _NewDV.Visible = True
                loadReportKBCombo(_CurrKB, _CurrListOfKB)
                loadReportBerichtsartCombo()

                ' A monthly overview uses the current booking month. Other report types span the
                ' whole range from start to end date of the chosen cash book.
                If cmbBerichtsart.EditValue.ToString = "Monatsübersicht" Then
                    setReportDate(getZeitraum)
                Else
                    setReportDate(getReportKB.Anfangsdatum, getReportKB.Enddatum)
                End If

                GridControl1.DataSource = Nothing
                GridControl1.MainView = GridView6
                setShortcutsBerichte()
            Case "rpEinstellungen"
                ' Entering settings starts with no unsaved changes and no pending password
                ' confirmation.
                btnEinstSpeichern.Enabled = False
                LayoutView1.Columns("ConfirmPasswort").OptionsColumn.AllowEdit = False
                GridControl1.DataSource = Nothing
                GridControl1.MainView = LayoutView1
                Geschäftsdaten.fillGridFromDT()
                ' The stored password is a hash, so the cell is filled with the plain password
                ' kept in memory.
                LayoutView1.SetRowCellValue(0, "Passwort", Geschäftsdaten.UnhashedPasswort)
                loadComboEinstSkins()
                setShortcutsEinst()
        End Select

        clearFilterAndFind()
    End Sub

    ''' <summary>
    ''' Runs while the old page is still selected. The check applies to the page being left, and
    ''' setting e.Cancel keeps the user on it.
    ''' </summary>
    Private Sub RibbonControl1_SelectedPageChanging(sender As Object, e As RibbonPageChangingEventArgs) Handles RibbonControl1.SelectedPageChanging
        Select Case True
            Case RibbonControl1.SelectedPage Is rpBuchung
                If checkToSaveBuchungszeilen() = False Then
                    e.Cancel = True
                End If
            Case RibbonControl1.SelectedPage Is rpEinstellungen
                If checkToSaveEinstellungen() = False Then
                    e.Cancel = True
                End If
            Case RibbonControl1.SelectedPage Is rpBerichte
                ' Leaving reports hides the viewer and its zoom item, which are shown only on that
                ' page.
                _NewDV.Visible = False
                stcZoomAndCurrReportPage.Visibility = BarItemVisibility.Never
        End Select
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Both pending-save checks run before the exit prompt, and either can cancel closing.
        If checkToSaveBuchungszeilen() = False Then
            e.Cancel = True
            Exit Sub
        End If

        If checkToSaveEinstellungen() = False Then
            e.Cancel = True
            Exit Sub
        End If

        Dim msg As String = "Möchten Sie das WELVALIX-Kassenbuch©  wirklich beenden?"

        ' With AllowFormClosing set, the form closes without asking.
        If Geschäftsdaten.AllowFormClosing = False AndAlso XtraMessageBox.Show(msg, "Programm beenden", System.Windows.Forms.MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
            setGrid()
            e.Cancel = True
        Else
            ' Lets focus leave controls with invalid input so that validation cannot block
            ' closing.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
            e.Cancel = False
            Datenbank.closeConn()
            saveFormAndLayoutSettings()
        End If
    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The license check runs on a background thread so the window stays responsive.
        ' IsBackground keeps that thread from holding the process open on exit.
        Dim thrgetLizenz As New Threading.Thread(AddressOf checkLicense)

        With thrgetLizenz
            .IsBackground = True
            .Start()
        End With

        checkForStartWizard()
    End Sub
#End Region

#Region "Event Handles"
    Private Sub GridView1_ShownEditor(sender As Object, e As EventArgs) Handles GridView1.ShownEditor
        Dim view = CType(sender, GridView)
        Select Case True
            ' Date editors get the spin handler. A GridLookUpEdit returns early and never gets the
            ' EditValueChanged handler, while all other editors, date editors included, do.
            Case view.ActiveEditor.EditorTypeName = "DateEdit"
                AddHandler CType(CType(sender, GridView).ActiveEditor, DateEdit).Spin, AddressOf dte_Spin
            Case view.ActiveEditor.EditorTypeName = "GridLookUpEdit"
                Exit Sub
        End Select

        AddHandler view.ActiveEditor.EditValueChanged, AddressOf Gridview1ActiveEditor_EditValueChanged
    End Sub

    Private Sub btnTaschenrechner_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnTaschenrechner.ItemClick
        ' The first click starts the calculator. Later clicks try to end that process, and if Kill
        ' throws, a new one is started instead.
        If bu Is Nothing Then
            bu = Process.Start("xcalc")
        Else
            Try
                bu.Kill()
            Catch ex As Exception
                bu = Process.Start("xcalc")
            End Try
        End If
    End Sub

    Private Sub btnLizenz_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnLizenz.ItemClick
        My.Forms.frmWzrdLizenz.ShowDialog()
    End Sub

    Private Sub btnKBHilfe_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnKBHilfe.ItemClick
        Dim appDir = My.Application.Info.DirectoryPath
        Dim nHelp = "Kassenbuch-Hilfe.pdf"

        ' Opens the help PDF at the page for the current ribbon page. If the file is absent,
        ' nothing happens.
        If IO.File.Exists(IO.Path.Combine(appDir, nHelp)) Then
            My.Forms.frmHilfePDF.PdfViewer1.DocumentFilePath = IO.Path.Combine(appDir, nHelp)

            Select Case RibbonControl1.SelectedPage.Name
                Case "rpBuchung"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 5
                Case "rpKassenbuch"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 12
                Case "rpBuchungskonto"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 14
                Case "rpKostenstelle"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 16
                Case "rpDatenbank"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 17
                Case "rpBerichte"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 19
                Case "rpEinstellungen"
                    My.Forms.frmHilfePDF.PdfViewer1.CurrentPageNumber = 24
            End Select

            My.Forms.frmHilfePDF.Show()
        End If
    End Sub

    Private Sub btnFernwartung_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnFernwartung.ItemClick
        Dim appDir = My.Application.Info.DirectoryPath
        Dim nHelp = "Fernwartung.exe"

        If IO.File.Exists(IO.Path.Combine(appDir, nHelp)) Then
            Process.Start(IO.Path.Combine(appDir, nHelp))
        End If
    End Sub

    Private Sub btnAboutKB_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnAboutKB.ItemClick
        My.Forms.frmÜberKB.ShowDialog()
    End Sub

    Private Sub btnResetAnsicht_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnResetAnsicht.ItemClick
        ' Converts the zero-based page index to one-based, so the third page passes 3.
        Dim i = RibbonControl1.Pages.IndexOf(RibbonControl1.SelectedPage) + 1
        resetFormAndLayoutSettings(i)
    End Sub

    Private Sub btnBeenden_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnBeenden.ItemClick
        Me.Close()
    End Sub

    Private Sub btnNeueBZ_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnNeueBZ.ItemClick
        ' A new row is added only on an editable month view with an existing cash book, and only
        ' if no invalid new row is already open.
        If isEditable(GridView1) AndAlso checkIfKassenbuchExists() Then
            If checkIfInvalidNewRowExists() Then
                showMessForNoNewBSatz()
            Else
                GridView1.AddNewRow()
                Dim focRow = GridView1.FocusedRowHandle

                ' The proposed voucher number comes from the pending lines and the current cash
                ' book.
                Dim BNR = _TempListOfBuchungszeilen.nextKBBelegNr(_CurrKB)

                ' Builds the voucher-number choices, padded to LängeBelegnummer digits. With a
                ' length of 4 and BNR = 12 the list is "0012", "0011", "0000". If BNR is the start
                ' number, or the grid holds at most the new row, the previous number is left out.
                If BNR = _CurrKB.Startnummer OrElse GridView1.RowCount <= 1 Then
                    repItemBelegNr.Items.Clear()
                    repItemBelegNr.Items.Add(BNR.ToString("d" & _CurrKB.LängeBelegnummer))
                    repItemBelegNr.Items.Add(CInt(0).ToString("d" & _CurrKB.LängeBelegnummer))
                Else
                    repItemBelegNr.Items.Clear()
                    repItemBelegNr.Items.Add(BNR.ToString("d" & _CurrKB.LängeBelegnummer))
                    repItemBelegNr.Items.Add((BNR - 1).ToString("d" & _CurrKB.LängeBelegnummer))
                    repItemBelegNr.Items.Add(CInt(0).ToString("d" & _CurrKB.LängeBelegnummer))
                End If

                setBuchungsUndBelegdatum(focRow)
                GridView1.SetRowCellValue(focRow, "KBBelegnummer", BNR)
                ' The defaults "Keine" and cost centre 1 mean a new row passes the row checks
                ' before the user picks any values.
                GridView1.SetRowCellValue(focRow, "Name", "Keine")
                GridView1.SetRowCellValue(focRow, "IDNummer", "Keine")
                GridView1.SetRowCellValue(focRow, "KStNummer", 1)
            End If
        End If
    End Sub

    Private Sub btnAlleSpeichern_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnAlleSpeichern.ItemClick
        ' Saving is skipped entirely when no line is pending.
        If _TempListOfBuchungszeilen.Count <> 0 Then

            If GridView1.ActiveEditor IsNot Nothing Then
                If GridView1.ActiveEditor.EditorTypeName = "GridLookUpEdit" Then
                    ' A lookup editor's selection is posted first so the pending line holds the
                    ' chosen value.
                    GridView1.PostEditor()
                End If
            End If

            ' Invalid input blocks saving only when the focused row already has a numeric
            ' Buchungsnummer, that is, a row that was saved before.
            If Not GridControl1.MainView.ValidateEditor() AndAlso IsNumeric(GridView1.GetFocusedDataRow()("Buchungsnummer")) Then
                XtraMessageBox.Show("Ihre Eingaben konnten nicht gespeichert werden." & vbNewLine & "Bitte überprüfen Sie Ihre Eingaben, indem Sie den Mauszeiger auf die roten Fehlersymbole bewegen.", "Fehlermeldung", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The focused row and selected index are captured before setGrid reloads the view.
            Dim focusedRow = GridView1.GetFocusedDataRow()
            Dim ix = GridView1.GetSelectedRows()(0)

            For Each bz In _TempListOfBuchungszeilen
                Select Case True
                    ' New lines are added to the bookings, which also receives the voucher list.
                    ' Existing lines are replaced at their index in both the voucher list and the
                    ' booking list.
                    Case bz.isNewBuchungszeile
                        _CurrListofBuchungen.Add(bz, _CurrListOfBelege)
                    Case bz.isExistingBuchungszeile
                        Dim i_bel = _CurrListOfBelege.getIndexOf(bz)
                        _CurrListOfBelege.updateAt(i_bel, bz)

                        Dim i_bu = _CurrListofBuchungen.getIndexOf(bz)
                        _CurrListofBuchungen.updateAt(i_bu, bz)
                End Select
            Next

            _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)
            setGrid()
            setFooter(0, 0)

            ' If the focused row had no Buchungsnummer, it is recreated as a new row with the
            ' captured values, so input still in progress survives the reload.
            If IsDBNull(focusedRow("Buchungsnummer")) Then
                GridView1.AddNewRow()
                focusedRow.copyValuesToNewRow(GridView1.FocusedRowHandle, GridView1)
            End If

            ' Lookup lists are rebuilt from the updated bookings before focus returns to the old
            ' row index.
            _CurrListOfKontos.loadGridLookUpEdits(repGridLookupBez, repGridLookupBKNummer, _CurrListofBuchungen)
            setFocusOnRow(ix)
        End If
    End Sub

    Private Sub chkAlleBuchungen_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles chkAlleBuchungen.CheckedChanged
        ' Switching to all bookings first requires pending lines to be saved or discarded. It then
        ' shows the cash book's full list read-only and greys the month editor to mark that the
        ' month filter is off.
        If chkAlleBuchungen.Checked Then
            If checkToSaveBuchungszeilen() Then
                _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)

                If _CurrKB IsNot Nothing Then
                    ListOfBuchung.fillGridFromDT(_CurrKB.KBNummer)
                    GridView1.OptionsBehavior.Editable = False
                    repItemDteBuchungenImMonat.Appearance.BackColor = Color.LightGray
                    setFocusOnRow()
                    setFooter(0, 0)
                End If
            End If
        Else
            setGrid()
            setFooter(0, 0)
            repItemDteBuchungenImMonat.Appearance.BackColor = Color.Empty
        End If
    End Sub

    Private Sub btnAbschließen_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnAbschließen.ItemClick
        If _CurrKB IsNot Nothing Then
            If isEditable(GridView1) Then
                ' The month-closing wizard opens only when the current month has vouchers and
                ' pending lines are settled.
                If _CurrListOfBelege.getNumberOfBelegeInMonth(getZeitraum) > 0 Then
                    If checkToSaveBuchungszeilen() Then
                        My.Forms.frmWzrdMonatsabschluss.ShowDialog()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub btnAbschließenRückgängig_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnAbschließenRückgängig.ItemClick
        ' Undoing applies only to a closed month, whose view is read-only, and only when it has
        ' rows. The dialog defaults to No.
        If isEditable(GridView1) = False And GridView1.RowCount <> 0 Then
            Dim result As DialogResult = XtraMessageBox.Show(String.Format("Möchten Sie den Monatsabschluss {0} {1} für das Kassenbuch" & vbNewLine & "'{2}' rückgängig machen?", MonthName(getZeitraum.Month, False), getZeitraum.Year, _CurrKB.Name), "Monatsabschluss", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If result = System.Windows.Forms.DialogResult.Yes Then
                _CurrListOfBelege.abschließen(getZeitraum, False)
                setGrid()
            End If
        End If
    End Sub

    Private Sub btnDateLeft_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnDateLeft.ItemClick
        If dteBelegzeitraum.EditValue IsNot Nothing Then
            ' Moving back is allowed while the day before the period date is not earlier than the
            ' cash book's start date.
            If CType(dteBelegzeitraum.EditValue, Date).AddDays(-1) >= _CurrKB.Anfangsdatum Then
                If checkToSaveBuchungszeilen() Then
                    ' Pending lines are discarded after checkToSaveBuchungszeilen has let the user
                    ' save them, and the grid reloads for the new month.
                    dteBelegzeitraum.EditValue = CType(dteBelegzeitraum.EditValue, Date).AddMonths(-1)
                    setGrid()
                    _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)
                    resetAlleBuchungen()
                    setFooter(0, 0)
                End If
            End If
        End If
    End Sub

    Private Sub btnDateRight_ItemClick(sender As Object, e As ItemClickEventArgs) Handles btnDateRight.ItemClick
        If dteBelegzeitraum.EditValue IsNot Nothing Then
            ' Moving forward is allowed only while the date one month ahead does not pass the cash
            ' book's end date.
            If CType(dteBelegzeitraum.EditValue, Date).AddMonths(1) <= _CurrKB.Enddatum Then
                If checkToSaveBuchungszeilen() Then
                    dteBelegzeitraum.EditValue = CType(dteBelegzeitraum.EditValue, Date).AddMonths(1)
                    setGrid()
                    _TempListOfBuchungszeilen.Clear(btnAlleSpeichern)
                    resetAlleBuchungen()
                    setFooter(0, 0)
                End If
            End If
        End If
    End Sub

    Private Sub GridView1_CustomSummaryCalculate(sender As Object, e As DevExpress.Data.CustomSummaryEventArgs) Handles GridView1.CustomSummaryCalculate
        ' The summary item's Tag picks the total: 1 to 4 map to _SumEin, _SumAus, _SumUm and
        ' _SumVor, and to index 0 to 3 of newBzSum.
        Dim st As Integer = Convert.ToInt32(DirectCast(e.Item, DevExpress.XtraGrid.GridSummaryItem).Tag)
        Dim gv1 = CType(sender, GridView)

        If e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Start Then
            ' The four totals are form fields shared across the summary passes, so each pass
            ' starts from zero.
            _SumEin = 0
            _SumAus = 0
            _SumUm = 0
            _SumVor = 0
        End If

        If e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Calculate Then
            Dim deleted As Boolean

            ' A row whose Geloescht value is null counts as deleted and is left out of the grid
            ' totals.
            If IsDBNull(gv1.GetRowCellValue(e.RowHandle, "Geloescht")) Then
                deleted = True
            Else
                deleted = CBool(gv1.GetRowCellValue(e.RowHandle, "Geloescht"))
            End If

            Select Case st
                Case 1
                    If deleted Then Exit Select
                    _SumEin += Convert.ToDouble(e.FieldValue)
                Case 2
                    If deleted Then Exit Select
                    _SumAus += Convert.ToDouble(e.FieldValue)
                Case 3
                    If deleted Then Exit Select
                    _SumUm += Convert.ToDouble(e.FieldValue)
                Case 4
                    If deleted Then Exit Select
                    _SumVor += Convert.ToDouble(e.FieldValue)
            End Select
        End If

        If e.SummaryProcess = DevExpress.Data.CustomSummaryProcess.Finalize Then
            ' The pending lines' sums are added at Finalize. For tag 2, a grid total of 100 plus a
            ' pending 20 gives 120.
            Dim newBzSum = SumsForNewRows(_TempListOfBuchungszeilen)

            Select Case st
                Case 1
                    e.TotalValue = _SumEin + newBzSum(0)
                Case 2
                    e.TotalValue = _SumAus + newBzSum(1)
                Case 3
                    e.TotalValue = _SumUm + newBzSum(2)
                Case 4
                    e.TotalValue = _SumVor + newBzSum(3)
            End Select
        End If
    End Sub

    Private Sub GridControl1_ProcessGridKey(sender As Object, e As KeyEventArgs) Handles GridControl1.ProcessGridKey
        If GridControl1.FocusedView Is GridView1 Then
            If e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Enter Then
                ' Tab on an empty booking grid creates the first row.
                If GridView1.RowCount = 0 AndAlso e.KeyCode = Keys.Tab Then
                    btnNeueBZ.PerformClick()
                    Exit Sub
                End If

                If GridView1.FocusedColumn Is GridView1.Columns("Ausgabe") Then
                    Dim focRow = GridView1.FocusedRowHandle
                    Dim newRow = GridView1.GetDataRow(focRow)

                    If e.KeyCode = Keys.Tab Then
                        ' Tab from the Ausgabe column of the last row adds a new row. If that row
                        ' is new and has a date outside the cash book and month, or fails the
                        ' booking constraints, the user gets a message and no row is added.
                        If GridView1.IsLastRow Then
                            If newRow.isNewBuchungszeile Then
                                If newRow.hasValidDate(_CurrKB, getZeitraum) = False OrElse Buchung.checkConstraints(newRow) = False Then
                                    showMessForNoNewBSatz()
                                    Exit Sub
                                End If
                            End If
                        End If

                        If GridView1.IsLastRow Then btnNeueBZ.PerformClick()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
End Namespace
