' Declares the designer-generated part of a DevExpress form, holding its cancel button and label
' and the private and public fields that keep state between events. The fields cover tree list
' nodes, sort settings, OCR text, file lists, GdPicture imaging and PDF objects, a worker thread
' and a cancellation source. Win32 imports let the form build icons and release GDI handles.
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports ProfileProperty
Imports DevExpress.XtraTreeList.Columns
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl

    Private ShowPanel As DisplayPnl
    Private preNode As TreeListNode
    Private memorystreamPDFViewer As MemoryStream
    Private sortString_WF As String
    Private strAscDesc_WF As String
    Private sortinfo As Hashtable
    Private blnRename_trvFillingLoc As Boolean
    Private strOldObjName As String
    Private tempnode As TreeListNode
    Private arrwf As Hashtable
    Private blnUpdating As Boolean
    Private blncallLostFocs As Boolean
    Private parNode As TreeListNode
    Private crntcursor As Cursor
    Private ocrtext As String
    Private focusedcontrol As Object
    Private blnZoneOCR As Boolean
    Private colNode As TreeListNode
    Private focNode As TreeListNode
    Private dtTable As DataTable
    Public blntrvfilling As Boolean
    Private strfladrs As String
    Private strflname As String
    Private strFileId As String
    Private arrPictureFiles As ArrayList
    Private arrFileName As ArrayList
    Private oGdPictureImaging As GdPicture10.GdPictureImaging
    Private GDPicPDF As GdPicture10.GdPicturePDF
    Private Main_image_id As Integer
    Private ipic As Integer
    Private ViewMode As ViewerMode
    Private blnWFClickGrid As Boolean
    Private dtProp_WFServer As DataTable
    Private dtDesc_WFServer As DataTable
    Private downHitInfo As GridHitInfo
    Private HitPoint As Point
    Private threadFileCount As Threading.Thread
    Private blnClickOnColumnSeperator As Boolean
    Public dsTree As DataSet
    Private Tracelog As Boolean
    ''' <summary>
    ''' Calling Cancel on this source signals every operation that holds its token, and the source
    ''' should be disposed once it is no longer needed.
    ''' </summary>
    Private cts As CancellationTokenSource
    Private blnExpanded As Boolean

    ''' <summary>
    ''' Takes a pointer to an ICONINFO structure and returns a new icon handle, or zero on failure;
    ''' the caller owns that handle and must free it with DestroyIcon.
    ''' </summary>
    Private Declare Function CreateIconIndirect Lib "user32.dll" (ByVal iconInfo As IntPtr) As IntPtr
    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal handle As IntPtr) As Boolean
    ''' <summary>
    ''' Frees a GDI object such as a bitmap; CreateIconIndirect copies the bitmaps named in
    ''' ICONINFO, so those bitmaps still need deleting separately.
    ''' </summary>
    Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
End Class
