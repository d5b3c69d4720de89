' Runs the watch-folder filing screen's checks and toolbar actions: validating the selected grid
' rows against the shared ProfPropWF.dsFl_Prof tables, copying batch and profile settings onto
' selected files, toggling zone OCR mode with a custom cursor, and fetching OCR language files.
' Selected grid rows are matched to FILEDETAILS and PROPERTIES rows through their PATH value,
' which those tables hold as PATH or DOCID. Language download goes from a redirect request,
' through its LINK header, to a remote folder whose XML file list names the files to copy into the
' OCR folder under the startup path. Grid mouse-down keeps hit information for drag handling, and
' GetDragData supplies the text being dragged.
Imports System.IO
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Controls
Imports System.Runtime.InteropServices
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Data
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.ButtonStates
Imports DVCommon

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every selected row passes all checks, and stops at the first failure
    ''' after showing its message. Each selected row's PATH is compared with the DOCID column of
    ''' FILEDETAILS and PROPERTIES. If an exception is caught, the function ends without a Return,
    ''' so it yields False.
    ''' </summary>
    Private Function CheckParameters() As Boolean
        Dim arrDocIds As New ArrayList
        Try
            Dim arrIntHand As Integer() = gvFiledata.GetSelectedRows
            For Each intHand As Integer In arrIntHand
                arrDocIds.Add(gvFiledata.GetRowCellValue(intHand, "PATH"))
            Next

            For Each drFile As DataRow In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows
                If arrDocIds.Contains(drFile("DOCID")) Then
                    If drFile("FOLDERPATH").ToString = "DV" Then
                        XtraMessageBox.Show(Me, Message("A38"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' The restriction check applies only when the first filing option is chosen.
                    ' It uses the last segment of FOLDERPATH as the FOLDERID, so a path such as
                    ' "X\Y\12" looks up folder "12".
                    If rdgFiling.SelectedIndex = 0 AndAlso IsCabinetRestricted(Path.GetFileName(drFile("FOLDERPATH").ToString)) Then
                        Dim strFolderName As String = objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Path.GetFileName(drFile("FOLDERPATH").ToString).Replace("'", "''") & "'", False)
                        XtraMessageBox.Show(String.Format(Message("A418"), strFolderName, vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    If drFile("NAME") = "" Then
                        XtraMessageBox.Show(Me, Message("A71"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' A leading dot is rejected as well as the listed characters, so ".txt" fails
                    ' even though it contains none of them.
                    If Checkstring(drFile("NAME"), "/\:*?<>|""") OrElse drFile("NAME").StartsWith(".") = True Then
                        XtraMessageBox.Show(String.Format("{0}{1}\/:*?<>|"" ", Message("A62"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                    ' The length is measured after trimming, so surrounding spaces do not count
                    ' against maxFlFldrCharLen.
                    If drFile("NAME").ToString.Trim.Length > maxFlFldrCharLen Then
                        XtraMessageBox.Show(Me, Message("A258"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            Next

            For Each drProp As DataRow In ProfPropWF.dsFl_Prof.Tables("PROPERTIES").Rows
                ' A property fails only when it belongs to a selected document, its REQUIREDFIELD
                ' text is "TRUE" in any case, and its value is an empty string.
                If arrDocIds.Contains(drProp("DOCID")) AndAlso (drProp("REQUIREDFIELD").ToString.ToUpper(Cl_En) = "TRUE" And drProp("PROPERTYVALUE").ToString = "") Then
                    XtraMessageBox.Show(Me, Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Works only when the focused watch-folder node sits under a root tagged "SW" or "LW". Each
    ''' selected row with a non-null NAME gets the current batch, notes, icon and workflow settings,
    ''' filed under the focused filing-location path.
    ''' </summary>
    Private Sub hypapplytoselectedwf_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles hypapplytoselectedwf.OpenLink
        Try
            If trvWF.FocusedNode.RootNode.Tag = "SW" OrElse trvWF.FocusedNode.RootNode.Tag = "LW" Then
                If gvFiledata.SelectedRowsCount >= 1 Then
                    Dim arrIntHand As Integer() = gvFiledata.GetSelectedRows
                    For Each intHand As Integer In arrIntHand
                        If gvFiledata.GetRowCellValue(intHand, "NAME") IsNot Nothing Then
                            Dim aot As String = gvFiledata.GetRowCellValue(intHand, "PATH")

                            Dim fileName As String = ""
                            Dim docPath As String = trvFilingLoc.FocusedNode("PATH")

                            ' If several FILEDETAILS rows share this PATH, the loop below keeps
                            ' the NAME of the last one. An empty or missing name falls back to the
                            ' file name from the path.
                            Dim filedata = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS")
                                                            Select N
                                                            Where N.Field(Of String)("PATH") = aot

                            If filedata.Count > 0 Then
                                For Each xfil As DataRow In filedata
                                    fileName = xfil.Item("NAME")
                                Next

                                If fileName = "" Then
                                    fileName = Path.GetFileName(aot)
                                End If
                            Else
                                fileName = Path.GetFileName(aot)
                            End If

                            'Profile properties values are stored on Set "SetSessionFldr" in dsSession and will be used by all docs in session.
                            ProfPropWF.setFiledetailsprofiledata _
                                            (aot, fileName, docPath, lkpBatSection.EditValue, txtBatDesc.Text, "", ProfileProperty.ProfileProperty.OCRProf.skip_OCR, txtNotes.Text.Trim, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)

                            If gvFiledata.GetRowCellValue(intHand, "TAG").ToString = "b" Then
                                'If process deck folder is specified as watch folder, select all files within it.
                                'Else select only highlighted files to be filed.  
                                'TAG - b , process deck (whole folder)
                                If trvWF.FocusedNode.Item("WFSTATUS") Then
                                    ' Rows tagged "b" pull in the folder's contents as well. An
                                    ' active WFSTATUS passes the row ID plus its path, otherwise
                                    ' only the path is passed.
                                    getAll_filesFolders(gvFiledata.GetRowCellValue(intHand, "ID"), True, True, gvFiledata.GetRowCellValue(intHand, "PATH"))
                                Else
                                    getAll_filesFolders(gvFiledata.GetRowCellValue(intHand, "PATH"), False, True, "")
                                End If

                            End If
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a cursor at the bitmap's own size with the given hotspot. An IconInfo is marshalled
    ''' into unmanaged memory for CreateIconIndirect, and fIcon False makes the result a cursor
    ''' rather than an icon. If any step throws, cur is never assigned and Nothing is returned.
    ''' </summary>
    Private Function CreateCursorNoResize(ByVal bmp As Bitmap, ByVal hotspot As Point) As Cursor
        Dim cur As Cursor
        Try
            Dim ptr As IntPtr
            Dim tmp As New IconInfo
            tmp.xHotspot = hotspot.X
            tmp.yHotspot = hotspot.Y
            tmp.fIcon = False
            ' Mask and colour bitmaps both come from the same image, with fully transparent black
            ' as the background.
            tmp.hbmMask = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            tmp.hbmColor = bmp.GetHbitmap(Color.FromArgb(0, 0, 0, 0))
            ptr = Marshal.AllocHGlobal(Marshal.SizeOf(tmp))
            Marshal.StructureToPtr(tmp, ptr, True)
            Dim icoPtr As IntPtr = CreateIconIndirect(ptr)
            ' CreateIconIndirect copies the bitmaps it is given, so the unmanaged buffer and both
            ' GDI bitmaps can be released right after the call.
            Marshal.FreeHGlobal(ptr)
            DeleteObject(tmp.hbmMask)
            DeleteObject(tmp.hbmColor)
            cur = New Cursor(icoPtr)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
        Return cur
    End Function
    ''' <summary>
    ''' Toggles zone OCR selection in the viewer. Entering the mode saves the active control and the
    ''' viewer cursor, and leaving it restores that cursor and clears the saved control.
    ''' </summary>
    Private Sub tbtnOCR_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnOCR.ItemClick
        Try
            If blnZoneOCR = False Then
                If Directory.Exists(Application.StartupPath & "\OCR") = False Then
                    Directory.CreateDirectory(Application.StartupPath & "\OCR")
                End If
                ' Only this group of language buttons is checked here. If the one that is down
                ' fails its language check, the mode is not entered.
                If tbtnBasque.Down Then
                    If Check_OCR_langauage(tbtnBasque.Tag) = False Then Exit Sub
                ElseIf tbtnDutch.Down Then
                    If Check_OCR_langauage(tbtnDutch.Tag) = False Then Exit Sub
                ElseIf tbtnEnglish.Down Then
                    If Check_OCR_langauage(tbtnEnglish.Tag) = False Then Exit Sub
                ElseIf tbtnFraktur.Down Then
                    If Check_OCR_langauage(tbtnFraktur.Tag) = False Then Exit Sub
                ElseIf tbtnFrench.Down Then
                    If Check_OCR_langauage(tbtnFrench.Tag) = False Then Exit Sub
                ElseIf tbtnGerman.Down Then
                    If Check_OCR_langauage(tbtnGerman.Tag) = False Then Exit Sub
                ElseIf tbtnItalian.Down Then
                    If Check_OCR_langauage(tbtnItalian.Tag) = False Then Exit Sub
                ElseIf tbtnPolish.Down Then
                    If Check_OCR_langauage(tbtnPolish.Tag) = False Then Exit Sub
                ElseIf tbtnPortuguese.Down Then
                    If Check_OCR_langauage(tbtnPortuguese.Tag) = False Then Exit Sub
                ElseIf tbtnSpanish.Down Then
                    If Check_OCR_langauage(tbtnSpanish.Tag) = False Then Exit Sub
                ElseIf tbtnVietnamese.Down Then
                    If Check_OCR_langauage(tbtnVietnamese.Tag) = False Then Exit Sub
                End If

                focusedcontrol = Me.ActiveControl
                blnZoneOCR = True
                GdViewerWatchFolder.MouseMode = GdPicture10.ViewerMouseMode.MouseModeAreaSelection
                tbtnOCR.Down = True

                crntcursor = GdViewerWatchFolder.Cursor

                Dim img1 As Bitmap = My.Resources.OCR_cursor2.ToBitmap

                Using bmp As New Bitmap(img1, 34, 34)
                    Using gr As Graphics = Graphics.FromImage(bmp)
                        ' For a 34 by 34 bitmap, 34 / 4 gives 8.5, which converts to Integer as 8
                        ' under banker's rounding, so the hotspot is (8, 8).
                        GdViewerWatchFolder.Cursor = CreateCursorNoResize(bmp, New Point(bmp.Width / 4, bmp.Height / 4))

                    End Using
                End Using
            Else
                blnZoneOCR = False
                GdViewerWatchFolder.MouseMode = GdPicture10.ViewerMouseMode.MouseModeDefault
                tbtnOCR.Down = False
                focusedcontrol = Nothing

                GdViewerWatchFolder.Cursor = crntcursor
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shared handler for every OCR language button. It passes the button caption, whereas the OCR
    ''' toggle passes the Tag.
    ''' </summary>
    Private Sub tbtnFrench_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tbtnEnglish.ItemClick, tbtnGerman.ItemClick, tbtnFrench.ItemClick, tbtnItalian.ItemClick, tbtnDutch.ItemClick, tbtnFraktur.ItemClick, tbtnSpanish.ItemClick, tbtnPolish.ItemClick, tbtnPortuguese.ItemClick, tbtnVietnamese.ItemClick, tbtnTurkish.ItemClick, tbtnArabic.ItemClick, tbtnBulgarian.ItemClick, tbtnCatalan.ItemClick, tbtnCzech.ItemClick, tbtnChinese_Simp.ItemClick, tbtnChinese_tra.ItemClick, tbtnDanish.ItemClick, tbtnDanish_Frak.ItemClick, tbtnGreek.ItemClick, tbtnFinnish.ItemClick, tbtnCroatian.ItemClick, tbtnHebrew.ItemClick, tbtnHindi.ItemClick, tbtnHungarian.ItemClick, tbtnIndonesian.ItemClick, tbtnJapanese.ItemClick, tbtnKorean.ItemClick, tbtnLatvian.ItemClick, tbtnLithuanian.ItemClick, tbtnNorwegian.ItemClick, tbtnRomanian.ItemClick, tbtnRussian.ItemClick, tbtnSlovak_sta.ItemClick, tbtnSlovak_Frak.ItemClick, tbtnSlovenian.ItemClick, tbtnSerbian.ItemClick, tbtnSwedish.ItemClick, tbtnTagalog.ItemClick, tbtnThai.ItemClick, tbtnUkrainian.ItemClick
        Try
            If Directory.Exists(Application.StartupPath & "\OCR") = False Then
                Directory.CreateDirectory(Application.StartupPath & "\OCR")
            End If
            Check_OCR_langauage(e.Item.Caption)
        Catch ex1 As UnauthorizedAccessException
            DirectCast(e.Item, DevExpress.XtraBars.BarButtonItem).Down = False
            XtraMessageBox.Show(Me, String.Format(Message("A359"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Asks a download redirect service about the given language and reads the response headers
    ''' until one starts with "LINK". The rest of that header, after its first six characters and
    ''' trimmed, is the remote folder for downloadOCRLanguage. A failed request returns False after
    ''' logging.
    ''' </summary>
    Function Download(language As String) As Boolean
        Dim strWebFolder As String = String.Empty
        Try
            Dim req As System.Net.HttpWebRequest
            Dim fi As System.Net.HttpWebResponse
            Try
                req = System.Net.WebRequest.Create("http://downloads.example/redir/shared/OCR_language.php?OCR_language=" & language)
                req.UseDefaultCredentials = True
                req.UserAgent = "FilingClient"
                fi = req.GetResponse
            Catch ex As Exception
                WriteLog(ex.ToString)
                Return False
            End Try
            Dim arrSplitHdrs As String() = Split(fi.Headers.ToString(), vbNewLine)
            For lInd As Integer = 0 To arrSplitHdrs.Length - 1
                If arrSplitHdrs(lInd) = "" Then
                    Continue For
                End If
                If StrComp(arrSplitHdrs(lInd).Substring(0, 4).ToUpper(Cl_En), "LINK", CompareMethod.Text) = 0 Then
                    ' Skipping six characters drops the "Link: " prefix, so "Link: \\srv\ocr"
                    ' gives "\\srv\ocr".
                    strWebFolder = arrSplitHdrs(lInd).Substring(6)
                    strWebFolder = strWebFolder.Trim
                    Exit For
                End If
            Next
            fi.Close()
            req.Abort()
            req = Nothing
            If strWebFolder IsNot String.Empty Then
                Return downloadOCRLanguage(strWebFolder, Application.StartupPath & "\OCR")
            End If
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Downloads OCR_File_List.xml first and reads it into a DataSet. Each column value in the
    ''' first row of the first table is a file name to fetch from webFolder into srcFolder. Any file
    ''' outside srcFolder or any failed download returns False, and exceptions also return False
    ''' without logging.
    ''' </summary>
    Function downloadOCRLanguage(webFolder As String, srcFolder As String) As Boolean
        Try
            If DownloadFiles(webFolder & "\OCR_File_List.xml", srcFolder & "\OCR_File_List.xml") Then
                Dim readdsXML As DataSet = New DataSet
                readdsXML.ReadXml(srcFolder & "\OCR_File_List.xml")
                For Each xCol As DataColumn In readdsXML.Tables(0).Columns
                    Dim strLocalFile As String = String.Format("{0}\{1}", srcFolder, readdsXML.Tables(0).Rows(0)(xCol))
                    ' This stops list entries such as "..\x.dll" from writing outside the OCR
                    ' folder.
                    If Not IsInsideFolder(srcFolder, strLocalFile) Then
                        readdsXML.Dispose()
                        Return False
                    End If
                    If Not DownloadFiles(String.Format("{0}\{1}", webFolder, readdsXML.Tables(0).Rows(0)(xCol)), strLocalFile) Then
                        readdsXML.Dispose()
                        Return False
                    End If
                Next
                readdsXML.Dispose()
                Return True
            End If
            Return False
        Catch ex1 As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Both paths are made absolute, and the base gets exactly one trailing separator. Then
    ''' "C:\App\OCR2\a" does not match "C:\App\OCR\", and "C:\App\OCR\..\b" resolves to "C:\App\b"
    ''' and is rejected. The comparison ignores case.
    ''' </summary>
    Private Function IsInsideFolder(baseFolder As String, candidate As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim fullPath As String = Path.GetFullPath(candidate)
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Releases every OCR language popup item whose caption differs from the given one, so one
    ''' button behaves like a radio choice. The cast assumes every linked item is a BarButtonItem.
    ''' </summary>
    Private Sub removeChk_otherbtns_ocr(caption As String)
        Try
            For Each yLnk As DevExpress.XtraBars.BarItemLink In PopupOCRLang.ItemLinks
                If yLnk.Item.Caption <> caption Then
                    DirectCast(yLnk.Item, DevExpress.XtraBars.BarButtonItem).Down = False
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the hit information only for a plain left click on a row cell, not on the row
    ''' indicator. Any held modifier key returns before the focused row is selected, which leaves
    ''' multi-select handling to the grid.
    ''' </summary>
    Private Sub gvFiledata_MouseDown(sender As Object, e As MouseEventArgs) Handles gvFiledata.MouseDown
        blnWFClickGrid = True
        Try
            Dim view As GridView = DirectCast(sender, GridView)
            ' Cleared on every press so a drag cannot start from an earlier click.
            downHitInfo = Nothing
            Dim hitInfo As GridHitInfo = view.CalcHitInfo(New Point(e.X, e.Y))
            If Control.ModifierKeys <> Keys.None Then Return
            If e.Button = MouseButtons.Left AndAlso hitInfo.InRow AndAlso hitInfo.HitTest <> GridHitTest.RowIndicator Then
                downHitInfo = hitInfo
            End If
            If gvFiledata.FocusedRowHandle >= 0 Then
                gvFiledata.SelectRow(gvFiledata.FocusedRowHandle)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the display text of column index 1 for each selected row, in selection order. An
    ''' empty selection gives an empty array, and an exception gives Nothing after logging.
    ''' </summary>
    Private Function GetDragData(view As GridView) As String()
        Try
            Dim selRows As Integer() = view.GetSelectedRows
            If selRows Is Nothing Then
                Return Nothing
            End If
            Dim res As String() = New String(selRows.Length - 1) {}
            For i As Integer = 0 To selRows.Length - 1
                res(i) = view.GetRowCellDisplayText(selRows(i), view.Columns(1))
            Next i
            Return res
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
End Class
