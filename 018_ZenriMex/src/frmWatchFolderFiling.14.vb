' Declares helper types for the watch-folder filing form: a callback delegate taking a Long, a
' structure pairing a directory with an ID and root node, viewer modes, and a structure whose
' fields match the Win32 ICONINFO layout.
Imports System.IO

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    Public Delegate Sub DisplayPnl(val As Long)

    Private Structure FileCount
        Public Path As DirectoryInfo
        Public ID As String
        Public RootNode As String
    End Structure

    Enum ViewerMode
        LWGrid
        SWGrid
        LWViewer
        SWViewer
    End Enum

    Private Structure IconInfo
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

End Class
