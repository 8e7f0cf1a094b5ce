Namespace KassenbuchII
Partial Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Auto Generated Fields --- do not edit"
    Friend WithEvents RibbonPageGroup2 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnKBFind As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents repItemEinstSkins As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents LayoutViewColumn12 As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents layoutViewField_LayoutViewColumn1 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn10 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn2 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn11 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn3 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn4 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn5 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn6 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn7 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn8 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn9 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents layoutViewField_LayoutViewColumn12 As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents item1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents item2 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents RibbonPageGroup19 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup20 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup21 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup22 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents repItemBKontoNr As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents chkAlleBuchungen As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents btnResetAnsicht As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroup14 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup15 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup16 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup17 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroup18 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents stcZoomAndCurrReportPage As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnUpdateMWSTSatz As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents KontoColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn17 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn8 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents repGridLookupKStName As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents repGridLookUpEditKStNameView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents repGridLookupKStIDNummer As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents repGridLookUpEditKStIDNummerView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents repGridLookupBKNummer As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents repGridLookUpEditBKNummerView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnFernwartung As DevExpress.XtraBars.BarButtonItem
#End Region

    Private Enum Summe As Byte
        Einnahme = 1
        Ausgabe = 2
        UmSteuer = 3
        Vorsteuer = 4
    End Enum
End Class
End Namespace
