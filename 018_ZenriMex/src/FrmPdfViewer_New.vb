' Declares the fields of a DevExpress form that hosts an ActiveX PDF-XChange editor control next
' to docking panels, bar menus, a description memo, a notes control and profile property editors.
' It also declares private state fields, public PDFXEdit SDK interface references and picture and
' notes lists for code in the class's other partial parts. Only Dispose is implemented here: it
' frees the designer's component container before handing cleanup to the base form.
Imports DevExpress.XtraBars
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Threading
Imports DevExpress.Utils.CommonDialogs
Imports System.ComponentModel
Imports MelraNexDocViewer
Imports DevExpress.XtraEditors.Repository
Imports MelraNexApp
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars.Docking
Imports System.Net.Mail
Imports MelraNexWFHistory
Imports DVEmailSender
Imports DevExpress.XtraRichEdit
Imports System.Drawing.Printing
Imports ProfileProperty
Imports DevExpress.XtraSpellChecker
Imports dvListExportAs
Imports RecordManagement
Imports DevExpress.Pdf
Imports CustomEditor
Imports ActivityLog
Imports DevExpress.XtraEditors.TextEditController
Imports TwoFactorAuth_Net
Imports System.Net.WebRequestMethods
Imports DevExpress.XtraBars.Localization
Imports PDFXEdit


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPDFViewer_new
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other partial parts attach with Handles clauses, and the
    ''' designer assigns every control field, so each is Nothing until the form is initialized.
    ''' </summary>
    Friend WithEvents pdfctrl As AxPDFXEdit.AxPXV_Control
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents dcProfileProp As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents SplitterControl2 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents grpDesc As DevExpress.XtraEditors.GroupControl
    Friend WithEvents MemoDesc As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents cmdEditDesc As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseDesc As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DocNotesWindow As ctlDocumentNotes
    Friend WithEvents SplitterControl1 As DevExpress.XtraEditors.SplitterControl
    Friend WithEvents ProfileWindow As DevExpress.XtraEditors.GroupControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCloseProfile As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ProfileProperties1 As ProfileProperty.ProfileProperty
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tbtnRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFilename As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents tbtnPrevPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNextPict As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents imglstPreview As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, so only this form's partial parts can
    ''' read them; numeric and Boolean ones start at zero or False, the rest at Nothing.
    ''' </summary>
    Dim PreviewSize As String
    Dim fCustomInitSDK As Boolean
    ''' <summary>
    ''' Public and not sized here, so it stays Nothing until code creates or assigns an array;
    ''' callers must check for that before reading its length.
    ''' </summary>
    Public nIDS() As Integer
    Dim strmode As String
    Dim thrsign As Thread
    Dim eventIdActiveDocBeforeClose As Integer
    Dim evendidaskforsavedest As Integer
    Dim eventbeginPropDialog As Integer
    Dim eventbeforeShowContextMenu As Integer
    Dim eventcustombars As Integer
    Dim _IsOpenFromExplorer As Boolean
    Dim memorystreamPDFViewer As MemoryStream
    Dim strFileId As String
    Dim strfladrs As String
    Dim strflname As String
    Dim blndisable As Boolean
    Dim OWNERID As Object
    Dim SEID As Object
    Dim ext As String
    Dim strFileName As String

    Dim ParentID As String
    Dim iZoomMode As PXV_ZoomMode

    ''' <summary>
    ''' These SDK interface references are Public, so code outside the form can read or replace
    ''' them; each is Nothing until assigned.
    ''' </summary>
    Public pxsInst As IPXS_Inst
    Public pxcInst As IPXC_Inst
    Public uiInst As IUIX_Inst
    Public fsInst As IAFS_Inst
    Public auxInst As IAUX_Inst
    Public strStream As PDFXEdit.IStream

    Public filestream As FileStream
    Private cmdsaveas As IUIX_Cmd
    Private cmdrightview As IUIX_Cmd
    Private cmdsaveas1 As IUIX_Cmd
    Private cmdrightview1 As IUIX_Cmd
    Private cmdEditDV As IUIX_Cmd
    Private PdfEditorCommandHandlerobj As PdfEditorCommandHandler1
    Public mainfrmCntViewer As Integer
    Dim blnflrm As Boolean
    Dim stroldfilename As String

    ''' <summary>
    ''' None of these ArrayList fields is created here, so they must be created with New before any
    ''' Add or index access.
    ''' </summary>
    Dim arrPictureFiles As ArrayList
    Dim ipic As Integer
    Dim arrNotes As ArrayList
    Dim arrSecurityID As ArrayList
    Dim arrOwnerID As ArrayList
    Dim arrDesc As ArrayList

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, and managed components must
        ' not be touched then; components can also be Nothing if the designer never created the
        ' container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, so the form's own resources and child controls are
        ' released even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
