' Declares a private enumeration of numbered action identifiers inside this partial form class.
Imports GdPicture
Imports System.Net.Mail
Imports System.Security.Permissions
Imports DVImageViewer.DVViewer
Imports DVCommon
Imports System.Data.SqlClient
Imports ZenriMex.ListViewControlManager
Imports System.Drawing.Imaging

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Every member has an explicit value, so reordering members never changes a number; a new
    ''' member needs an unused value, or two names will share one number.
    ''' </summary>
    Private Enum ActionId
        RotateLeft = 1
        RotateRight = 2
        RotateAngle = 3
        Despeckle = 4
        Deskew = 5
        Crop = 6
        RemoveBorder = 7
        Dilate = 8
        Erode = 9
        Contrast = 10
        Brightness = 11
        Gamma = 12
        Blacknwhite = 13
        GrayScale = 14
        Color = 15
        Highlight = 16
        Stamp = 17
        Red = 18
        Green = 19
        Blue = 20
        Negate = 21
        Eraser = 22
        ''' <summary>
        ''' Numbering jumps from 22 to 31 here, so values 23 through 30 belong to no member.
        ''' </summary>
        DeleteTillEnd = 31
        DeleteDoc = 32
        DeletePage = 33
        MergeDocPrev = 34
        MergeDocNext = 35
        Split = 36
        DeleteBlankPage = 37
        BatesNumber = 38
        RescanReplaceSelectedPages = 39
        RescanInsertPages = 40
        RescanReplaceFirstPage = 41
        Cut = 42
        Copy = 43
        Paste = 44
        ScanMore = 45
    End Enum

End Class
