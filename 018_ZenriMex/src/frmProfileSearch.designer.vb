Partial Class frmProfileSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents gvContentSearch As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
    Friend WithEvents lblContentSearchMsg As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpProfile As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents popmnuConditions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popbtnAnd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popbtnOr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents replkpedit_static As ProfileProperty.RepositoryItemCustomGridLookUpEdit
    Private WithEvents reppopContainerDate As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit

    Private WithEvents repbtn_Add_minus As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Private WithEvents reppopContainerDate_srch As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Private WithEvents lkpdateLookupedit As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents lkpdatecriteria As DevExpress.XtraEditors.LookUpEdit
    Private WithEvents repcmbProfCond As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private WithEvents repspnedit As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Private WithEvents repDateedit As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents repLkpupEdit As ProfileProperty.RepositoryItemCustomGridLookUpEdit
    Private WithEvents repLkpupEdit_UG As ProfileProperty.RepositoryItemCustomGridLookUpEdit
    Private WithEvents reptxtedit As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
End Class
