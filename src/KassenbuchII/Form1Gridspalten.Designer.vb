Namespace KassenbuchII
Partial Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents KBColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents KontoColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KontoColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KontoColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KontoColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn0 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn13 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn14 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn16 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn15 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents rpBuchungAbschliessen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAbschließen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnTaschenrechner As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup6 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnLizenz As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBeenden As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup5 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnAbschließenRückgängig As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents repItemAbgeschlossen As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents btnAlleSpeichern As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents cmbReportKB As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repItemCmbReportKB As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents dteReportVon As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repItemDteReportVon As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents btnKStNeu As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnKStÄndern As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnKStLöschen As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents rpKostenstelle As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup7 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents GridColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents KStColumn01 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KStColumn02 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KStColumn03 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView5 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ExportColumn01 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repItemKassenbuch As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents dteReportBis As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repItemDteReportBis As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents ExportColumn02 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ExportColumn03 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView6 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ExportColumn00 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repItemExportBemerkungen As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents ReportColumn01 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents cmbBerichtsart As DevExpress.XtraBars.BarEditItem
    Friend WithEvents repItemBerichtsart As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents stcGeschäftsdaten As DevExpress.XtraBars.BarStaticItem
End Class
End Namespace
