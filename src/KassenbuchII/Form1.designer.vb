Namespace KassenbuchII
Partial Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim StyleFormatCondition3 As DevExpress.XtraGrid.StyleFormatCondition = New DevExpress.XtraGrid.StyleFormatCondition()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.btnNeueBZ = New DevExpress.XtraBars.BarButtonItem()
        Me.dteBelegzeitraum = New DevExpress.XtraBars.BarEditItem()
        Me.repItemDteBuchungenImMonat = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.btnKontoanlegen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKontoändern = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDBImportieren = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDBExportieren = New DevExpress.XtraBars.BarButtonItem()
        Me.cmbKassenbuch = New DevExpress.XtraBars.BarEditItem()
        Me.repItemKassenbuch = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.btnDateLeft = New DevExpress.XtraBars.BarButtonItem()
        Me.btnDateRight = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKontolöschen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKBanlegen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKBLöschen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKBÄndern = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAbschließen = New DevExpress.XtraBars.BarButtonItem()
        Me.btnTaschenrechner = New DevExpress.XtraBars.BarButtonItem()
        Me.btnLizenz = New DevExpress.XtraBars.BarButtonItem()
        Me.btnBeenden = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAbschließenRückgängig = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAlleSpeichern = New DevExpress.XtraBars.BarButtonItem()
        Me.cmbReportKB = New DevExpress.XtraBars.BarEditItem()
        Me.repItemCmbReportKB = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.dteReportVon = New DevExpress.XtraBars.BarEditItem()
        Me.repItemDteReportVon = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.btnKStNeu = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKStÄndern = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKStLöschen = New DevExpress.XtraBars.BarButtonItem()
        Me.dteReportBis = New DevExpress.XtraBars.BarEditItem()
        Me.repItemDteReportBis = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.cmbBerichtsart = New DevExpress.XtraBars.BarEditItem()
        Me.repItemBerichtsart = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.stcGeschäftsdaten = New DevExpress.XtraBars.BarStaticItem()
        Me.btnEinstSpeichern = New DevExpress.XtraBars.BarButtonItem()
        Me.btnHilfe = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenuHelpBtn = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.btnKBHilfe = New DevExpress.XtraBars.BarButtonItem()
        Me.btnFernwartung = New DevExpress.XtraBars.BarButtonItem()
        Me.btnAboutKB = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKBFilter = New DevExpress.XtraBars.BarButtonItem()
        Me.btnKBFind = New DevExpress.XtraBars.BarButtonItem()
        Me.chkAlleBuchungen = New DevExpress.XtraBars.BarCheckItem()
        Me.btnResetAnsicht = New DevExpress.XtraBars.BarButtonItem()
        Me.stcZoomAndCurrReportPage = New DevExpress.XtraBars.BarStaticItem()
        Me.btnUpdateMWSTSatz = New DevExpress.XtraBars.BarButtonItem()
        Me.rpBuchung = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup3 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup19 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup4 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup6 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpKassenbuch = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup10 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup2 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup14 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpBuchungskonto = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup13 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup20 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup15 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpKostenstelle = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup7 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup21 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup16 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpDatenbank = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup11 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup22 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup17 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpBerichte = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup5 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.rpEinstellungen = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup12 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup18 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemDateEdit14 = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemTextEdit6 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RibbonStatusBar1 = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem9 = New DevExpress.XtraBars.BarEditItem()
        Me.BarEditItem10 = New DevExpress.XtraBars.BarEditItem()
        Me.RibbonPageGroup8 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroup9 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItem25 = New DevExpress.XtraBars.BarButtonItem()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn0 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repDateEditBuchungsdatum = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repItemBelegNr = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repDateEditBelegtag = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGridLookupBez = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.repGridLookUpEditBezView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGridLookupBKNummer = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.repGridLookUpEditBKNummerView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repItemSteuersatz = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.GridColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGridLookupKStName = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.repGridLookUpEditKStNameView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repGridLookupKStIDNummer = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.repGridLookUpEditKStIDNummerView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn10 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn11 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn12 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn13 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repItemAbgeschlossen = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumn14 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn15 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn16 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn17 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.repItemExportBemerkungen = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.repItemEinstAutoSaveInterval = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.repItemEinstConfirmPasswort = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstPasswort = New DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit()
        Me.repItemEinstName = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstGF = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstSteuerNr = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstUmstID = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstTelefon = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstStrasse = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstOrt = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.repItemEinstSkins = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.repItemBKontoNr = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.KBColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn8 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KBColumn9 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.KontoColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn5 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KontoColumn7 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.KStColumn01 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KStColumn02 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.KStColumn03 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView5 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ExportColumn00 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExportColumn01 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExportColumn02 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExportColumn03 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExportColumn04 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridView6 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ReportColumn01 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LayoutView1 = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.LayoutViewColumn1 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn10 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn2 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn3 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn2 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn4 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn11 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn5 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn3 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn6 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn4 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn7 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn5 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn8 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn6 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn9 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn7 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn10 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn8 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn11 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn9 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn12 = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.layoutViewField_LayoutViewColumn12 = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewCard1 = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        Me.item1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.item2 = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.rpBuchungAbschliessen = New DevExpress.XtraBars.BarButtonItem()
        Me.TimerAutoSave = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteBuchungenImMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteBuchungenImMonat.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemKassenbuch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemCmbReportKB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteReportVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteReportVon.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteReportBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemDteReportBis.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemBerichtsart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuHelpBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEdit14.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditBuchungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditBuchungsdatum.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemBelegNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditBelegtag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repDateEditBelegtag.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookupBez, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookUpEditBezView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookupBKNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookUpEditBKNummerView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemSteuersatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookupKStName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookUpEditKStNameView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookupKStIDNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repGridLookUpEditKStIDNummerView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemAbgeschlossen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemExportBemerkungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstAutoSaveInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstConfirmPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstGF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstSteuerNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstUmstID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemEinstSkins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.repItemBKontoNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutViewField_LayoutViewColumn12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.item2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ApplicationCaption = "654432154654"
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.btnNeueBZ, Me.dteBelegzeitraum, Me.btnKontoanlegen, Me.btnKontoändern, Me.btnDBImportieren, Me.btnDBExportieren, Me.cmbKassenbuch, Me.btnDateLeft, Me.btnDateRight, Me.btnKontolöschen, Me.btnKBanlegen, Me.btnKBLöschen, Me.btnKBÄndern, Me.btnAbschließen, Me.btnTaschenrechner, Me.btnLizenz, Me.btnBeenden, Me.btnAbschließenRückgängig, Me.btnAlleSpeichern, Me.cmbReportKB, Me.dteReportVon, Me.btnKStNeu, Me.btnKStÄndern, Me.btnKStLöschen, Me.dteReportBis, Me.cmbBerichtsart, Me.stcGeschäftsdaten, Me.btnEinstSpeichern, Me.btnHilfe, Me.btnKBHilfe, Me.btnAboutKB, Me.btnKBFilter, Me.btnKBFind, Me.chkAlleBuchungen, Me.btnResetAnsicht, Me.stcZoomAndCurrReportPage, Me.btnUpdateMWSTSatz, Me.btnFernwartung})
        Me.RibbonControl1.Location = New System.Drawing.Point(0, 0)
        Me.RibbonControl1.MaxItemId = 2
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.rpBuchung, Me.rpKassenbuch, Me.rpBuchungskonto, Me.rpKostenstelle, Me.rpDatenbank, Me.rpBerichte, Me.rpEinstellungen})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repItemDteBuchungenImMonat, Me.RepositoryItemDateEdit14, Me.RepositoryItemTextEdit1, Me.repItemCmbReportKB, Me.repItemDteReportVon, Me.repItemKassenbuch, Me.repItemDteReportBis, Me.repItemBerichtsart, Me.RepositoryItemTextEdit6})
        Me.RibbonControl1.ShowPageHeadersMode = DevExpress.XtraBars.Ribbon.ShowPageHeadersMode.ShowOnMultiplePages
        Me.RibbonControl1.Size = New System.Drawing.Size(1264, 117)
        Me.RibbonControl1.StatusBar = Me.RibbonStatusBar1
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        '
        'btnNeueBZ
        '
        Me.btnNeueBZ.Caption = "Neue" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Buchungszeile"
        Me.btnNeueBZ.Glyph = CType(resources.GetObject("btnNeueBZ.Glyph"), System.Drawing.Image)
        Me.btnNeueBZ.Id = 18
        Me.btnNeueBZ.LargeGlyph = CType(resources.GetObject("btnNeueBZ.LargeGlyph"), System.Drawing.Image)
        Me.btnNeueBZ.Name = "btnNeueBZ"
        Me.btnNeueBZ.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'dteBelegzeitraum
        '
        Me.dteBelegzeitraum.Edit = Me.repItemDteBuchungenImMonat
        Me.dteBelegzeitraum.Id = 43
        Me.dteBelegzeitraum.Name = "dteBelegzeitraum"
        ToolTipTitleItem1.Text = "Belegzeitraum"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Angezeigt werden alle Buchungen mit Belegdatum im ausgewählten Monat"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.dteBelegzeitraum.SuperTip = SuperToolTip1
        Me.dteBelegzeitraum.Width = 90
        '
        'repItemDteBuchungenImMonat
        '
        Me.repItemDteBuchungenImMonat.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(8, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.repItemDteBuchungenImMonat.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemDteBuchungenImMonat.Name = "repItemDteBuchungenImMonat"
        '
        'btnKontoanlegen
        '
        Me.btnKontoanlegen.Caption = "  Neu  "
        Me.btnKontoanlegen.Glyph = CType(resources.GetObject("btnKontoanlegen.Glyph"), System.Drawing.Image)
        Me.btnKontoanlegen.Id = 46
        Me.btnKontoanlegen.LargeGlyph = CType(resources.GetObject("btnKontoanlegen.LargeGlyph"), System.Drawing.Image)
        Me.btnKontoanlegen.Name = "btnKontoanlegen"
        Me.btnKontoanlegen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKontoändern
        '
        Me.btnKontoändern.Caption = "Ändern"
        Me.btnKontoändern.Glyph = CType(resources.GetObject("btnKontoändern.Glyph"), System.Drawing.Image)
        Me.btnKontoändern.Id = 84
        Me.btnKontoändern.LargeGlyph = CType(resources.GetObject("btnKontoändern.LargeGlyph"), System.Drawing.Image)
        Me.btnKontoändern.Name = "btnKontoändern"
        Me.btnKontoändern.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnDBImportieren
        '
        Me.btnDBImportieren.Caption = "Importieren"
        Me.btnDBImportieren.Id = 88
        Me.btnDBImportieren.LargeGlyph = CType(resources.GetObject("btnDBImportieren.LargeGlyph"), System.Drawing.Image)
        Me.btnDBImportieren.Name = "btnDBImportieren"
        Me.btnDBImportieren.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnDBExportieren
        '
        Me.btnDBExportieren.Caption = "Exportieren"
        Me.btnDBExportieren.Id = 89
        Me.btnDBExportieren.LargeGlyph = CType(resources.GetObject("btnDBExportieren.LargeGlyph"), System.Drawing.Image)
        Me.btnDBExportieren.Name = "btnDBExportieren"
        Me.btnDBExportieren.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'cmbKassenbuch
        '
        Me.cmbKassenbuch.Caption = "Kassenbuch:"
        Me.cmbKassenbuch.CaptionAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.cmbKassenbuch.Edit = Me.repItemKassenbuch
        Me.cmbKassenbuch.Id = 132
        Me.cmbKassenbuch.Name = "cmbKassenbuch"
        ToolTipTitleItem2.Text = "Kassenbuch"
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = "Das aktuell ausgewählte Kassenbuch, dessen Buchungen angezeigt werden"
        SuperToolTip2.Items.Add(ToolTipTitleItem2)
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.cmbKassenbuch.SuperTip = SuperToolTip2
        Me.cmbKassenbuch.Width = 225
        '
        'repItemKassenbuch
        '
        Me.repItemKassenbuch.AutoHeight = False
        Me.repItemKassenbuch.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemKassenbuch.Name = "repItemKassenbuch"
        '
        'btnDateLeft
        '
        Me.btnDateLeft.Caption = "Zurück"
        Me.btnDateLeft.Glyph = CType(resources.GetObject("btnDateLeft.Glyph"), System.Drawing.Image)
        Me.btnDateLeft.Id = 136
        Me.btnDateLeft.LargeGlyph = CType(resources.GetObject("btnDateLeft.LargeGlyph"), System.Drawing.Image)
        Me.btnDateLeft.Name = "btnDateLeft"
        Me.btnDateLeft.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.SmallWithText
        ToolTipTitleItem3.Text = "Zurück (Strg+←)"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "Zeigt alle Buchungen mit Belegdatum im vorherigen Monat"
        SuperToolTip3.Items.Add(ToolTipTitleItem3)
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.btnDateLeft.SuperTip = SuperToolTip3
        '
        'btnDateRight
        '
        Me.btnDateRight.Caption = "Vor    "
        Me.btnDateRight.Glyph = CType(resources.GetObject("btnDateRight.Glyph"), System.Drawing.Image)
        Me.btnDateRight.Id = 137
        Me.btnDateRight.Name = "btnDateRight"
        ToolTipTitleItem4.Text = "Vor (Strg+→)"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Zeigt alle Buchungen mit Belegdatum im nächsten Monat"
        SuperToolTip4.Items.Add(ToolTipTitleItem4)
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.btnDateRight.SuperTip = SuperToolTip4
        '
        'btnKontolöschen
        '
        Me.btnKontolöschen.Caption = "Löschen"
        Me.btnKontolöschen.Glyph = CType(resources.GetObject("btnKontolöschen.Glyph"), System.Drawing.Image)
        Me.btnKontolöschen.Id = 138
        Me.btnKontolöschen.LargeGlyph = CType(resources.GetObject("btnKontolöschen.LargeGlyph"), System.Drawing.Image)
        Me.btnKontolöschen.Name = "btnKontolöschen"
        Me.btnKontolöschen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKBanlegen
        '
        Me.btnKBanlegen.Caption = "  Neu  "
        Me.btnKBanlegen.Glyph = CType(resources.GetObject("btnKBanlegen.Glyph"), System.Drawing.Image)
        Me.btnKBanlegen.Id = 143
        Me.btnKBanlegen.LargeGlyph = CType(resources.GetObject("btnKBanlegen.LargeGlyph"), System.Drawing.Image)
        Me.btnKBanlegen.Name = "btnKBanlegen"
        Me.btnKBanlegen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKBLöschen
        '
        Me.btnKBLöschen.Caption = "Löschen"
        Me.btnKBLöschen.Glyph = CType(resources.GetObject("btnKBLöschen.Glyph"), System.Drawing.Image)
        Me.btnKBLöschen.Id = 144
        Me.btnKBLöschen.LargeGlyph = CType(resources.GetObject("btnKBLöschen.LargeGlyph"), System.Drawing.Image)
        Me.btnKBLöschen.Name = "btnKBLöschen"
        Me.btnKBLöschen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKBÄndern
        '
        Me.btnKBÄndern.Caption = "Ändern"
        Me.btnKBÄndern.Glyph = CType(resources.GetObject("btnKBÄndern.Glyph"), System.Drawing.Image)
        Me.btnKBÄndern.Id = 145
        Me.btnKBÄndern.LargeGlyph = CType(resources.GetObject("btnKBÄndern.LargeGlyph"), System.Drawing.Image)
        Me.btnKBÄndern.Name = "btnKBÄndern"
        Me.btnKBÄndern.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnAbschließen
        '
        Me.btnAbschließen.Caption = "Monats- abschluss"
        Me.btnAbschließen.Id = 148
        Me.btnAbschließen.LargeGlyph = CType(resources.GetObject("btnAbschließen.LargeGlyph"), System.Drawing.Image)
        Me.btnAbschließen.Name = "btnAbschließen"
        Me.btnAbschließen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        ToolTipTitleItem5.Text = "Monatsabschluss (Strg+M)"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Startet den Assistenten zur Durchführung des Monatsabschlusses."
        SuperToolTip5.Items.Add(ToolTipTitleItem5)
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.btnAbschließen.SuperTip = SuperToolTip5
        '
        'btnTaschenrechner
        '
        Me.btnTaschenrechner.Caption = "Taschen- rechner"
        Me.btnTaschenrechner.Id = 150
        Me.btnTaschenrechner.LargeGlyph = CType(resources.GetObject("btnTaschenrechner.LargeGlyph"), System.Drawing.Image)
        Me.btnTaschenrechner.Name = "btnTaschenrechner"
        Me.btnTaschenrechner.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        ToolTipTitleItem6.Text = "Taschenrechner (Strg+T)"
        SuperToolTip6.Items.Add(ToolTipTitleItem6)
        Me.btnTaschenrechner.SuperTip = SuperToolTip6
        '
        'btnLizenz
        '
        Me.btnLizenz.Caption = "Lizenzierung"
        Me.btnLizenz.Glyph = CType(resources.GetObject("btnLizenz.Glyph"), System.Drawing.Image)
        Me.btnLizenz.Id = 151
        Me.btnLizenz.LargeGlyph = CType(resources.GetObject("btnLizenz.LargeGlyph"), System.Drawing.Image)
        Me.btnLizenz.Name = "btnLizenz"
        Me.btnLizenz.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        ToolTipTitleItem7.Text = "Lizenzierung"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Ruft den Assistenten zur Lizenzierung auf."
        SuperToolTip7.Items.Add(ToolTipTitleItem7)
        SuperToolTip7.Items.Add(ToolTipItem6)
        Me.btnLizenz.SuperTip = SuperToolTip7
        '
        'btnBeenden
        '
        Me.btnBeenden.Caption = "Beenden"
        Me.btnBeenden.Glyph = CType(resources.GetObject("btnBeenden.Glyph"), System.Drawing.Image)
        Me.btnBeenden.Id = 152
        Me.btnBeenden.LargeGlyph = CType(resources.GetObject("btnBeenden.LargeGlyph"), System.Drawing.Image)
        Me.btnBeenden.Name = "btnBeenden"
        Me.btnBeenden.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnAbschließenRückgängig
        '
        Me.btnAbschließenRückgängig.Caption = "Abschluss rückgängig"
        Me.btnAbschließenRückgängig.Id = 153
        Me.btnAbschließenRückgängig.LargeGlyph = CType(resources.GetObject("btnAbschließenRückgängig.LargeGlyph"), System.Drawing.Image)
        Me.btnAbschließenRückgängig.Name = "btnAbschließenRückgängig"
        Me.btnAbschließenRückgängig.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnAlleSpeichern
        '
        Me.btnAlleSpeichern.Caption = "  Alle  speichern"
        Me.btnAlleSpeichern.Enabled = False
        Me.btnAlleSpeichern.Glyph = CType(resources.GetObject("btnAlleSpeichern.Glyph"), System.Drawing.Image)
        Me.btnAlleSpeichern.Id = 154
        Me.btnAlleSpeichern.LargeGlyph = CType(resources.GetObject("btnAlleSpeichern.LargeGlyph"), System.Drawing.Image)
        Me.btnAlleSpeichern.Name = "btnAlleSpeichern"
        Me.btnAlleSpeichern.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'cmbReportKB
        '
        Me.cmbReportKB.Caption = "Kassenbuch:"
        Me.cmbReportKB.Edit = Me.repItemCmbReportKB
        Me.cmbReportKB.Id = 156
        Me.cmbReportKB.Name = "cmbReportKB"
        Me.cmbReportKB.Width = 225
        '
        'repItemCmbReportKB
        '
        Me.repItemCmbReportKB.AutoHeight = False
        Me.repItemCmbReportKB.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemCmbReportKB.Name = "repItemCmbReportKB"
        '
        'dteReportVon
        '
        Me.dteReportVon.Caption = "von:"
        Me.dteReportVon.Edit = Me.repItemDteReportVon
        Me.dteReportVon.Id = 158
        Me.dteReportVon.Name = "dteReportVon"
        Me.dteReportVon.Width = 90
        '
        'repItemDteReportVon
        '
        Me.repItemDteReportVon.AutoHeight = False
        Me.repItemDteReportVon.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemDteReportVon.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemDteReportVon.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.repItemDteReportVon.Name = "repItemDteReportVon"
        '
        'btnKStNeu
        '
        Me.btnKStNeu.Caption = "  Neu  "
        Me.btnKStNeu.Glyph = CType(resources.GetObject("btnKStNeu.Glyph"), System.Drawing.Image)
        Me.btnKStNeu.Id = 160
        Me.btnKStNeu.LargeGlyph = CType(resources.GetObject("btnKStNeu.LargeGlyph"), System.Drawing.Image)
        Me.btnKStNeu.Name = "btnKStNeu"
        Me.btnKStNeu.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKStÄndern
        '
        Me.btnKStÄndern.Caption = "Ändern"
        Me.btnKStÄndern.Glyph = CType(resources.GetObject("btnKStÄndern.Glyph"), System.Drawing.Image)
        Me.btnKStÄndern.Id = 163
        Me.btnKStÄndern.LargeGlyph = CType(resources.GetObject("btnKStÄndern.LargeGlyph"), System.Drawing.Image)
        Me.btnKStÄndern.Name = "btnKStÄndern"
        Me.btnKStÄndern.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKStLöschen
        '
        Me.btnKStLöschen.Caption = "Löschen"
        Me.btnKStLöschen.Glyph = CType(resources.GetObject("btnKStLöschen.Glyph"), System.Drawing.Image)
        Me.btnKStLöschen.Id = 164
        Me.btnKStLöschen.LargeGlyph = CType(resources.GetObject("btnKStLöschen.LargeGlyph"), System.Drawing.Image)
        Me.btnKStLöschen.Name = "btnKStLöschen"
        Me.btnKStLöschen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'dteReportBis
        '
        Me.dteReportBis.Caption = "bis:  "
        Me.dteReportBis.Edit = Me.repItemDteReportBis
        Me.dteReportBis.Id = 167
        Me.dteReportBis.Name = "dteReportBis"
        Me.dteReportBis.Width = 90
        '
        'repItemDteReportBis
        '
        Me.repItemDteReportBis.AutoHeight = False
        Me.repItemDteReportBis.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemDteReportBis.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemDteReportBis.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.repItemDteReportBis.Name = "repItemDteReportBis"
        '
        'cmbBerichtsart
        '
        Me.cmbBerichtsart.Caption = "Berichtsart:  "
        Me.cmbBerichtsart.Edit = Me.repItemBerichtsart
        Me.cmbBerichtsart.Id = 171
        Me.cmbBerichtsart.Name = "cmbBerichtsart"
        Me.cmbBerichtsart.Width = 225
        '
        'repItemBerichtsart
        '
        Me.repItemBerichtsart.AutoHeight = False
        Me.repItemBerichtsart.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemBerichtsart.Name = "repItemBerichtsart"
        '
        'stcGeschäftsdaten
        '
        Me.stcGeschäftsdaten.Caption = "GeschäftsdatenItem"
        Me.stcGeschäftsdaten.Id = 13
        Me.stcGeschäftsdaten.Name = "stcGeschäftsdaten"
        Me.stcGeschäftsdaten.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'btnEinstSpeichern
        '
        Me.btnEinstSpeichern.Caption = "Speichern"
        Me.btnEinstSpeichern.Glyph = CType(resources.GetObject("btnEinstSpeichern.Glyph"), System.Drawing.Image)
        Me.btnEinstSpeichern.Id = 16
        Me.btnEinstSpeichern.LargeGlyph = CType(resources.GetObject("btnEinstSpeichern.LargeGlyph"), System.Drawing.Image)
        Me.btnEinstSpeichern.Name = "btnEinstSpeichern"
        Me.btnEinstSpeichern.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnHilfe
        '
        Me.btnHilfe.ActAsDropDown = True
        Me.btnHilfe.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.btnHilfe.Caption = "Hilfe"
        Me.btnHilfe.DropDownControl = Me.PopupMenuHelpBtn
        Me.btnHilfe.Id = 20
        Me.btnHilfe.LargeGlyph = CType(resources.GetObject("btnHilfe.LargeGlyph"), System.Drawing.Image)
        Me.btnHilfe.Name = "btnHilfe"
        Me.btnHilfe.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'PopupMenuHelpBtn
        '
        Me.PopupMenuHelpBtn.ItemLinks.Add(Me.btnKBHilfe)
        Me.PopupMenuHelpBtn.ItemLinks.Add(Me.btnFernwartung)
        Me.PopupMenuHelpBtn.ItemLinks.Add(Me.btnAboutKB)
        Me.PopupMenuHelpBtn.Name = "PopupMenuHelpBtn"
        Me.PopupMenuHelpBtn.Ribbon = Me.RibbonControl1
        '
        'btnKBHilfe
        '
        Me.btnKBHilfe.Caption = "Kassenbuch-Hilfe"
        Me.btnKBHilfe.Id = 1
        Me.btnKBHilfe.ItemShortcut = New DevExpress.XtraBars.BarShortcut(System.Windows.Forms.Keys.F1)
        Me.btnKBHilfe.Name = "btnKBHilfe"
        '
        'btnFernwartung
        '
        Me.btnFernwartung.Caption = "Fernwartung ausführen"
        Me.btnFernwartung.Id = 1
        Me.btnFernwartung.Name = "btnFernwartung"
        '
        'btnAboutKB
        '
        Me.btnAboutKB.Caption = "Über WELVALIX-Kassenbuch©"
        Me.btnAboutKB.Id = 2
        Me.btnAboutKB.Name = "btnAboutKB"
        '
        'btnKBFilter
        '
        Me.btnKBFilter.Caption = "Zeige Auto Filterzeile"
        Me.btnKBFilter.Glyph = CType(resources.GetObject("btnKBFilter.Glyph"), System.Drawing.Image)
        Me.btnKBFilter.Id = 3
        Me.btnKBFilter.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.btnKBFilter.LargeGlyph = CType(resources.GetObject("btnKBFilter.LargeGlyph"), System.Drawing.Image)
        Me.btnKBFilter.Name = "btnKBFilter"
        Me.btnKBFilter.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'btnKBFind
        '
        Me.btnKBFind.Caption = "Suche einblenden"
        Me.btnKBFind.Glyph = CType(resources.GetObject("btnKBFind.Glyph"), System.Drawing.Image)
        Me.btnKBFind.Id = 4
        Me.btnKBFind.ItemShortcut = New DevExpress.XtraBars.BarShortcut(CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys))
        Me.btnKBFind.LargeGlyph = CType(resources.GetObject("btnKBFind.LargeGlyph"), System.Drawing.Image)
        Me.btnKBFind.Name = "btnKBFind"
        Me.btnKBFind.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'chkAlleBuchungen
        '
        Me.chkAlleBuchungen.Caption = "Alle" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Buchungen"
        Me.chkAlleBuchungen.Glyph = CType(resources.GetObject("chkAlleBuchungen.Glyph"), System.Drawing.Image)
        Me.chkAlleBuchungen.Id = 5
        Me.chkAlleBuchungen.LargeGlyph = CType(resources.GetObject("chkAlleBuchungen.LargeGlyph"), System.Drawing.Image)
        Me.chkAlleBuchungen.Name = "chkAlleBuchungen"
        Me.chkAlleBuchungen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipTitleItem8.Text = "Alle Buchungen (Strg+A)"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "Zeigt alle Buchungen des gewählten Kassenbuchs, zum Editieren Monatsansicht wähl" &
    "en"
        SuperToolTip8.Items.Add(ToolTipTitleItem8)
        SuperToolTip8.Items.Add(ToolTipItem7)
        Me.chkAlleBuchungen.SuperTip = SuperToolTip8
        '
        'btnResetAnsicht
        '
        Me.btnResetAnsicht.Caption = "Ansicht" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "zurücksetzen"
        Me.btnResetAnsicht.Glyph = CType(resources.GetObject("btnResetAnsicht.Glyph"), System.Drawing.Image)
        Me.btnResetAnsicht.Id = 7
        Me.btnResetAnsicht.LargeGlyph = CType(resources.GetObject("btnResetAnsicht.LargeGlyph"), System.Drawing.Image)
        Me.btnResetAnsicht.Name = "btnResetAnsicht"
        Me.btnResetAnsicht.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        ToolTipTitleItem9.Text = "Ansicht zurücksetzen"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Zurückgesetzt werden alle Änderungen am Spalten- und Fensterlayout"
        SuperToolTip9.Items.Add(ToolTipTitleItem9)
        SuperToolTip9.Items.Add(ToolTipItem8)
        Me.btnResetAnsicht.SuperTip = SuperToolTip9
        '
        'stcZoomAndCurrReportPage
        '
        Me.stcZoomAndCurrReportPage.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.stcZoomAndCurrReportPage.Caption = "BarStaticItem2"
        Me.stcZoomAndCurrReportPage.CategoryGuid = New System.Guid("6ffddb2b-9015-4d97-a4c1-91613e0ef537")
        Me.stcZoomAndCurrReportPage.Id = 1
        Me.stcZoomAndCurrReportPage.Name = "stcZoomAndCurrReportPage"
        Me.stcZoomAndCurrReportPage.TextAlignment = System.Drawing.StringAlignment.Near
        Me.stcZoomAndCurrReportPage.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'btnUpdateMWSTSatz
        '
        Me.btnUpdateMWSTSatz.Caption = "MwSt-Satz aktualisieren"
        Me.btnUpdateMWSTSatz.Id = 2
        Me.btnUpdateMWSTSatz.LargeGlyph = CType(resources.GetObject("btnUpdateMWSTSatz.LargeGlyph"), System.Drawing.Image)
        Me.btnUpdateMWSTSatz.Name = "btnUpdateMWSTSatz"
        Me.btnUpdateMWSTSatz.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.All
        '
        'rpBuchung
        '
        Me.rpBuchung.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup3, Me.RibbonPageGroup1, Me.RibbonPageGroup19, Me.RibbonPageGroup4, Me.RibbonPageGroup6})
        Me.rpBuchung.Name = "rpBuchung"
        Me.rpBuchung.Text = "Buchungen"
        '
        'RibbonPageGroup3
        '
        Me.RibbonPageGroup3.ItemLinks.Add(Me.btnNeueBZ)
        Me.RibbonPageGroup3.ItemLinks.Add(Me.btnAlleSpeichern)
        Me.RibbonPageGroup3.Name = "RibbonPageGroup3"
        Me.RibbonPageGroup3.Text = "Bearbeiten"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.cmbKassenbuch, False, "", "", True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnDateLeft, False, "", "", True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.dteBelegzeitraum, False, "", "", True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.btnDateRight, False, "", "", True)
        Me.RibbonPageGroup1.ItemLinks.Add(Me.chkAlleBuchungen, True)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup1.Text = "Auswahl"
        '
        'RibbonPageGroup19
        '
        Me.RibbonPageGroup19.ItemLinks.Add(Me.btnKBFilter)
        Me.RibbonPageGroup19.ItemLinks.Add(Me.btnKBFind)
        Me.RibbonPageGroup19.Name = "RibbonPageGroup19"
        Me.RibbonPageGroup19.Text = "Filtern und Suchen"
        '
        'RibbonPageGroup4
        '
        Me.RibbonPageGroup4.AllowTextClipping = False
        Me.RibbonPageGroup4.ItemLinks.Add(Me.btnAbschließen)
        Me.RibbonPageGroup4.ItemLinks.Add(Me.btnAbschließenRückgängig)
        Me.RibbonPageGroup4.Name = "RibbonPageGroup4"
        Me.RibbonPageGroup4.Text = "Abschluss"
        '
        'RibbonPageGroup6
        '
        Me.RibbonPageGroup6.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup6.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup6.Name = "RibbonPageGroup6"
        Me.RibbonPageGroup6.Text = "Extras"
        '
        'rpKassenbuch
        '
        Me.rpKassenbuch.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup10, Me.RibbonPageGroup2, Me.RibbonPageGroup14})
        Me.rpKassenbuch.Name = "rpKassenbuch"
        Me.rpKassenbuch.Text = "Kassenbuch"
        '
        'RibbonPageGroup10
        '
        Me.RibbonPageGroup10.ItemLinks.Add(Me.btnKBanlegen)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.btnKBÄndern)
        Me.RibbonPageGroup10.ItemLinks.Add(Me.btnKBLöschen)
        Me.RibbonPageGroup10.Name = "RibbonPageGroup10"
        Me.RibbonPageGroup10.Text = "Bearbeiten"
        '
        'RibbonPageGroup2
        '
        Me.RibbonPageGroup2.ItemLinks.Add(Me.btnKBFilter)
        Me.RibbonPageGroup2.ItemLinks.Add(Me.btnKBFind)
        Me.RibbonPageGroup2.Name = "RibbonPageGroup2"
        Me.RibbonPageGroup2.Text = "Filtern und Suchen"
        '
        'RibbonPageGroup14
        '
        Me.RibbonPageGroup14.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup14.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup14.Name = "RibbonPageGroup14"
        Me.RibbonPageGroup14.Text = "Extras"
        '
        'rpBuchungskonto
        '
        Me.rpBuchungskonto.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup13, Me.RibbonPageGroup20, Me.RibbonPageGroup15})
        Me.rpBuchungskonto.Name = "rpBuchungskonto"
        Me.rpBuchungskonto.Text = "Buchungskonto"
        '
        'RibbonPageGroup13
        '
        Me.RibbonPageGroup13.ItemLinks.Add(Me.btnKontoanlegen)
        Me.RibbonPageGroup13.ItemLinks.Add(Me.btnKontoändern, False, "", "", True)
        Me.RibbonPageGroup13.ItemLinks.Add(Me.btnKontolöschen)
        Me.RibbonPageGroup13.ItemLinks.Add(Me.btnUpdateMWSTSatz)
        Me.RibbonPageGroup13.Name = "RibbonPageGroup13"
        Me.RibbonPageGroup13.Text = "Bearbeiten"
        '
        'RibbonPageGroup20
        '
        Me.RibbonPageGroup20.ItemLinks.Add(Me.btnKBFilter)
        Me.RibbonPageGroup20.ItemLinks.Add(Me.btnKBFind)
        Me.RibbonPageGroup20.Name = "RibbonPageGroup20"
        Me.RibbonPageGroup20.Text = "Filtern und Suchen"
        '
        'RibbonPageGroup15
        '
        Me.RibbonPageGroup15.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup15.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup15.Name = "RibbonPageGroup15"
        Me.RibbonPageGroup15.Text = "Extras"
        '
        'rpKostenstelle
        '
        Me.rpKostenstelle.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup7, Me.RibbonPageGroup21, Me.RibbonPageGroup16})
        Me.rpKostenstelle.Name = "rpKostenstelle"
        Me.rpKostenstelle.Text = "Kostenstelle"
        '
        'RibbonPageGroup7
        '
        Me.RibbonPageGroup7.ItemLinks.Add(Me.btnKStNeu)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.btnKStÄndern)
        Me.RibbonPageGroup7.ItemLinks.Add(Me.btnKStLöschen)
        Me.RibbonPageGroup7.Name = "RibbonPageGroup7"
        Me.RibbonPageGroup7.Text = "Bearbeiten"
        '
        'RibbonPageGroup21
        '
        Me.RibbonPageGroup21.ItemLinks.Add(Me.btnKBFilter)
        Me.RibbonPageGroup21.ItemLinks.Add(Me.btnKBFind)
        Me.RibbonPageGroup21.Name = "RibbonPageGroup21"
        Me.RibbonPageGroup21.Text = "Filtern und Suchen"
        '
        'RibbonPageGroup16
        '
        Me.RibbonPageGroup16.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup16.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup16.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup16.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup16.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup16.Name = "RibbonPageGroup16"
        Me.RibbonPageGroup16.Text = "Extras"
        '
        'rpDatenbank
        '
        Me.rpDatenbank.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup11, Me.RibbonPageGroup22, Me.RibbonPageGroup17})
        Me.rpDatenbank.Name = "rpDatenbank"
        Me.rpDatenbank.Text = "Datenbank"
        '
        'RibbonPageGroup11
        '
        Me.RibbonPageGroup11.ItemLinks.Add(Me.btnDBImportieren)
        Me.RibbonPageGroup11.ItemLinks.Add(Me.btnDBExportieren)
        Me.RibbonPageGroup11.Name = "RibbonPageGroup11"
        Me.RibbonPageGroup11.Text = "Bearbeiten"
        '
        'RibbonPageGroup22
        '
        Me.RibbonPageGroup22.ItemLinks.Add(Me.btnKBFilter)
        Me.RibbonPageGroup22.ItemLinks.Add(Me.btnKBFind)
        Me.RibbonPageGroup22.Name = "RibbonPageGroup22"
        Me.RibbonPageGroup22.Text = "Filtern und Suchen"
        '
        'RibbonPageGroup17
        '
        Me.RibbonPageGroup17.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup17.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup17.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup17.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup17.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup17.Name = "RibbonPageGroup17"
        Me.RibbonPageGroup17.Text = "Extras"
        '
        'rpBerichte
        '
        Me.rpBerichte.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup5})
        Me.rpBerichte.Name = "rpBerichte"
        Me.rpBerichte.Text = "Berichte"
        '
        'RibbonPageGroup5
        '
        Me.RibbonPageGroup5.AllowMinimize = False
        Me.RibbonPageGroup5.ItemLinks.Add(Me.cmbReportKB)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.cmbBerichtsart)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.dteReportVon, True)
        Me.RibbonPageGroup5.ItemLinks.Add(Me.dteReportBis)
        Me.RibbonPageGroup5.Name = "RibbonPageGroup5"
        Me.RibbonPageGroup5.Text = "Anzeigen"
        '
        'rpEinstellungen
        '
        Me.rpEinstellungen.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup12, Me.RibbonPageGroup18})
        Me.rpEinstellungen.Name = "rpEinstellungen"
        Me.rpEinstellungen.Text = "Einstellungen"
        '
        'RibbonPageGroup12
        '
        Me.RibbonPageGroup12.AllowMinimize = False
        Me.RibbonPageGroup12.AllowTextClipping = False
        Me.RibbonPageGroup12.ItemLinks.Add(Me.btnEinstSpeichern)
        Me.RibbonPageGroup12.Name = "RibbonPageGroup12"
        Me.RibbonPageGroup12.Text = "Bearbeiten"
        '
        'RibbonPageGroup18
        '
        Me.RibbonPageGroup18.ItemLinks.Add(Me.btnTaschenrechner)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.btnLizenz)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.btnResetAnsicht)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.btnHilfe)
        Me.RibbonPageGroup18.ItemLinks.Add(Me.btnBeenden)
        Me.RibbonPageGroup18.Name = "RibbonPageGroup18"
        Me.RibbonPageGroup18.Text = "Extras"
        '
        'RepositoryItemDateEdit14
        '
        Me.RepositoryItemDateEdit14.AutoHeight = False
        Me.RepositoryItemDateEdit14.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit14.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemDateEdit14.Name = "RepositoryItemDateEdit14"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'RepositoryItemTextEdit6
        '
        Me.RepositoryItemTextEdit6.AutoHeight = False
        Me.RepositoryItemTextEdit6.Name = "RepositoryItemTextEdit6"
        '
        'RibbonStatusBar1
        '
        Me.RibbonStatusBar1.ItemLinks.Add(Me.stcGeschäftsdaten)
        Me.RibbonStatusBar1.ItemLinks.Add(Me.stcZoomAndCurrReportPage)
        Me.RibbonStatusBar1.Location = New System.Drawing.Point(0, 735)
        Me.RibbonStatusBar1.Name = "RibbonStatusBar1"
        Me.RibbonStatusBar1.Ribbon = Me.RibbonControl1
        Me.RibbonStatusBar1.Size = New System.Drawing.Size(1264, 27)
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Id = 11
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'BarEditItem9
        '
        Me.BarEditItem9.Caption = "Name"
        Me.BarEditItem9.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem9.Id = 51
        Me.BarEditItem9.Name = "BarEditItem9"
        Me.BarEditItem9.Width = 200
        '
        'BarEditItem10
        '
        Me.BarEditItem10.Caption = "Name"
        Me.BarEditItem10.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem10.Id = 51
        Me.BarEditItem10.Name = "BarEditItem10"
        Me.BarEditItem10.Width = 200
        '
        'RibbonPageGroup8
        '
        Me.RibbonPageGroup8.Name = "RibbonPageGroup8"
        Me.RibbonPageGroup8.Text = "Neues Kassenbuch"
        '
        'RibbonPageGroup9
        '
        Me.RibbonPageGroup9.Name = "RibbonPageGroup9"
        Me.RibbonPageGroup9.Text = "Neues Kassenbuch"
        '
        'BarButtonItem25
        '
        Me.BarButtonItem25.Id = -1
        Me.BarButtonItem25.Name = "BarButtonItem25"
        '
        'GridControl1
        '
        Me.GridControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl1.Location = New System.Drawing.Point(0, 117)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.MenuManager = Me.RibbonControl1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repItemAbgeschlossen, Me.repItemExportBemerkungen, Me.repItemBelegNr, Me.repItemEinstAutoSaveInterval, Me.repItemEinstConfirmPasswort, Me.repItemEinstPasswort, Me.repItemEinstName, Me.repItemEinstGF, Me.repItemEinstSteuerNr, Me.repItemEinstUmstID, Me.repItemEinstTelefon, Me.repItemSteuersatz, Me.repGridLookupBez, Me.repDateEditBelegtag, Me.repItemEinstStrasse, Me.repItemEinstOrt, Me.repDateEditBuchungsdatum, Me.repItemEinstSkins, Me.repItemBKontoNr, Me.repGridLookupKStName, Me.repGridLookupKStIDNummer, Me.repGridLookupBKNummer})
        Me.GridControl1.Size = New System.Drawing.Size(1264, 618)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ToolTipController = Me.ToolTipController1
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1, Me.GridView2, Me.GridView3, Me.GridView4, Me.GridView5, Me.GridView6, Me.LayoutView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn0, Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4, Me.GridColumn5, Me.GridColumn6, Me.GridColumn7, Me.GridColumn8, Me.GridColumn9, Me.GridColumn10, Me.GridColumn11, Me.GridColumn12, Me.GridColumn13, Me.GridColumn14, Me.GridColumn15, Me.GridColumn16, Me.GridColumn17})
        StyleFormatCondition3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Strikeout)
        StyleFormatCondition3.Appearance.Options.UseFont = True
        StyleFormatCondition3.ApplyToRow = True
        StyleFormatCondition3.Condition = DevExpress.XtraGrid.FormatConditionEnum.Expression
        StyleFormatCondition3.Expression = "[Geloescht]  == True"
        Me.GridView1.FormatConditions.AddRange(New DevExpress.XtraGrid.StyleFormatCondition() {StyleFormatCondition3})
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsNavigation.AutoFocusNewRow = True
        Me.GridView1.OptionsView.ShowFooter = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'GridColumn0
        '
        Me.GridColumn0.Caption = "Buchungsnummer"
        Me.GridColumn0.FieldName = "Buchungsnummer"
        Me.GridColumn0.Name = "GridColumn0"
        Me.GridColumn0.OptionsColumn.AllowEdit = False
        Me.GridColumn0.OptionsColumn.AllowFocus = False
        '
        'GridColumn1
        '
        Me.GridColumn1.Caption = "Buchungsdatum"
        Me.GridColumn1.ColumnEdit = Me.repDateEditBuchungsdatum
        Me.GridColumn1.FieldName = "Buchungsdatum"
        Me.GridColumn1.MaxWidth = 100
        Me.GridColumn1.MinWidth = 10
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.Visible = True
        Me.GridColumn1.VisibleIndex = 0
        Me.GridColumn1.Width = 90
        '
        'repDateEditBuchungsdatum
        '
        Me.repDateEditBuchungsdatum.AutoHeight = False
        Me.repDateEditBuchungsdatum.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditBuchungsdatum.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditBuchungsdatum.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.repDateEditBuchungsdatum.Name = "repDateEditBuchungsdatum"
        '
        'GridColumn2
        '
        Me.GridColumn2.Caption = "BelegNr"
        Me.GridColumn2.ColumnEdit = Me.repItemBelegNr
        Me.GridColumn2.FieldName = "KBBelegnummer"
        Me.GridColumn2.MinWidth = 10
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowOnlyInEditor
        Me.GridColumn2.Visible = True
        Me.GridColumn2.VisibleIndex = 1
        Me.GridColumn2.Width = 45
        '
        'repItemBelegNr
        '
        Me.repItemBelegNr.AutoHeight = False
        Me.repItemBelegNr.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemBelegNr.Name = "repItemBelegNr"
        Me.repItemBelegNr.NullText = "0"
        Me.repItemBelegNr.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'GridColumn3
        '
        Me.GridColumn3.Caption = "Belegtag"
        Me.GridColumn3.ColumnEdit = Me.repDateEditBelegtag
        Me.GridColumn3.FieldName = "Belegdatum"
        Me.GridColumn3.MaxWidth = 75
        Me.GridColumn3.MinWidth = 10
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.Visible = True
        Me.GridColumn3.VisibleIndex = 2
        Me.GridColumn3.Width = 50
        '
        'repDateEditBelegtag
        '
        Me.repDateEditBelegtag.AutoHeight = False
        Me.repDateEditBelegtag.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditBelegtag.CalendarTimeProperties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.repDateEditBelegtag.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repDateEditBelegtag.Mask.EditMask = "dd"
        Me.repDateEditBelegtag.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.repDateEditBelegtag.Mask.UseMaskAsDisplayFormat = True
        Me.repDateEditBelegtag.Name = "repDateEditBelegtag"
        '
        'GridColumn4
        '
        Me.GridColumn4.Caption = "Buchungskonto-Bezeichnung"
        Me.GridColumn4.ColumnEdit = Me.repGridLookupBez
        Me.GridColumn4.FieldName = "Bezeichnung"
        Me.GridColumn4.MinWidth = 10
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.Visible = True
        Me.GridColumn4.VisibleIndex = 3
        Me.GridColumn4.Width = 345
        '
        'repGridLookupBez
        '
        Me.repGridLookupBez.AutoHeight = False
        Me.repGridLookupBez.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGridLookupBez.MaxLength = 75
        Me.repGridLookupBez.Name = "repGridLookupBez"
        Me.repGridLookupBez.NullText = ""
        Me.repGridLookupBez.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.repGridLookupBez.View = Me.repGridLookUpEditBezView
        '
        'repGridLookUpEditBezView
        '
        Me.repGridLookUpEditBezView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.repGridLookUpEditBezView.Name = "repGridLookUpEditBezView"
        Me.repGridLookUpEditBezView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.repGridLookUpEditBezView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn5
        '
        Me.GridColumn5.Caption = "Buchungskonto-Nr."
        Me.GridColumn5.ColumnEdit = Me.repGridLookupBKNummer
        Me.GridColumn5.FieldName = "BuchungskontoNr"
        Me.GridColumn5.MinWidth = 10
        Me.GridColumn5.Name = "GridColumn5"
        Me.GridColumn5.Visible = True
        Me.GridColumn5.VisibleIndex = 4
        Me.GridColumn5.Width = 120
        '
        'repGridLookupBKNummer
        '
        Me.repGridLookupBKNummer.AutoHeight = False
        Me.repGridLookupBKNummer.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGridLookupBKNummer.MaxLength = 50
        Me.repGridLookupBKNummer.Name = "repGridLookupBKNummer"
        Me.repGridLookupBKNummer.NullText = ""
        Me.repGridLookupBKNummer.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.repGridLookupBKNummer.View = Me.repGridLookUpEditBKNummerView
        '
        'repGridLookUpEditBKNummerView
        '
        Me.repGridLookUpEditBKNummerView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.repGridLookUpEditBKNummerView.Name = "repGridLookUpEditBKNummerView"
        Me.repGridLookUpEditBKNummerView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.repGridLookUpEditBKNummerView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "MwSt-Satz (in %)"
        Me.GridColumn6.ColumnEdit = Me.repItemSteuersatz
        Me.GridColumn6.DisplayFormat.FormatString = " #,#0.00;;""0"""
        Me.GridColumn6.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn6.FieldName = "Steuersatz"
        Me.GridColumn6.MinWidth = 10
        Me.GridColumn6.Name = "GridColumn6"
        Me.GridColumn6.Visible = True
        Me.GridColumn6.VisibleIndex = 5
        Me.GridColumn6.Width = 95
        '
        'repItemSteuersatz
        '
        Me.repItemSteuersatz.AutoHeight = False
        Me.repItemSteuersatz.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemSteuersatz.Name = "repItemSteuersatz"
        '
        'GridColumn7
        '
        Me.GridColumn7.Caption = "KSt-Name"
        Me.GridColumn7.ColumnEdit = Me.repGridLookupKStName
        Me.GridColumn7.FieldName = "Name"
        Me.GridColumn7.MaxWidth = 60
        Me.GridColumn7.MinWidth = 10
        Me.GridColumn7.Name = "GridColumn7"
        Me.GridColumn7.Visible = True
        Me.GridColumn7.VisibleIndex = 6
        Me.GridColumn7.Width = 60
        '
        'repGridLookupKStName
        '
        Me.repGridLookupKStName.AutoHeight = False
        Me.repGridLookupKStName.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGridLookupKStName.Name = "repGridLookupKStName"
        Me.repGridLookupKStName.View = Me.repGridLookUpEditKStNameView
        '
        'repGridLookUpEditKStNameView
        '
        Me.repGridLookUpEditKStNameView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.repGridLookUpEditKStNameView.Name = "repGridLookUpEditKStNameView"
        Me.repGridLookUpEditKStNameView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.repGridLookUpEditKStNameView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn8
        '
        Me.GridColumn8.Caption = "KSt-Nr."
        Me.GridColumn8.ColumnEdit = Me.repGridLookupKStIDNummer
        Me.GridColumn8.FieldName = "IDNummer"
        Me.GridColumn8.Name = "GridColumn8"
        Me.GridColumn8.Visible = True
        Me.GridColumn8.VisibleIndex = 7
        Me.GridColumn8.Width = 50
        '
        'repGridLookupKStIDNummer
        '
        Me.repGridLookupKStIDNummer.AutoHeight = False
        Me.repGridLookupKStIDNummer.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repGridLookupKStIDNummer.Name = "repGridLookupKStIDNummer"
        Me.repGridLookupKStIDNummer.View = Me.repGridLookUpEditKStIDNummerView
        '
        'repGridLookUpEditKStIDNummerView
        '
        Me.repGridLookUpEditKStIDNummerView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.repGridLookUpEditKStIDNummerView.Name = "repGridLookUpEditKStIDNummerView"
        Me.repGridLookUpEditKStIDNummerView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.repGridLookUpEditKStIDNummerView.OptionsView.ShowGroupPanel = False
        '
        'GridColumn9
        '
        Me.GridColumn9.Caption = "Einnahme"
        Me.GridColumn9.DisplayFormat.FormatString = " #,#0.00;;"""""
        Me.GridColumn9.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn9.FieldName = "Einnahme"
        Me.GridColumn9.MinWidth = 10
        Me.GridColumn9.Name = "GridColumn9"
        Me.GridColumn9.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "Einnahme", "Σ: {0:n2}", "1")})
        Me.GridColumn9.Visible = True
        Me.GridColumn9.VisibleIndex = 8
        Me.GridColumn9.Width = 85
        '
        'GridColumn10
        '
        Me.GridColumn10.Caption = "Ausgabe"
        Me.GridColumn10.DisplayFormat.FormatString = " #,#0.00;;"""""
        Me.GridColumn10.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn10.FieldName = "Ausgabe"
        Me.GridColumn10.MinWidth = 10
        Me.GridColumn10.Name = "GridColumn10"
        Me.GridColumn10.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "Ausgabe", "Σ: {0:n2} ", "2")})
        Me.GridColumn10.Visible = True
        Me.GridColumn10.VisibleIndex = 9
        Me.GridColumn10.Width = 85
        '
        'GridColumn11
        '
        Me.GridColumn11.Caption = "Umsatzsteuer"
        Me.GridColumn11.DisplayFormat.FormatString = " #,#0.00;;"""""
        Me.GridColumn11.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn11.FieldName = "UmSt"
        Me.GridColumn11.MinWidth = 10
        Me.GridColumn11.Name = "GridColumn11"
        Me.GridColumn11.OptionsColumn.AllowFocus = False
        Me.GridColumn11.OptionsColumn.ReadOnly = True
        Me.GridColumn11.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "UmSt", "Σ: {0:n2} ", "3")})
        Me.GridColumn11.UnboundExpression = "Round([Einnahme]/(100+[Steuersatz])*[Steuersatz],2)"
        Me.GridColumn11.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
        Me.GridColumn11.Visible = True
        Me.GridColumn11.VisibleIndex = 10
        Me.GridColumn11.Width = 80
        '
        'GridColumn12
        '
        Me.GridColumn12.Caption = "Vorsteuer"
        Me.GridColumn12.DisplayFormat.FormatString = " #,#0.00;;"""""
        Me.GridColumn12.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumn12.FieldName = "VorSt"
        Me.GridColumn12.MinWidth = 10
        Me.GridColumn12.Name = "GridColumn12"
        Me.GridColumn12.OptionsColumn.AllowFocus = False
        Me.GridColumn12.OptionsColumn.ReadOnly = True
        Me.GridColumn12.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Custom, "VorSt", "Σ: {0:n2} ", "4")})
        Me.GridColumn12.UnboundExpression = "Round([Ausgabe]/(100+[Steuersatz])*[Steuersatz],2)"
        Me.GridColumn12.UnboundType = DevExpress.Data.UnboundColumnType.Decimal
        Me.GridColumn12.Visible = True
        Me.GridColumn12.VisibleIndex = 11
        Me.GridColumn12.Width = 80
        '
        'GridColumn13
        '
        Me.GridColumn13.Caption = "Abgeschl."
        Me.GridColumn13.ColumnEdit = Me.repItemAbgeschlossen
        Me.GridColumn13.FieldName = "Abgeschlossen"
        Me.GridColumn13.MaxWidth = 55
        Me.GridColumn13.MinWidth = 10
        Me.GridColumn13.Name = "GridColumn13"
        Me.GridColumn13.OptionsColumn.AllowFocus = False
        Me.GridColumn13.OptionsColumn.ReadOnly = True
        Me.GridColumn13.Visible = True
        Me.GridColumn13.VisibleIndex = 12
        Me.GridColumn13.Width = 55
        '
        'repItemAbgeschlossen
        '
        Me.repItemAbgeschlossen.AutoHeight = False
        Me.repItemAbgeschlossen.Caption = "Check"
        Me.repItemAbgeschlossen.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        Me.repItemAbgeschlossen.Name = "repItemAbgeschlossen"
        Me.repItemAbgeschlossen.PictureChecked = CType(resources.GetObject("repItemAbgeschlossen.PictureChecked"), System.Drawing.Image)
        Me.repItemAbgeschlossen.PictureUnchecked = CType(resources.GetObject("repItemAbgeschlossen.PictureUnchecked"), System.Drawing.Image)
        '
        'GridColumn14
        '
        Me.GridColumn14.Caption = "Gelöscht"
        Me.GridColumn14.FieldName = "Geloescht"
        Me.GridColumn14.Name = "GridColumn14"
        Me.GridColumn14.OptionsColumn.AllowFocus = False
        Me.GridColumn14.OptionsColumn.ReadOnly = True
        '
        'GridColumn15
        '
        Me.GridColumn15.Caption = "BelegID"
        Me.GridColumn15.FieldName = "Belegnummer"
        Me.GridColumn15.Name = "GridColumn15"
        Me.GridColumn15.OptionsColumn.AllowEdit = False
        Me.GridColumn15.OptionsColumn.AllowFocus = False
        '
        'GridColumn16
        '
        Me.GridColumn16.Caption = "Kontonummer"
        Me.GridColumn16.FieldName = "Kontonummer"
        Me.GridColumn16.Name = "GridColumn16"
        Me.GridColumn16.OptionsColumn.AllowFocus = False
        Me.GridColumn16.OptionsColumn.ReadOnly = True
        '
        'GridColumn17
        '
        Me.GridColumn17.Caption = "KStNummer"
        Me.GridColumn17.FieldName = "KStNummer"
        Me.GridColumn17.Name = "GridColumn17"
        Me.GridColumn17.OptionsColumn.AllowFocus = False
        Me.GridColumn17.OptionsColumn.ReadOnly = True
        '
        'repItemExportBemerkungen
        '
        Me.repItemExportBemerkungen.MaxLength = 150
        Me.repItemExportBemerkungen.Name = "repItemExportBemerkungen"
        '
        'repItemEinstAutoSaveInterval
        '
        Me.repItemEinstAutoSaveInterval.Appearance.Options.UseTextOptions = True
        Me.repItemEinstAutoSaveInterval.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.repItemEinstAutoSaveInterval.AutoHeight = False
        Me.repItemEinstAutoSaveInterval.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemEinstAutoSaveInterval.Mask.EditMask = "#0"
        Me.repItemEinstAutoSaveInterval.Mask.UseMaskAsDisplayFormat = True
        Me.repItemEinstAutoSaveInterval.MaxLength = 2
        Me.repItemEinstAutoSaveInterval.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.repItemEinstAutoSaveInterval.Name = "repItemEinstAutoSaveInterval"
        '
        'repItemEinstConfirmPasswort
        '
        Me.repItemEinstConfirmPasswort.AutoHeight = False
        Me.repItemEinstConfirmPasswort.MaxLength = 20
        Me.repItemEinstConfirmPasswort.Name = "repItemEinstConfirmPasswort"
        Me.repItemEinstConfirmPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'repItemEinstPasswort
        '
        Me.repItemEinstPasswort.AutoHeight = False
        Me.repItemEinstPasswort.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.repItemEinstPasswort.MaxLength = 20
        Me.repItemEinstPasswort.Name = "repItemEinstPasswort"
        Me.repItemEinstPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'repItemEinstName
        '
        Me.repItemEinstName.AutoHeight = False
        Me.repItemEinstName.MaxLength = 100
        Me.repItemEinstName.Name = "repItemEinstName"
        '
        'repItemEinstGF
        '
        Me.repItemEinstGF.AutoHeight = False
        Me.repItemEinstGF.MaxLength = 100
        Me.repItemEinstGF.Name = "repItemEinstGF"
        '
        'repItemEinstSteuerNr
        '
        Me.repItemEinstSteuerNr.AutoHeight = False
        Me.repItemEinstSteuerNr.MaxLength = 50
        Me.repItemEinstSteuerNr.Name = "repItemEinstSteuerNr"
        '
        'repItemEinstUmstID
        '
        Me.repItemEinstUmstID.AutoHeight = False
        Me.repItemEinstUmstID.MaxLength = 50
        Me.repItemEinstUmstID.Name = "repItemEinstUmstID"
        '
        'repItemEinstTelefon
        '
        Me.repItemEinstTelefon.AutoHeight = False
        Me.repItemEinstTelefon.MaxLength = 50
        Me.repItemEinstTelefon.Name = "repItemEinstTelefon"
        '
        'repItemEinstStrasse
        '
        Me.repItemEinstStrasse.AutoHeight = False
        Me.repItemEinstStrasse.MaxLength = 75
        Me.repItemEinstStrasse.Name = "repItemEinstStrasse"
        '
        'repItemEinstOrt
        '
        Me.repItemEinstOrt.AutoHeight = False
        Me.repItemEinstOrt.MaxLength = 75
        Me.repItemEinstOrt.Name = "repItemEinstOrt"
        '
        'repItemEinstSkins
        '
        Me.repItemEinstSkins.AutoHeight = False
        Me.repItemEinstSkins.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.repItemEinstSkins.Name = "repItemEinstSkins"
        Me.repItemEinstSkins.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        '
        'repItemBKontoNr
        '
        Me.repItemBKontoNr.AutoHeight = False
        Me.repItemBKontoNr.Name = "repItemBKontoNr"
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.KBColumn1, Me.KBColumn2, Me.KBColumn3, Me.KBColumn4, Me.KBColumn5, Me.KBColumn6, Me.KBColumn7, Me.KBColumn8, Me.KBColumn9})
        Me.GridView2.GridControl = Me.GridControl1
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsView.ColumnAutoWidth = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'KBColumn1
        '
        Me.KBColumn1.Caption = "KBNummer"
        Me.KBColumn1.FieldName = "KBNummer"
        Me.KBColumn1.Name = "KBColumn1"
        Me.KBColumn1.OptionsColumn.ReadOnly = True
        '
        'KBColumn2
        '
        Me.KBColumn2.Caption = "Name"
        Me.KBColumn2.FieldName = "Name"
        Me.KBColumn2.MinWidth = 10
        Me.KBColumn2.Name = "KBColumn2"
        Me.KBColumn2.OptionsColumn.AllowEdit = False
        Me.KBColumn2.Visible = True
        Me.KBColumn2.VisibleIndex = 0
        Me.KBColumn2.Width = 300
        '
        'KBColumn3
        '
        Me.KBColumn3.Caption = "Anfangsdatum"
        Me.KBColumn3.FieldName = "Anfangsdatum"
        Me.KBColumn3.MinWidth = 10
        Me.KBColumn3.Name = "KBColumn3"
        Me.KBColumn3.OptionsColumn.AllowEdit = False
        Me.KBColumn3.Visible = True
        Me.KBColumn3.VisibleIndex = 1
        Me.KBColumn3.Width = 95
        '
        'KBColumn4
        '
        Me.KBColumn4.Caption = "Enddatum"
        Me.KBColumn4.FieldName = "Enddatum"
        Me.KBColumn4.MinWidth = 10
        Me.KBColumn4.Name = "KBColumn4"
        Me.KBColumn4.OptionsColumn.AllowEdit = False
        Me.KBColumn4.Visible = True
        Me.KBColumn4.VisibleIndex = 2
        Me.KBColumn4.Width = 95
        '
        'KBColumn5
        '
        Me.KBColumn5.Caption = "Anfangsbestand"
        Me.KBColumn5.DisplayFormat.FormatString = "{0:n2}"
        Me.KBColumn5.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.KBColumn5.FieldName = "Anfangsbestand"
        Me.KBColumn5.MinWidth = 10
        Me.KBColumn5.Name = "KBColumn5"
        Me.KBColumn5.OptionsColumn.AllowEdit = False
        Me.KBColumn5.Visible = True
        Me.KBColumn5.VisibleIndex = 3
        Me.KBColumn5.Width = 100
        '
        'KBColumn6
        '
        Me.KBColumn6.Caption = "Erste Belegnummer"
        Me.KBColumn6.FieldName = "KBColumn6"
        Me.KBColumn6.MinWidth = 10
        Me.KBColumn6.Name = "KBColumn6"
        Me.KBColumn6.OptionsColumn.AllowEdit = False
        Me.KBColumn6.UnboundExpression = "PadLeft([Startnummer],[LaengeBelegnummer] , '0')"
        Me.KBColumn6.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        Me.KBColumn6.Visible = True
        Me.KBColumn6.VisibleIndex = 4
        Me.KBColumn6.Width = 125
        '
        'KBColumn7
        '
        Me.KBColumn7.Caption = "Belegnummernformat"
        Me.KBColumn7.FieldName = "Belegformat"
        Me.KBColumn7.MinWidth = 10
        Me.KBColumn7.Name = "KBColumn7"
        Me.KBColumn7.OptionsColumn.AllowEdit = False
        Me.KBColumn7.Visible = True
        Me.KBColumn7.VisibleIndex = 5
        Me.KBColumn7.Width = 200
        '
        'KBColumn8
        '
        Me.KBColumn8.Caption = "LängeBelegnummer"
        Me.KBColumn8.FieldName = "LaengeBelegnummer"
        Me.KBColumn8.Name = "KBColumn8"
        '
        'KBColumn9
        '
        Me.KBColumn9.Caption = "ErsteBelegNrUnformatiert"
        Me.KBColumn9.FieldName = "Startnummer"
        Me.KBColumn9.Name = "KBColumn9"
        '
        'GridView3
        '
        Me.GridView3.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.KontoColumn1, Me.KontoColumn2, Me.KontoColumn3, Me.KontoColumn4, Me.KontoColumn5, Me.KontoColumn6, Me.KontoColumn7})
        Me.GridView3.GridControl = Me.GridControl1
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsView.ColumnAutoWidth = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        '
        'KontoColumn1
        '
        Me.KontoColumn1.Caption = "Kontonummer"
        Me.KontoColumn1.FieldName = "Kontonummer"
        Me.KontoColumn1.Name = "KontoColumn1"
        Me.KontoColumn1.OptionsColumn.ReadOnly = True
        Me.KontoColumn1.Width = 50
        '
        'KontoColumn2
        '
        Me.KontoColumn2.Caption = "Buchungskonto-Bezeichnung"
        Me.KontoColumn2.FieldName = "Bezeichnung"
        Me.KontoColumn2.MinWidth = 10
        Me.KontoColumn2.Name = "KontoColumn2"
        Me.KontoColumn2.OptionsColumn.AllowEdit = False
        Me.KontoColumn2.Visible = True
        Me.KontoColumn2.VisibleIndex = 0
        Me.KontoColumn2.Width = 400
        '
        'KontoColumn3
        '
        Me.KontoColumn3.Caption = "Buchungskonto-Nr."
        Me.KontoColumn3.FieldName = "BuchungskontoNr"
        Me.KontoColumn3.MinWidth = 10
        Me.KontoColumn3.Name = "KontoColumn3"
        Me.KontoColumn3.OptionsColumn.AllowEdit = False
        Me.KontoColumn3.Visible = True
        Me.KontoColumn3.VisibleIndex = 1
        Me.KontoColumn3.Width = 150
        '
        'KontoColumn4
        '
        Me.KontoColumn4.Caption = "Mehrwertsteuersatz (in %)"
        Me.KontoColumn4.DisplayFormat.FormatString = " #,#0.00;;""0"""
        Me.KontoColumn4.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.KontoColumn4.FieldName = "Steuersatz"
        Me.KontoColumn4.MinWidth = 10
        Me.KontoColumn4.Name = "KontoColumn4"
        Me.KontoColumn4.OptionsColumn.AllowEdit = False
        Me.KontoColumn4.Visible = True
        Me.KontoColumn4.VisibleIndex = 2
        Me.KontoColumn4.Width = 150
        '
        'KontoColumn5
        '
        Me.KontoColumn5.Caption = "Name der Kostenstelle"
        Me.KontoColumn5.FieldName = "Name"
        Me.KontoColumn5.Name = "KontoColumn5"
        Me.KontoColumn5.OptionsColumn.AllowEdit = False
        Me.KontoColumn5.Visible = True
        Me.KontoColumn5.VisibleIndex = 3
        Me.KontoColumn5.Width = 150
        '
        'KontoColumn6
        '
        Me.KontoColumn6.Caption = "Nummer der Kostenstelle"
        Me.KontoColumn6.FieldName = "IDNummer"
        Me.KontoColumn6.Name = "KontoColumn6"
        Me.KontoColumn6.OptionsColumn.AllowEdit = False
        Me.KontoColumn6.Visible = True
        Me.KontoColumn6.VisibleIndex = 4
        Me.KontoColumn6.Width = 150
        '
        'KontoColumn7
        '
        Me.KontoColumn7.Caption = "KStNummer"
        Me.KontoColumn7.FieldName = "KStNummer"
        Me.KontoColumn7.Name = "KontoColumn7"
        '
        'GridView4
        '
        Me.GridView4.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.KStColumn01, Me.KStColumn02, Me.KStColumn03})
        Me.GridView4.GridControl = Me.GridControl1
        Me.GridView4.Name = "GridView4"
        Me.GridView4.OptionsView.ColumnAutoWidth = False
        Me.GridView4.OptionsView.ShowGroupPanel = False
        '
        'KStColumn01
        '
        Me.KStColumn01.Caption = "Name"
        Me.KStColumn01.FieldName = "Name"
        Me.KStColumn01.MinWidth = 10
        Me.KStColumn01.Name = "KStColumn01"
        Me.KStColumn01.OptionsColumn.AllowEdit = False
        Me.KStColumn01.Visible = True
        Me.KStColumn01.VisibleIndex = 0
        Me.KStColumn01.Width = 250
        '
        'KStColumn02
        '
        Me.KStColumn02.Caption = "Nummer"
        Me.KStColumn02.FieldName = "IDNummer"
        Me.KStColumn02.MinWidth = 10
        Me.KStColumn02.Name = "KStColumn02"
        Me.KStColumn02.OptionsColumn.AllowEdit = False
        Me.KStColumn02.Visible = True
        Me.KStColumn02.VisibleIndex = 1
        Me.KStColumn02.Width = 125
        '
        'KStColumn03
        '
        Me.KStColumn03.Caption = "KStNummer"
        Me.KStColumn03.FieldName = "KStNummer"
        Me.KStColumn03.MaxWidth = 100
        Me.KStColumn03.Name = "KStColumn03"
        Me.KStColumn03.OptionsColumn.AllowEdit = False
        Me.KStColumn03.Width = 50
        '
        'GridView5
        '
        Me.GridView5.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ExportColumn00, Me.ExportColumn01, Me.ExportColumn02, Me.ExportColumn03, Me.ExportColumn04})
        Me.GridView5.GridControl = Me.GridControl1
        Me.GridView5.Name = "GridView5"
        Me.GridView5.OptionsBehavior.Editable = False
        Me.GridView5.OptionsView.ColumnAutoWidth = False
        Me.GridView5.OptionsView.RowAutoHeight = True
        Me.GridView5.OptionsView.ShowGroupPanel = False
        '
        'ExportColumn00
        '
        Me.ExportColumn00.Caption = "Nummer"
        Me.ExportColumn00.FieldName = "Nummer"
        Me.ExportColumn00.MaxWidth = 100
        Me.ExportColumn00.Name = "ExportColumn00"
        Me.ExportColumn00.OptionsColumn.ReadOnly = True
        '
        'ExportColumn01
        '
        Me.ExportColumn01.Caption = "Name der exportierten Datenbank"
        Me.ExportColumn01.FieldName = "Name"
        Me.ExportColumn01.MinWidth = 10
        Me.ExportColumn01.Name = "ExportColumn01"
        Me.ExportColumn01.Visible = True
        Me.ExportColumn01.VisibleIndex = 0
        Me.ExportColumn01.Width = 250
        '
        'ExportColumn02
        '
        Me.ExportColumn02.Caption = "Export-Datum"
        Me.ExportColumn02.FieldName = "Datum"
        Me.ExportColumn02.MinWidth = 10
        Me.ExportColumn02.Name = "ExportColumn02"
        Me.ExportColumn02.OptionsColumn.ReadOnly = True
        Me.ExportColumn02.Visible = True
        Me.ExportColumn02.VisibleIndex = 1
        Me.ExportColumn02.Width = 100
        '
        'ExportColumn03
        '
        Me.ExportColumn03.Caption = "Bemerkungen"
        Me.ExportColumn03.ColumnEdit = Me.repItemExportBemerkungen
        Me.ExportColumn03.FieldName = "Bemerkungen"
        Me.ExportColumn03.MinWidth = 10
        Me.ExportColumn03.Name = "ExportColumn03"
        Me.ExportColumn03.Visible = True
        Me.ExportColumn03.VisibleIndex = 2
        Me.ExportColumn03.Width = 350
        '
        'ExportColumn04
        '
        Me.ExportColumn04.Caption = "Passwort"
        Me.ExportColumn04.FieldName = "Passwort"
        Me.ExportColumn04.Name = "ExportColumn04"
        Me.ExportColumn04.OptionsColumn.AllowShowHide = False
        '
        'GridView6
        '
        Me.GridView6.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ReportColumn01})
        Me.GridView6.GridControl = Me.GridControl1
        Me.GridView6.Name = "GridView6"
        Me.GridView6.OptionsView.ShowGroupPanel = False
        '
        'ReportColumn01
        '
        Me.ReportColumn01.Caption = "GridColumn16"
        Me.ReportColumn01.Name = "ReportColumn01"
        '
        'LayoutView1
        '
        Me.LayoutView1.ActiveFilterEnabled = False
        Me.LayoutView1.CardCaptionFormat = "Geschäftsdaten und Optionen"
        Me.LayoutView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.LayoutViewColumn() {Me.LayoutViewColumn1, Me.LayoutViewColumn2, Me.LayoutViewColumn3, Me.LayoutViewColumn4, Me.LayoutViewColumn5, Me.LayoutViewColumn6, Me.LayoutViewColumn7, Me.LayoutViewColumn8, Me.LayoutViewColumn9, Me.LayoutViewColumn10, Me.LayoutViewColumn11, Me.LayoutViewColumn12})
        Me.LayoutView1.GridControl = Me.GridControl1
        Me.LayoutView1.Name = "LayoutView1"
        Me.LayoutView1.OptionsBehavior.ScrollVisibility = CType(2, DevExpress.XtraGrid.Views.Base.ScrollVisibility)
        Me.LayoutView1.OptionsCustomization.AllowFilter = False
        Me.LayoutView1.OptionsCustomization.AllowSort = False
        Me.LayoutView1.OptionsItemText.TextToControlDistance = 0
        Me.LayoutView1.OptionsSingleRecordMode.StretchCardToViewHeight = True
        Me.LayoutView1.OptionsSingleRecordMode.StretchCardToViewWidth = True
        Me.LayoutView1.OptionsView.ShowCardExpandButton = False
        Me.LayoutView1.OptionsView.ShowCardFieldBorders = True
        Me.LayoutView1.OptionsView.ShowHeaderPanel = False
        Me.LayoutView1.PaintStyleName = "Flat"
        Me.LayoutView1.TemplateCard = Me.LayoutViewCard1
        '
        'LayoutViewColumn1
        '
        Me.LayoutViewColumn1.Caption = "Lizenzschlüssel"
        Me.LayoutViewColumn1.FieldName = "Lizenz"
        Me.LayoutViewColumn1.LayoutViewField = Me.layoutViewField_LayoutViewColumn10
        Me.LayoutViewColumn1.Name = "LayoutViewColumn1"
        Me.LayoutViewColumn1.OptionsColumn.ReadOnly = True
        '
        'layoutViewField_LayoutViewColumn10
        '
        Me.layoutViewField_LayoutViewColumn10.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn10.Location = New System.Drawing.Point(0, 0)
        Me.layoutViewField_LayoutViewColumn10.Name = "layoutViewField_LayoutViewColumn10"
        Me.layoutViewField_LayoutViewColumn10.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn10.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn10.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn2
        '
        Me.LayoutViewColumn2.Caption = "Firma/Kundenname"
        Me.LayoutViewColumn2.ColumnEdit = Me.repItemEinstName
        Me.LayoutViewColumn2.FieldName = "Name"
        Me.LayoutViewColumn2.LayoutViewField = Me.layoutViewField_LayoutViewColumn1
        Me.LayoutViewColumn2.Name = "LayoutViewColumn2"
        Me.LayoutViewColumn2.OptionsColumn.AllowEdit = False
        '
        'layoutViewField_LayoutViewColumn1
        '
        Me.layoutViewField_LayoutViewColumn1.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn1.Location = New System.Drawing.Point(0, 34)
        Me.layoutViewField_LayoutViewColumn1.Name = "layoutViewField_LayoutViewColumn1"
        Me.layoutViewField_LayoutViewColumn1.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn1.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn1.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn3
        '
        Me.LayoutViewColumn3.Caption = "Straße, Hausnummer*"
        Me.LayoutViewColumn3.ColumnEdit = Me.repItemEinstStrasse
        Me.LayoutViewColumn3.FieldName = "Strasse"
        Me.LayoutViewColumn3.LayoutViewField = Me.layoutViewField_LayoutViewColumn2
        Me.LayoutViewColumn3.Name = "LayoutViewColumn3"
        '
        'layoutViewField_LayoutViewColumn2
        '
        Me.layoutViewField_LayoutViewColumn2.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn2.Location = New System.Drawing.Point(0, 68)
        Me.layoutViewField_LayoutViewColumn2.Name = "layoutViewField_LayoutViewColumn2"
        Me.layoutViewField_LayoutViewColumn2.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn2.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn2.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn4
        '
        Me.LayoutViewColumn4.Caption = "PLZ, Ort*"
        Me.LayoutViewColumn4.ColumnEdit = Me.repItemEinstOrt
        Me.LayoutViewColumn4.FieldName = "Ort"
        Me.LayoutViewColumn4.LayoutViewField = Me.layoutViewField_LayoutViewColumn11
        Me.LayoutViewColumn4.Name = "LayoutViewColumn4"
        '
        'layoutViewField_LayoutViewColumn11
        '
        Me.layoutViewField_LayoutViewColumn11.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn11.Location = New System.Drawing.Point(0, 102)
        Me.layoutViewField_LayoutViewColumn11.Name = "layoutViewField_LayoutViewColumn11"
        Me.layoutViewField_LayoutViewColumn11.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn11.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn11.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn5
        '
        Me.LayoutViewColumn5.Caption = "Geschäftsführer"
        Me.LayoutViewColumn5.ColumnEdit = Me.repItemEinstGF
        Me.LayoutViewColumn5.FieldName = "Geschaeftsfuehrer"
        Me.LayoutViewColumn5.LayoutViewField = Me.layoutViewField_LayoutViewColumn3
        Me.LayoutViewColumn5.Name = "LayoutViewColumn5"
        '
        'layoutViewField_LayoutViewColumn3
        '
        Me.layoutViewField_LayoutViewColumn3.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn3.Location = New System.Drawing.Point(0, 136)
        Me.layoutViewField_LayoutViewColumn3.Name = "layoutViewField_LayoutViewColumn3"
        Me.layoutViewField_LayoutViewColumn3.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn3.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn3.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn6
        '
        Me.LayoutViewColumn6.Caption = "Steuernummer*"
        Me.LayoutViewColumn6.ColumnEdit = Me.repItemEinstSteuerNr
        Me.LayoutViewColumn6.FieldName = "Steuernummer"
        Me.LayoutViewColumn6.LayoutViewField = Me.layoutViewField_LayoutViewColumn4
        Me.LayoutViewColumn6.Name = "LayoutViewColumn6"
        '
        'layoutViewField_LayoutViewColumn4
        '
        Me.layoutViewField_LayoutViewColumn4.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn4.Location = New System.Drawing.Point(0, 170)
        Me.layoutViewField_LayoutViewColumn4.Name = "layoutViewField_LayoutViewColumn4"
        Me.layoutViewField_LayoutViewColumn4.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn4.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn4.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn7
        '
        Me.LayoutViewColumn7.Caption = "Umsatzsteuer-ID*"
        Me.LayoutViewColumn7.ColumnEdit = Me.repItemEinstUmstID
        Me.LayoutViewColumn7.FieldName = "UmsatzsteuerID"
        Me.LayoutViewColumn7.LayoutViewField = Me.layoutViewField_LayoutViewColumn5
        Me.LayoutViewColumn7.Name = "LayoutViewColumn7"
        '
        'layoutViewField_LayoutViewColumn5
        '
        Me.layoutViewField_LayoutViewColumn5.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn5.Location = New System.Drawing.Point(0, 204)
        Me.layoutViewField_LayoutViewColumn5.Name = "layoutViewField_LayoutViewColumn5"
        Me.layoutViewField_LayoutViewColumn5.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn5.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn5.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn8
        '
        Me.LayoutViewColumn8.Caption = "Telefonnummer"
        Me.LayoutViewColumn8.ColumnEdit = Me.repItemEinstTelefon
        Me.LayoutViewColumn8.FieldName = "Telefon"
        Me.LayoutViewColumn8.LayoutViewField = Me.layoutViewField_LayoutViewColumn6
        Me.LayoutViewColumn8.Name = "LayoutViewColumn8"
        '
        'layoutViewField_LayoutViewColumn6
        '
        Me.layoutViewField_LayoutViewColumn6.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn6.Location = New System.Drawing.Point(0, 238)
        Me.layoutViewField_LayoutViewColumn6.Name = "layoutViewField_LayoutViewColumn6"
        Me.layoutViewField_LayoutViewColumn6.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn6.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn6.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn9
        '
        Me.LayoutViewColumn9.AppearanceCell.Options.UseTextOptions = True
        Me.LayoutViewColumn9.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.LayoutViewColumn9.Caption = "Autospeichern-Intervall (in Minuten)"
        Me.LayoutViewColumn9.ColumnEdit = Me.repItemEinstAutoSaveInterval
        Me.LayoutViewColumn9.FieldName = "AutoSaveInterval"
        Me.LayoutViewColumn9.LayoutViewField = Me.layoutViewField_LayoutViewColumn7
        Me.LayoutViewColumn9.Name = "LayoutViewColumn9"
        '
        'layoutViewField_LayoutViewColumn7
        '
        Me.layoutViewField_LayoutViewColumn7.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn7.Location = New System.Drawing.Point(0, 272)
        Me.layoutViewField_LayoutViewColumn7.Name = "layoutViewField_LayoutViewColumn7"
        Me.layoutViewField_LayoutViewColumn7.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn7.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn7.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn10
        '
        Me.LayoutViewColumn10.Caption = "Passwort"
        Me.LayoutViewColumn10.ColumnEdit = Me.repItemEinstPasswort
        Me.LayoutViewColumn10.FieldName = "Passwort"
        Me.LayoutViewColumn10.LayoutViewField = Me.layoutViewField_LayoutViewColumn8
        Me.LayoutViewColumn10.Name = "LayoutViewColumn10"
        '
        'layoutViewField_LayoutViewColumn8
        '
        Me.layoutViewField_LayoutViewColumn8.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn8.Location = New System.Drawing.Point(0, 306)
        Me.layoutViewField_LayoutViewColumn8.Name = "layoutViewField_LayoutViewColumn8"
        Me.layoutViewField_LayoutViewColumn8.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn8.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn8.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn11
        '
        Me.LayoutViewColumn11.Caption = "Passwort bestätigen"
        Me.LayoutViewColumn11.ColumnEdit = Me.repItemEinstConfirmPasswort
        Me.LayoutViewColumn11.FieldName = "ConfirmPasswort"
        Me.LayoutViewColumn11.LayoutViewField = Me.layoutViewField_LayoutViewColumn9
        Me.LayoutViewColumn11.Name = "LayoutViewColumn11"
        '
        'layoutViewField_LayoutViewColumn9
        '
        Me.layoutViewField_LayoutViewColumn9.EditorPreferredWidth = 130
        Me.layoutViewField_LayoutViewColumn9.Location = New System.Drawing.Point(0, 340)
        Me.layoutViewField_LayoutViewColumn9.Name = "layoutViewField_LayoutViewColumn9"
        Me.layoutViewField_LayoutViewColumn9.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn9.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn9.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewColumn12
        '
        Me.LayoutViewColumn12.Caption = "Erscheinungsbild"
        Me.LayoutViewColumn12.ColumnEdit = Me.repItemEinstSkins
        Me.LayoutViewColumn12.FieldName = "Skins"
        Me.LayoutViewColumn12.LayoutViewField = Me.layoutViewField_LayoutViewColumn12
        Me.LayoutViewColumn12.Name = "LayoutViewColumn12"
        Me.LayoutViewColumn12.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'layoutViewField_LayoutViewColumn12
        '
        Me.layoutViewField_LayoutViewColumn12.EditorPreferredWidth = 140
        Me.layoutViewField_LayoutViewColumn12.Location = New System.Drawing.Point(0, 374)
        Me.layoutViewField_LayoutViewColumn12.Name = "layoutViewField_LayoutViewColumn12"
        Me.layoutViewField_LayoutViewColumn12.Size = New System.Drawing.Size(331, 34)
        Me.layoutViewField_LayoutViewColumn12.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.layoutViewField_LayoutViewColumn12.TextSize = New System.Drawing.Size(177, 13)
        '
        'LayoutViewCard1
        '
        Me.LayoutViewCard1.CustomizationFormText = "TemplateCard"
        Me.LayoutViewCard1.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.LayoutViewCard1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutViewField_LayoutViewColumn1, Me.layoutViewField_LayoutViewColumn2, Me.layoutViewField_LayoutViewColumn3, Me.layoutViewField_LayoutViewColumn4, Me.layoutViewField_LayoutViewColumn5, Me.layoutViewField_LayoutViewColumn6, Me.layoutViewField_LayoutViewColumn7, Me.layoutViewField_LayoutViewColumn10, Me.layoutViewField_LayoutViewColumn9, Me.item1, Me.item2, Me.layoutViewField_LayoutViewColumn8, Me.layoutViewField_LayoutViewColumn11, Me.layoutViewField_LayoutViewColumn12})
        Me.LayoutViewCard1.Name = "layoutViewTemplateCard"
        Me.LayoutViewCard1.OptionsItemText.TextToControlDistance = 0
        Me.LayoutViewCard1.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 450, 5, 5)
        Me.LayoutViewCard1.Text = "TemplateCard"
        '
        'item1
        '
        Me.item1.AllowHotTrack = False
        Me.item1.CustomizationFormText = "item1"
        Me.item1.Location = New System.Drawing.Point(0, 435)
        Me.item1.Name = "item1"
        Me.item1.Size = New System.Drawing.Size(331, 10)
        Me.item1.TextSize = New System.Drawing.Size(0, 0)
        '
        'item2
        '
        Me.item2.AllowHotTrack = False
        Me.item2.CustomizationFormText = "Felder mit * sind Pflichtfelder."
        Me.item2.Location = New System.Drawing.Point(0, 408)
        Me.item2.Name = "item2"
        Me.item2.Size = New System.Drawing.Size(331, 27)
        Me.item2.Spacing = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.item2.Text = "Felder mit * sind Pflichtfelder."
        Me.item2.TextSize = New System.Drawing.Size(177, 13)
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "  bis:"
        Me.BarEditItem2.Edit = Me.RepositoryItemDateEdit14
        Me.BarEditItem2.Id = 44
        Me.BarEditItem2.Name = "BarEditItem2"
        Me.BarEditItem2.Width = 110
        '
        'rpBuchungAbschliessen
        '
        Me.rpBuchungAbschliessen.Caption = "Abschließen"
        Me.rpBuchungAbschliessen.Id = 142
        Me.rpBuchungAbschliessen.Name = "rpBuchungAbschliessen"
        Me.rpBuchungAbschliessen.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        ToolTipTitleItem10.Text = "Schließt ausgewähltes Kassenbuch für ausgewählten Monat ab."
        SuperToolTip10.Items.Add(ToolTipTitleItem10)
        Me.rpBuchungAbschliessen.SuperTip = SuperToolTip10
        '
        'TimerAutoSave
        '
        Me.TimerAutoSave.Interval = 1000
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1264, 762)
        Me.Controls.Add(Me.GridControl1)
        Me.Controls.Add(Me.RibbonStatusBar1)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteBuchungenImMonat.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteBuchungenImMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemKassenbuch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemCmbReportKB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteReportVon.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteReportVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteReportBis.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemDteReportBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemBerichtsart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuHelpBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit14.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEdit14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditBuchungsdatum.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditBuchungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemBelegNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditBelegtag.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repDateEditBelegtag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookupBez, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookUpEditBezView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookupBKNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookUpEditBKNummerView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemSteuersatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookupKStName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookUpEditKStNameView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookupKStIDNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repGridLookUpEditKStIDNummerView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemAbgeschlossen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemExportBemerkungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstAutoSaveInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstConfirmPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstGF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstSteuerNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstUmstID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemEinstSkins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.repItemBKontoNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutViewField_LayoutViewColumn12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewCard1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.item2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
