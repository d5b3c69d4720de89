Partial Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents pbxDeletePT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteST As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents pbxDeleteAT As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tabProperty As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents ProfileProperties1 As ProfileProperty.ProfileProperty
    Friend WithEvents cmdApplySubFolderProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderIndex As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderSec As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdApplySubFolderColumns As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUndoCheckout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFComplete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tabGeneral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents txtGen_Desc As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblGen_Desc As DevExpress.XtraEditors.LabelControl
    Friend WithEvents pnlGen_Rest As DevExpress.XtraEditors.GroupControl
    Friend WithEvents hypClearIconFolder As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lnkChangeIconFolder As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents PictIconFolder As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblGen_Rest_Icon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblGen_Rest_FolderTemplate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lkupFolderTemplate As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents lblGen_Rest As DevExpress.XtraEditors.LabelControl
    Friend WithEvents HypCLearIconGen As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents lblGen_Icon As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PictIconGen As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents HypChangeIconGen As DevExpress.XtraEditors.HyperLinkEdit
    Friend WithEvents pnlIcon As DevExpress.XtraEditors.PanelControl
    Friend WithEvents gdIcon As DevExpress.XtraGrid.GridControl
End Class
