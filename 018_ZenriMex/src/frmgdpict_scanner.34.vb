Imports RecordManagement
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraRichEdit
Imports System.Data.SqlClient
Imports DevExpress.XtraBars.Alerter

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Section 3: Class variables (general), Form-level variables, Private/internal calsses, Structures"
    ''' <summary>
    ''' Sequential layout keeps this field order to match the Win32 ICONINFO structure in native
    ''' calls. The Boolean marshals as a 4-byte BOOL.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure IconInfo
        Public fIcon As Boolean
        ''' <summary>
        ''' The hotspot applies only when fIcon is False, that is, for a cursor.
        ''' </summary>
        Public xHotspot As Integer
        Public yHotspot As Integer
        ''' <summary>
        ''' When GetIconInfo fills these, both bitmaps are new GDI objects that the caller must
        ''' delete.
        ''' </summary>
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

    ''' <summary>
    ''' Each type is a single bit, so several can be combined with Or. None has no bits and adds
    ''' nothing to a combination. Bits &amp;H200 to &amp;H800 have no member.
    ''' </summary>
    Public Enum Barcode
        Barcode1DReaderNone = &H0                           ' Disables 1D scanning
        Barcode1DReaderIndustrial2of5 = &H1                 ' Barcode to be scanned is of the industrial 2 of 5 type.
        Barcode1DReaderInverted2of5 = &H2                   ' Barcode to be scanned is of the inverted 2 of 5 type.
        Barcode1DReaderInterleaved2of5 = &H4                ' Barcode to be scanned is of the interleaved 2 of 5 type.
        Barcode1DReaderIata2of5 = &H8                       ' Barcode to be scanned is of the IATA 2 of 5 type.
        Barcode1DReaderMatrix2of5 = &H10                    ' One IndustrialTag type 2 of 5.
        Barcode1DReaderCode39 = &H20                        ' Barcode to be scanned is of the code 39 type.
        Barcode1DReaderCodeabar = &H40                      ' Barcodes to be scanned are of the code bar type.
        Barcode1DReaderBcdMatrix = &H80                     ' Set if one IndustrialTag type BCD matrix is used.
        Barcode1DReaderDataLogic2of5 = &H100                ' Set if one IndustrialTag type 2 of 5 is used.
        Barcode1DReaderCode128 = &H1000                     ' Barcode to be scanned is of the code 128 type.
        Barcode1DReaderEAN128 = &H2000                      ' Barcode to be scanned is of the EAN 128 type.
        Barcode1DReaderCODE93 = &H4000                      ' Barcode to be scanned is of the Code 93 type.
        Barcode1DReaderEAN13 = &H8000                       ' Barcode to be scanned is of the EAN 13 type.
        Barcode1DReaderUPCA = &H10000                       ' Barcode to be scanned is of the UPCA type.
        Barcode1DReaderEAN8 = &H20000                       ' Barcode to be scanned is of the EAN 8 type.
        Barcode1DReaderUPCE = &H40000                       ' Barcode to be scanned is of the UPCE type.
        Barcode1DReaderADD5 = &H80000                       ' Barcode to be scanned is of the UPCA, EAN13, EAN8 IndustrialTags type with 5 additional digits.
        Barcode1DReaderADD2 = &H100000                      ' Barcode to be scanned is of the UPCA, EAN13, EAN8 IndustrialTags type with 2 additional digits.
    End Enum

    ''' <summary>
    ''' As a Structure this is copied on assignment. Changing a field of an element read from a
    ''' collection leaves the stored one unchanged.
    ''' </summary>
    Private Structure pageinfo
        Public group As DevExpress.XtraBars.Ribbon.GalleryItemGroup
        Public pageid As Integer
        Public docid As Integer
        Public ordid As Double
        Public fileName As String
    End Structure
#End Region

End Class
