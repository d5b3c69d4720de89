Imports DevExpress.XtraEditors

Partial Class frmCabinetWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents LabelControl2 As LabelControl
    Friend WithEvents LabelControl1 As LabelControl
    Friend WithEvents LabelControl5 As LabelControl
    Friend WithEvents cmdDownSec As SimpleButton
    Friend WithEvents cmdUpSec As SimpleButton
    Friend WithEvents gdSection As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSection As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdEditSection As SimpleButton
    Friend WithEvents cmdRemoveSection As SimpleButton
    Friend WithEvents cmdAddSection As SimpleButton
    Friend WithEvents LabelControl6 As LabelControl
    Friend WithEvents RdoSectype As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents lnkChangeIcon As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cmdIconOk As SimpleButton
    Friend WithEvents hypAddRemove As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents cmdIconClose As SimpleButton
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
    Friend WithEvents layoutIcon As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents layoutIconCard As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEdit As SimpleButton
    Friend WithEvents cmdAdd As SimpleButton
    Friend WithEvents cmdRemove As SimpleButton
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrintE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwriteE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotesE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pnlAudit As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlAlertsEvents As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlsectionNote As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkUndoCheckOut As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUndoCheckoutE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdRemAllSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShareE As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWFComplete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancel As DevExpress.XtraEditors.CheckEdit
End Class
