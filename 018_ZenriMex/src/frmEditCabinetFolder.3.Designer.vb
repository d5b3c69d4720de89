Partial Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents RdoSectype As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lkupSection As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents cmdIconOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkReOCR As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblReocr As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRStatusVal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOCRStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pbxDeletePT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteST As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteAT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabProperty As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents ProfileProperties1 As ProfileProperty.ProfileProperty
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAccess As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblModify As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrintE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwriteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotesE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlAlert1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtVer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnEditAlert As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkUndoCheckout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUndoCheckOutE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdRemAllSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkApplyToAllUsers As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdNewProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lbltempateval As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbltempate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
End Class
