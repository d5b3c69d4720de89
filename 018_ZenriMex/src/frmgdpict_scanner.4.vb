' Helpers for the scanner form: preparing its working folders, building an eraser cursor from an
' image, and tidying up when the form closes. setFolders empties and recreates the folders named
' by strScanFolderName and strAdrFoldername, and deletes the TWAIN log once it reaches 50 KB.
' CreateCursor scales an image to the zoomed eraser size and passes it to CreateCursorNoResize,
' which builds a native cursor through CreateIconIndirect. On closing, the form asks for
' confirmation when MASTER rows remain, closes TWAIN, saves its window geometry into ScannerSize
' and restores state on the main form. Every method logs its errors and shows them only when
' show_error is set.
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Drawing.Printing
Imports GdPicture
Imports DevExpress.XtraPrinting
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports DVCommon.ModMain

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variable Declarations"

#End Region

#Region "Declarations"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Folders are deleted recursively, so files left over from an earlier session in either folder
    ''' are lost before each is recreated empty.
    ''' </summary>
    Private Sub setFolders()
        Try
            If System.IO.Directory.Exists(strScanFolderName) Then
                System.IO.Directory.Delete(strScanFolderName, True)
            End If
            System.IO.Directory.CreateDirectory(strScanFolderName)

            If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex") Then

                If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex" & "\TWAINLOGFILE.txt") = True Then
                    Dim fLinfo As System.IO.FileInfo = New IO.FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Melranex" & "\TWAINLOGFILE.txt")
                    ' 51200 bytes is 50 KB. The log is removed whole once it reaches that size and
                    ' is otherwise left alone.
                    If fLinfo.Length >= 51200 Then
                        fLinfo.Delete()
                    End If

                End If

            End If
            If System.IO.Directory.Exists(strAdrFoldername) Then
                System.IO.Directory.Delete(strAdrFoldername, True)
            End If
            System.IO.Directory.CreateDirectory(strAdrFoldername)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try

    End Sub

    Private Function CreateCursor(ByVal image As Image, ByVal move As Boolean) As Cursor
        Try
            ' With a zoom of 2 and an erasersize of 10, newSize is 20 and the bitmap is 22x22
            ' pixels.
            Dim newSize As Single = GdViewer1.Zoom * erasersize
            ' The cursor is built inside the Using blocks, before bmp is disposed, and its hotspot
            ' is the top-left corner.
            Using bmp As New Bitmap(image, CInt(newSize) + 2, CInt(newSize) + 2)
                Using cont As Graphics = Graphics.FromImage(bmp)
                    ' Return a custom cursor
                    Return CreateCursorNoResize(bmp, New System.Drawing.Point(0, 0))
                End Using
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return Nothing
        End Try
    End Function

    Private Function CreateCursorNoResize(ByVal bmp As Bitmap, ByVal hotspot As Point) As Cursor
        Try
            Dim tmp As New IconInfo()
            tmp.xHotspot = hotspot.X
            tmp.yHotspot = hotspot.Y
            tmp.fIcon = False
            ' The mask and colour handles both come from the same bitmap, using a fully
            ' transparent background colour.
            tmp.hbmMask = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            tmp.hbmColor = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))

            Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(tmp))
            Marshal.StructureToPtr(tmp, ptr, True)
            Dim cursorPtr As IntPtr = CreateIconIndirect(ptr)
            ' The unmanaged buffer and both GDI bitmaps are freed once the icon exists. Only the
            ' icon handle passes to the Cursor. On an exception the function returns Nothing.
            Marshal.FreeHGlobal(ptr)
            DeleteObject(tmp.hbmMask)
            DeleteObject(tmp.hbmColor)
            Return New Cursor(cursorPtr)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Function

    Private Sub GDPIc_scanner_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' When blnExit is set, the confirmation, TWAIN shutdown and all saving are skipped.
            If blnExit = True Then Exit Sub
            If dsscan.Tables("MASTER").Rows.Count > 0 Then
                If XtraMessageBox.Show(Me, Message("A158"), strDVTitleClient, _
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    ' Answering No cancels the close before anything is shut down or saved.
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' The source is closed before its source manager.
            oGdPictureImaging.TwainCloseSource()
            oGdPictureImaging.TwainCloseSourceManager(Me.Handle)

            Dim st As Int16
            If Me.WindowState = FormWindowState.Maximized Then
                st = 1
            Else
                st = 0
            End If
            If Me.WindowState <> FormWindowState.Minimized Then
                ' When the form is maximized, the four saved size and location values are kept and
                ' only the state flag changes, so "800,600,10,20,0" becomes "800,600,10,20,1". A
                ' minimized form leaves ScannerSize unchanged.
                If st = 1 Then
                    ScannerSize = ScannerSize.Split(",")(0).ToString() + "," + ScannerSize.Split(",")(1).ToString() + "," + ScannerSize.Split(",")(2).ToString() + "," + ScannerSize.Split(",")(3).ToString() + "," & CInt(st)
                Else
                    ScannerSize = Me.Width.ToString() + "," + Me.Height.ToString() + "," + Me.Location.X.ToString() + "," + Me.Location.Y.ToString() + "," & CInt(st)
                End If
            End If

            ' In append mode, the main editor is cleared and the check-out is undone, then the
            ' flag is reset.
            If blnApndFlg = True Then
                objMain.AxVSPDFEditmain.[New]()
                Call clsFile.UndoCheckOut()
                blnApndFlg = False
            End If


            If blnfillPage = True Then
                objMain.FillTabPage()

            End If

            Scan_ThumbnailSize = dvScan.ZoomLevel
            ' Refocuses the main grid on the row whose ID equals LastUpdatedID.
            objMain.gvActiveView.FocusedRowHandle = objMain.gvActiveView.LocateByValue("ID", LastUpdatedID)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

#End Region
End Class
