' Fills the THUMBNAIL cell of the active grid view's data rows with file thumbnails or icons.
' display_Safe wraps addthumbnail_Function in the addthumbnail delegate and runs it through
' objMain.Invoke. The function walks every data row of objMain.gvActiveView and changes only rows
' whose TAG is "c". It reads the file path from PATH and chooses the picture from blnthumbnail, WT
' and HT.
Option Strict Off
Option Explicit On
Imports CustomEditor.RTFCustomButtonsClass
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports GdPicture10
Imports System.IO
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports System.IO.Path
Imports DevExpress.UserSkins
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Partial Public Class clsGrid
    Implements IDisposable

    Private WithEvents headerEdit As TextEdit

    Private Delegate Function addthumbnail() As Object
    ''' <summary>
    ''' Delegate built anew by each display_Safe call and handed to objMain.Invoke.
    ''' </summary>
    Private objaddthumbnail As addthumbnail

    Friend Totpage As Integer


    Private intScrollFactor As Integer
    Private oGdPictureImaging As GdPictureImaging
    Public WithEvents lvexplorer As DevExpress.XtraGrid.Views.Layout.LayoutView

    Private imgFlagList As ImageList
    Public WithEvents gvExplorer As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AdvBandedGridView1 As DevExpress.XtraGrid.Views.BandedGrid.AdvBandedGridView
    Friend WithEvents childview As DevExpress.XtraGrid.Views.Grid.GridView
    Public WithEvents gdExplorer As DevExpress.XtraGrid.GridControl
    Dim focNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim HitPoint As Point
    Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
    Dim lvhitinfo As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewHitInfo
    Dim blncntrl As Boolean
    Dim blnShiftKey As Boolean
    Dim blnEnterOnRename As Boolean
    Dim blnstart As Boolean
    Dim blnPage As Boolean
    Dim arrPropList As ArrayList
    Private LayoutViewCard1 As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
    Dim dtablelc As DataTable
    Private blnClickOnColumnSeperator As Boolean
    Private sortinfo As Hashtable
    Dim blnstart_CustomDraw As Boolean
    Dim blnstart_ColumnChange As Boolean
    Friend WithEvents mainNode As DevExpress.XtraEditors.BreadCrumbNode


    Dim FileterImageCombo As String

    ''' <summary>
    ''' Runs addthumbnail_Function through objMain.Invoke and returns nothing itself.
    ''' </summary>
    Private Function display_Safe() As Object

        objaddthumbnail = New addthumbnail(AddressOf addthumbnail_Function)
        MainModule.objMain.Invoke(objaddthumbnail)
    End Function
    Private Function addthumbnail_Function()

        Try
            ' Row handles run from 0 to DataRowCount - 1, so an empty view leaves the loop body
            ' unrun.
            For RowHd As Integer = 0 To MainModule.objMain.gvActiveView.DataRowCount - 1


                Dim strPath As String
                strPath = Convert.ToString(MainModule.objMain.gvActiveView.GetRowCellValue(RowHd, "PATH"))

                Dim extension As String = Path.GetExtension(strPath)
                ' Option Strict Off lets this Object cell compare with a string, and rows with any
                ' other tag keep their THUMBNAIL value.
                If MainModule.objMain.gvActiveView.GetRowCellValue(RowHd, "TAG") = "c" Then

                    If blnthumbnail Then

                        ' If no bytes come back, the row gets the large icon for its extension
                        ' instead. For example, "C:\a\b.pdf" falls back to the icon for ".pdf".
                        Dim b() As Byte = createthumbnailDevexpress(strPath, WT, HT, 0, 1)
                        If b IsNot Nothing Then
                            MainModule.objMain.gvActiveView.SetRowCellValue(RowHd, "THUMBNAIL", ByteImageConverter.FromByteArray(b))

                        Else
                            Dim img As Image = getLargeIcon(extension)

                            MainModule.objMain.gvActiveView.SetRowCellValue(RowHd, "THUMBNAIL", img)
                        End If

                    Else
                        Dim img As Image = getLargeIcon(extension)
                        MainModule.objMain.gvActiveView.SetRowCellValue(RowHd, "THUMBNAIL", img)

                    End If

                End If


                ' Lets the application process pending messages after every row, so the window
                ' keeps responding during long loads.
                Application.DoEvents()

            Next

        Catch ex As Exception
            ' Any exception ends the loop, and rows already set keep their pictures. The error is
            ' logged and is shown in a message box only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
End Class
