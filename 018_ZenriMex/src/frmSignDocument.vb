Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors

Imports System.Threading
Imports System.Windows.Forms

Imports DevExpress.XtraEditors.FolderBrowserDialog

Imports System.Data
Imports DevExpress.XtraSpellChecker
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.DirectoryServices


Imports ST = System.Threading.Thread

Imports MelraNexApp.MelraNexApp
Imports MelraNexApp.clsDVCommon

Imports MelraNexApp.clsDocstouchMain
Imports MelraNexBL
Imports DVDevPDFXView
Imports AIServiceLog.clsAIServiceLog

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A False disposing comes from the finalizer, where the managed components must not be
        ' touched, so they are released only on an explicit Dispose; components stays Nothing
        ' until the designer adds something that needs a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths and comes last, so the form's own resources go only
        ' after its components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents btnZoomin As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnzoomout As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem2 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarListItem1 As DevExpress.XtraBars.BarListItem
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tbtnThumb As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pnlright As DevExpress.XtraEditors.PanelControl

    Dim strid As String
    Public blnDonotshowform As Boolean


    Dim strfile As String 'Variable which holds information about file

    Private m_imageSignature As Integer
    Private m_clone As Integer 'For PDF with WIA(add image)
    ''' <summary>
    ''' In a Dim list, each As applies to every name before it that has no type, so all four flags
    ''' are Boolean and start False.
    ''' </summary>

    Private m_CurrentThumbnail As Integer
    Dim dtsignatures As DataTable

    Dim crntpg As Int32
    Dim totalpg As Int32
    ''' <summary>
    ''' The As clauses split this list by position: SIGN_NAME, BLNSIGNNAME and SIGN_REASON are
    ''' String despite the BLN prefix, and BLNCERTIFY is the Boolean. intCERTIFY starts at 0, the
    ''' strings start as Nothing and BTSIGN starts as Nothing rather than an empty array.
    ''' </summary>
    Dim BTSIGN As Byte()
    Dim th As System.Threading.Thread
    ''' <summary>
    ''' All six are String and start as Nothing, not an empty string.
    ''' </summary>
    Dim firstnm, lastnm, email, company, initials, stext As String

    Dim thrsign As System.Threading.Thread
    Dim showdisplaySignPnl As displaySignpnl ' Used to solve freeze issue (Delegate used to show signature panel)

    Dim showdisplayTree As DisplaySignTree ''Used to solve freeze issue (Delegate used to display the signature tree)

    Dim blnstopthreadSign As Boolean 'Flag to priovide Cancel feature

    Dim strUserFirstname_SI As String ' userfirstname in signature
    Dim strUserLastname_SI As String ' userlastname in signature
    Dim strUserFullname_SI As String  ' userfullname in signature
    Dim strUserEmail_SI As String ' useremail in signature
    Dim strCompany_SI As String
    Dim DIGSIGN_SIZE As String


    Dim blnThreadStoped As Boolean

End Class
