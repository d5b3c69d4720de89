' Declares the designer-held half of a DevExpress form: the control fields that the form's other
' partial code can wire by Handles clauses, the private DataSet, ID and flag fields that code
' shares, and the Dispose override. Disposal frees the component container first and then hands
' off to the XtraForm base.
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports MelranexBL
Imports DevExpress.XtraEditors.Repository

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditPropertyTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, not during finalization, and only
        ' when the container was ever created; otherwise components stays Nothing and is skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources are freed even when
        ' disposing is False or no container exists.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to one
    ''' of these fields moves those handlers to the new object; Friend makes them reachable from
    ''' anywhere in the assembly.
    ''' </summary>
    Friend WithEvents chkAdd As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkScanned As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubsettings As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tbTemplate As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tbpProfile As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpSecurity As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tbpAudit As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents imgUser As DevExpress.Utils.ImageCollection
    Friend WithEvents chkPreventEditProfile As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPreventEditSec As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPreventEditAudit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExport As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdEdit As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdAdd As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdRemove As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkNotes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkPrint As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOverWrite As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUndoCheckOut As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShare As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWFComplete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFCancel As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAssignFlag As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWFInitiate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSharedSpace As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblExportMsg As DevExpress.XtraEditors.LabelControl

    ''' <summary>
    ''' Dim at class level makes these fields Private, so only this class's partial parts share
    ''' them; the DataSets and Strings start as Nothing and the Booleans as False until other code
    ''' sets them.
    ''' </summary>
    Dim dsTemplate As DataSet
    Dim blnfrmEditMode As Boolean
    Dim strTemplateID As String
    Dim strTemplateType As String
    Dim blnClickUser As Boolean
    Dim strOwnID As String
    Dim blnclbxRight As Boolean
    Dim dsFileright As DataSet
    Dim blnOwnerChange As Boolean
    Dim blnSecurity As Boolean

    Friend WithEvents rpiChkReq As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents rpiDefault As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    ''' <summary>
    ''' Unlike their WithEvents neighbours, these two combo box repository items cannot be targets
    ''' of Handles clauses, so any event on them must be attached with AddHandler.
    ''' </summary>
    Dim rpiCmbt As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Dim rpiCmbs As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents rpiChkbox As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim blnclbxOtherRight As Boolean
    Dim blnAlertSettingCheck As Boolean

End Class
