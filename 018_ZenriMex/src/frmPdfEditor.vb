Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports VSPDFEditorX
Imports System.IO
Imports System.Drawing.Imaging
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnSnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnBringFront As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnSendBack As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnObjProp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnFront As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsendback As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnGrpSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnuUnGrpSelection As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnsnapshot As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnbookmark As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnCheck_In As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnSplit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnNewPage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnMerge As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnReorder As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnExportJpg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnDeletePg As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tbtnextractText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnPrintOptions As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarStaticItem3 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents tbtnCheckIn As DevExpress.XtraBars.BarLargeButtonItem

    Dim ds As DataSet    'Variable to store fonts dataset
    Dim strFullParentIDPath As String    'Parent path of the document
    ''' <summary>
    ''' Starts at 0 until a zoom level is stored, so a read before then gets 0 rather than a real
    ''' zoom level.
    ''' </summary>
    Dim izoom As Integer    'Used to store toolbar zoomlevel
    Dim blnpswd As Boolean    'True-password control is availble,false-password control is not availble
    Dim objfrmpswd As frmPdfPswd  'Variable to store password dialog object
    ''' <summary>
    ''' Starts as Nothing. Calling a member such as Length on it before it is assigned throws
    ''' NullReferenceException.
    ''' </summary>
    Dim strmergepswd As String    'Variable to store merge password
    Dim strfltosave As String    'Variable to store file path for save,save as of the document 
    Dim blnIsLink As Boolean    'True-script edit and false-document edit
    Dim strFullParentIDPathLnk As String  'Variable to store parent path of document to merge/new
    Dim blnPrintOptions As Boolean     'True visibility of "print Pdf option" false-hide the menu item
    Dim objpdf As IVSPDFObj
    Dim objFrmFind As frmpdfFind     'Variable to store full text search dialog object
    Dim objfrmPdfGoto As FrmPDFGoTo      'Variable to store goto dialog object
    Dim strfladrs As String    'Variable to store temp directory of the machine 

    Public blnOpenCancelled As Boolean

    Dim stampText As String
    ''' <summary>
    ''' In VB.NET both names in this declaration are typed String, and both start as Nothing.
    ''' </summary>
    Dim SEID, OWNERID As String

#Region "Variable Declaration and assignment for merge option"
    ''' <summary>
    ''' Shared, so this flag and the encoder fields below exist once for the application domain
    ''' rather than once per window. A value set while one editor is open is still set when the next
    ''' editor opens.
    ''' </summary>
    Private Shared encoderAssigned As Boolean
    ''' <summary>
    ''' Nothing until something assigns it. Image.Save given a Nothing codec throws
    ''' ArgumentNullException.
    ''' </summary>
    Private Shared tifImageCodecInfo As ImageCodecInfo

    ''' <summary>
    ''' GDI+ writes a multi-page TIFF in three stages. The first frame is saved with SaveFlag set to
    ''' MultiFrame, each later frame is added through SaveAdd with SaveFlag set to
    ''' FrameDimensionPage, and the file is finished by a SaveAdd with SaveFlag set to Flush. A
    ''' frame added out of that order, or a missing Flush, leaves the output incomplete.
    ''' </summary>
    Private Shared tifEncoderParameterMultiFrame As EncoderParameter
    Private Shared tifEncoderParameterFrameDimensionPage As EncoderParameter

    Private Shared tifEncoderParameterFlush As EncoderParameter

    ''' <summary>
    ''' The GDI+ TIFF encoder accepts CCITT3 and CCITT4 compression only for 1-bit-per-pixel images,
    ''' so pairing one of them with the 24-bit colour depth parameter makes the save fail.
    ''' </summary>
    Private Shared tifEncoderParameterCompression As EncoderParameter
    Private Shared tifEncoderParameterLastFrame As EncoderParameter
    Private Shared tifEncoderParameter24BPP As EncoderParameter
    Private Shared tifEncoderParameter1BPP As EncoderParameter
    ''' <summary>
    ''' EncoderParameter and EncoderParameters are disposable. Because these are Shared, every open
    ''' editor window uses the same instances, so disposing them when one window closes leaves the
    ''' other windows holding disposed objects.
    ''' </summary>
    Private Shared tifEncoderParametersPage1 As EncoderParameters
    Private Shared tifEncoderParametersPageX As EncoderParameters
    Private Shared tifEncoderParametersPageLast As EncoderParameters

    Private Shared tifEncoderSaveFlag As Encoder
    Private Shared tifEncoderCompression As Encoder
    Private Shared tifEncoderColorDepth As Encoder
#End Region

End Class
