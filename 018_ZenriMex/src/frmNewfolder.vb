Imports MelranexBL
Imports System.Security.Cryptography
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraEditors.Repository
Imports dvUserDefaults.clsUserDefaults
Imports dvAttachment.BlAttachment
Imports DVCommon.CommonClass
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents imgProfProp As DevExpress.Utils.ImageCollection
    Friend WithEvents pnlProCsvVisible As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SpellChecker1 As DevExpress.XtraSpellChecker.SpellChecker

    Dim StrParentId As String
    Dim blnRollback As Boolean
    Private SecurityTid As String
    Private AuditTid As String
    Private ProfileTId As String
    Dim blnIconChange As Boolean
    Dim sectionID As String
    Dim blnSection As Boolean
    Dim strSecID As String
    Dim strFullParentIDPath As String
    Dim blnAuditInherit As Boolean
    Dim blnwf As Boolean
    Dim strsection As String
    Dim dtProfileIndex As DataTable
    Dim dtTempTable As DataTable
    ''' <summary>The wait box WaitDialogFrm shows while the folders of a CSV file are made.</summary>
    Private WaitDlgForm As DevExpress.Utils.WaitDialogForm
    ''' <summary>
    ''' Public, so code outside the form can read or replace this value directly. Nothing here
    ''' guards the field.
    ''' </summary>
    Public strFlFldrId As String
    Dim blnFillpropVal As Boolean 'To check whether to fill the property value for a folder
    Dim strProfId As String

    Private blndynamiclocation As Boolean
    Private blndynamicfilename As Boolean

    Private blnds As Boolean
    Private strorgprofid As String

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. On the finalizer path
        ' (disposing is False) they may already be finalized, so they are left alone. components
        ' stays Nothing when the designer adds no non-visual components, hence the check.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths so the form's own handle and child controls are always
        ' released. It comes after the component container is disposed.
        MyBase.Dispose(disposing)
    End Sub

End Class
