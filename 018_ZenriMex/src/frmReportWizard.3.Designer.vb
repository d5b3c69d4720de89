Partial Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents grpDate As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblDaysTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpThrough As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtpFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents rdoDays As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lbldays As DevExpress.XtraEditors.LabelControl
    Friend WithEvents spnDays As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblthru As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblFrom As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rdoDate As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cmdDateMode As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cbkDate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents grpDefProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdAvailProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAvailProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdDefCol As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvDefCol As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grpAssgProp As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gdAssgProp As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAssgProp As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdRemoveProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAddProperty As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDown As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdUp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtsearch As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cmbpapersize As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmbOrientation As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtReportFooter As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtReportHeader As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtReportTitle As DevExpress.XtraEditors.TextEdit
    Friend WithEvents clrEvenRows As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents clrOddRows As DevExpress.XtraEditors.ColorPickEdit
    Friend WithEvents PanelControl4 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl5 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents cmbsortorder1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lkpSelectcolumns1 As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkpSelectcolumns2 As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents cmbsortorder2 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents imgColUserGroup As DevExpress.Utils.ImageCollection
    Friend WithEvents rdoOption As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents chkarchive As DevExpress.XtraEditors.CheckEdit
    Private WithEvents repspn As New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit

End Class
