<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tbTemplate As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbpFolder As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpProfile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpAudit As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Label1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gdFolderTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFolderTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewFolderTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAuditTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSecurityTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdProfileTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdFolderTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GrdProfileTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfileTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewProfTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdProfile As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvprofile1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewSecTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdRight As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvRight As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents grdSecruityTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvSecurityTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdDelAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewAuditTemp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ChkAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVersion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkView As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRoute As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRestore As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRename As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPerDeleted As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMoved2Trash As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedout As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCopy As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckedin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedOwner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSecurity As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents grdAuditTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvAuditTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverwrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUndoCheckOut As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tbpFile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents cmdDeleteFileTemlate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditFileTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdNewFileTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents grdFileTemplate As DevExpress.XtraGrid.GridControl
    Friend WithEvents grvFileTemplate As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnFileTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkWFCancel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFComplete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEmailtemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tbpEmail As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnnew As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdEmailTempl As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvEmailTempl As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents chkSharedSpace As DevExpress.XtraEditors.CheckEdit
End Class
