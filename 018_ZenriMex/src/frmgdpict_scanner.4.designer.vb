Partial Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents tbtnclosecrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnapplycrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnresetcrop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnclosecrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents tbtnApplycrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnresetcrop1 As DevExpress.XtraBars.BarLargeButtonItem
    Friend WithEvents popmnuEraser As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tbtnSmallErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMediumErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnLargeErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnErase As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbspnLeft As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditLeft As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnTop As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditTop As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnHeight As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditHeight As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents tbspnWidth As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemSpinEditWidth As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemSpinEdit8 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents BarCrop As DevExpress.XtraBars.Bar
    Friend WithEvents tbtnNegate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnPrevDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstDoc As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnNextDoc As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bstspace As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents gdUndo As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvUndo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tbtnUndo As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepoGridLookUp_Undo As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemCheckedComboBoxEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit
    Friend WithEvents repLkupUndo As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemComboBox3 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents PopupMenuUndo As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents tbstBlbkPg As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents Label3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlRadiogrpscanner As DevExpress.XtraEditors.PanelControl
    Friend WithEvents hypsimAddEditScanSetting As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents hypAddEditScanSetting As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PopupMenu8 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents ImglstSmall As System.Windows.Forms.ImageList
    Friend WithEvents btnBatImportSel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnApplyToAll As DevExpress.XtraEditors.SimpleButton

End Class
