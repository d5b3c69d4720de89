Partial Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents lblDbSizeValue As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDBSize As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnTotalFileProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnNewFilesUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnNewFilesCabinet As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbRange As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents dtTo As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtFrom As DevExpress.XtraEditors.DateEdit
    Friend WithEvents dtTo1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents cmbRange1 As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents dtFrom1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker
End Class
