Namespace KassenbuchII
Partial Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents rpEinstellungen As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup12 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents TimerAutoSave As Timer
    Friend WithEvents repItemBelegNr As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents LayoutView1 As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents LayoutViewColumn2 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn3 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn5 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn6 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn7 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn8 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn9 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents repItemEinstAutoSaveInterval As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents btnEinstSpeichern As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemTextEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents LayoutViewColumn10 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewColumn11 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents ExportColumn04 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutViewColumn1 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents repItemEinstConfirmPasswort As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstPasswort As DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents repItemEinstName As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstGF As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstSteuerNr As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstUmstID As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstTelefon As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents btnHilfe As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenuHelpBtn As DevExpress.XtraBars.PopupMenu
    Friend WithEvents btnKBHilfe As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnAboutKB As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents KBColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KBColumn9 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repItemSteuersatz As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents repGridLookupBez As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents repGridLookUpEditBezView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents repDateEditBelegtag As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents LayoutViewColumn4 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents repItemEinstStrasse As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repItemEinstOrt As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents repDateEditBuchungsdatum As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents KontoColumn5 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents KontoColumn7 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnKBFilter As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
