Partial Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents cbkSize As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Label4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSearch As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grpProfile As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dtpFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtpThrough As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lkupOwner As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lkupCheckout As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents grpSize As DevExpress.XtraEditors.GroupControl
    Friend WithEvents grpDate As DevExpress.XtraEditors.GroupControl
    Friend WithEvents spnSize As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents spnDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents cmbSize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ToolTipCtlProfile_Search As DevExpress.Utils.ToolTipController
    Friend WithEvents mruSearchText As DevExpress.XtraEditors.MRUEdit
    Friend WithEvents ChkAnnotation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents imlImage As System.Windows.Forms.ImageList
    Friend WithEvents GrpFlag As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgCmbFlag As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents lblflag As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cbkflag As DevExpress.XtraEditors.CheckEdit
End Class
