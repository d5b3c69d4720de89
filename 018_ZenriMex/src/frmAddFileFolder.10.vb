' Declares the form's shared types: choices for import source and window mode, a native
' icon-information record, and a delegate taking a Long.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports AxPDFXEditLib
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraNavBar
Imports Microsoft.Office.Interop
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports dvDocViewer
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Explicit values keep each source's integer fixed even if members are reordered.
    ''' </summary>
    Public Enum ImportFrom
        General = 0
        Addins = 1
        PDFPrinter = 2
        Outlook = 3
        DropFolder = 4
    End Enum
    ''' <summary>
    ''' Field order and types follow the Win32 ICONINFO layout, so keep them unchanged.
    ''' </summary>
    Private Structure IconInfo
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure
    ''' <summary>
    ''' Numbering starts at 1, so an uninitialised WinMode (0) matches neither member.
    ''' </summary>
    Public Enum WinMode
        SingleFile = 1
        MultipleFile = 2
    End Enum
    Public Delegate Sub DisplayPnl(val As Long)
End Class
