' Declares the image editor form's shared state: GdPicture imaging and PDF objects, page counters,
' undo counters, selection and crop coordinates, and signing options. It also declares the interop
' types and Win32 imports the form uses to send mail through Simple MAPI and to build and release
' icons from GDI handles. The class is partial, so these fields are shared with its other parts.
Option Strict On
Imports System.IO
Imports GdPicture10
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports DVBL
Imports DVSecurity
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.LookAndFeel
Imports System.Web
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraReports.Native
Imports DevExpress.XtraReports.UI
Imports Microsoft.Office.Interop
Imports AIAssistant

Partial Public Class frmImageEditor

#Region "Declaration"
    Dim frmobjEdgeFillup As frmEdgeFillup
    Private DPI As Single
#End Region
#Region "Variable declarations"
    Dim blncheckin_cancelled As Boolean
    Dim WithEvents chng_dataview As DataView
    Dim Edge_fillupTop As Single
    Dim Edge_fillupBottom As Single
    Dim Edge_fillupLeft As Single
    Dim Edge_fillupRight As Single
    Dim Edge_fillupColor As System.Drawing.Color
    Dim erasersize As Single
    Dim clr As Color
    Dim ilkpUnDo As Integer
    Dim strbackup_OrgFile As String
    Dim strCurrentfilename As String
    Dim blnupdatingTracker As Boolean
    Dim tmp_main_image_id As Integer
    Dim iCurrentPageID As Integer
    Dim totalpagecount As Integer
    Dim m_imageSignature As Integer
    Dim PAGECOUNTER As Integer
    Dim pkChangeid As Integer
    Dim blnNegate As Boolean
    Dim blnhighlight As Boolean
    Dim blnselectionerase As Boolean
    Dim strFileIDPath As String
    Dim blnredact As Boolean
    Dim oGdPictureImaging As GdPictureImaging
    Dim InputPDF As GdPicturePDF
    Dim strfilename As String

    Dim m_img As Integer
    Dim t_left As Integer
    Dim t_top As Integer
    Dim t_width As Integer
    Dim t_height As Integer

    Dim strImageEditorFldrNm As String

    Private dsImageEditor As DataSet
    Private dtMaster As DataTable
    Private dtChild As DataTable
    Private dtChanges As DataTable

    Private dscounter As Integer

    ''' <summary>
    ''' Both lists are declared without New, so they are Nothing until an instance is assigned.
    ''' </summary>
    Private arrpagesdeleted As ArrayList
    Private arrPages_del_blank As ArrayList
    Private iundocntr As Integer

    'crop
    Private x1 As Integer
    Private y1 As Integer
    Private x2 As Integer
    Private y2 As Integer
    Private wd As Integer
    Private ht1 As Integer
    Private ipgcnt As Integer
    'end

    Private strorgfilename As String
    Private blnclose As Boolean
    Private blnundocheckoutfrommain As Boolean

    Private IMGEDITOR_SIZE As String
    Private IMGEDITOR_LOC As String

    'For D-Sign and Approve
    Private SIGN_NAME As String
    Private SIGN_REASON As String
    Private SIGN_TIMESTAMP As Boolean
    Private SIGN_DESIG As String
    Private SIGN_DESIGCHK As Boolean

#End Region
#Region "Send Mail"

    'Note: FUNCTION IS TO SEND THE MAIL VIA OUTLOOK
    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_DIALOG As Integer = &H8

    Private m_attachments As List(Of String)
    Private Structure MapiMessage_
        ''---- Replaced the MapiFileDesc array with
        ''    an List (Of String)
        Dim m_attachments As List(Of String)

    End Structure

    ''' <summary>
    ''' Sequential layout keeps fields in declared order so the marshaller matches the native MAPI
    ''' struct, so fields must not be reordered or added. String fields go to native code as ANSI
    ''' string pointers.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure MapiFileDesc
        Dim reserved As Integer
        Dim flags As Integer
        Dim position As Integer
        Dim path As String
        Dim name As String
        Dim type As Integer
    End Structure

    ''' <summary>
    ''' Field order mirrors the native MapiMessage layout that MAPISendMail reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure MapiMessage
        Dim reserved As Integer
        Dim subject As String
        Dim noteText As String
        Dim messageType As String
        Dim dateReceived As String
        Dim conversationID As String
        Dim flags As Integer
        ''' <summary>
        ''' The originator, recipients and files fields point to unmanaged arrays of MapiRecipDesc
        ''' or MapiFileDesc. Each count must match its array length, and the caller must allocate
        ''' and free that memory around the call.
        ''' </summary>
        Dim originator As IntPtr
        Dim recipientCount As Integer
        Dim recipients As IntPtr
        Dim fileCount As Integer
        Dim files As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Private Structure MapiRecipDesc
        Dim reserved As Integer
        Dim recipientClass As Integer
        Dim name As String
        Dim address As String
        Dim eIDSize As Integer
        Dim entryID As Integer
    End Structure

    ''' <summary>
    ''' A Declare statement marshals strings as ANSI by default, which is what MAPI32 expects. The
    ''' last argument is reserved and must be 0, and a return of 0 means success.
    ''' </summary>
    Private Declare Function MAPISendMail Lib "MAPI32.DLL" _
        (ByVal sess As IntPtr, ByVal hwnd As IntPtr, _
        ByRef message As MapiMessage, ByVal flg As Integer, ByVal rsv As Integer) As Integer
#End Region
    ''' <summary>
    ''' Builds an icon handle from a pointer to an ICONINFO structure. Each handle returned must
    ''' later be passed to DestroyIcon, or it stays allocated.
    ''' </summary>
    <DllImport("user32.dll")> _
      Private Shared Function CreateIconIndirect(ByVal iconInfo As IntPtr) As IntPtr

    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
      Private Shared Function DestroyIcon(ByVal handle As IntPtr) As Boolean

    End Function

    ''' <summary>
    ''' Frees GDI handles, such as bitmaps from Bitmap.GetHbitmap or those named in ICONINFO, which
    ''' the garbage collector never releases.
    ''' </summary>
    <DllImport("gdi32.dll")> _
      Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean

    End Function

End Class
