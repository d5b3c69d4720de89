' Renames folder and file records, checks names for duplicates, checks out the selected grid rows
' or the focused tree node, and stamps marks onto thumbnail images. Rename and CheckOut read the
' current selection from shared state on objMain, and blnClickOnGrid chooses between the grid and
' the tree. Rename calls DuplicateValue before it writes the new name. CheckOut sets up a
' frmCheckOut dialog or reads stored settings instead, passes the chosen options to a
' clsCheckInCheckout, and checks out each item through it while updating grid cells and tree
' icons. It sets the shared flags blnAccessPath, blnCheckoutScan and blnGlbCheckRights on entry
' and reads them again at the end to choose messages.
Option Strict Off
Option Explicit On
Imports ZenriMex
Imports ZenleRex.clsConstants
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports ZenleRex.MainModule
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports Interop
Imports Microsoft.Office.Interop

Namespace Global.ZenleRex
Partial Public Class clsFile
    ''' <summary>
    ''' Returns True only after an UPDATE runs. It returns False when the ID is not found, when the
    ''' name duplicates a sibling, when the ID has neither expected prefix (the default return), or
    ''' when an exception is caught. The new name is taken from the focused cell or node, so it must
    ''' already be edited there before this is called.
    ''' </summary>
    Public Function Rename() As Boolean
        Dim strFileName, strFilepath As String

        Try
            If blnClickOnGrid Then
                ' In grid mode the ID column holds the record ID itself, and the Name cell
                ' supplies the new name.
                strFilepath = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, objMain.gvActiveView.Columns("ID")).ToString
                strFileName = objMain.gvActiveView.GetRowCellValue(objMain.gvActiveView.FocusedRowHandle, "Name")
            Else
                strFileName = objMain.trvExplorer.FocusedNode.Item("Name") ' to get file name
                strFilepath = objMain.trvExplorer.FocusedNode.Item("Path")
                ' A tree Path is a backslash chain that ends in the ID, so only the text after the
                ' last backslash is kept. For example, "FD1\FD7\FL42" becomes "FL42". InStr
                ' returns a position, and any nonzero position counts as True.
                If InStr(strFilepath, "\") Then strFilepath = strFilepath.ToString.Substring(strFilepath.LastIndexOf("\") + 1)
            End If

            If IsFileFolderExist(strFilepath) Then

                ' The first two characters choose the table: "FD" updates FOLDERSTRUCTURE and "FL"
                ' updates CONTAINER. An ID shorter than two characters throws here, and the Catch
                ' turns that into False.
                If (strFilepath.ToString.Substring(0, 2)) = "FD" Then

                    ' The duplicate check is limited to the folder held in the Tag of the focused
                    ' tree node's parent, and this holds in grid mode as well.
                    If DuplicateValue("FOLDERSTRUCTURE", "FOLDERNAME", strFileName.ToString, "FOLDERHEADER", objMain.trvExplorer.FocusedNode.ParentNode.Tag) Then
                        Return False
                    Else
                        ' Doubling single quotes keeps apostrophes inside the SQL literal, so
                        ' O'Neil is sent as O''Neil.
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERNAME='" & Replace(strFileName, "'", "''") & "' where FOLDERID = '" & Replace(strFilepath, "'", "''") & "'", Nothing, Nothing)
                        Return True
                    End If


                ElseIf (strFilepath.ToString.Substring(0, 2)) = "FL" Then

                    If DuplicateValue("CONTAINER", "FILENAME", strFileName.ToString, "FOLDERID", objMain.trvExplorer.FocusedNode.ParentNode.Tag) Then
                        Return False
                    Else
                        objDB.cmdExecuteNonQuery("Update container set Filename='" & Replace(strFileName, "'", "''") & "' where Fileid = '" & Replace(strFilepath, "'", "''") & "'", Nothing, Nothing)
                        Return True
                    End If

                End If
            Else
                Return False ''FALSE IF FILE IS NOT EXISTS
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts the rows whose FIELDNAME equals FIELDVALUE and returns True when the count is
    ''' nonzero. Table and field names are inserted as given, and only the values have their quotes
    ''' doubled. On an exception the error is logged, optionally shown, and False (no duplicate) is
    ''' returned.
    ''' </summary>
    Public Function DuplicateValue(ByVal TABLENAME As String, ByVal FIELDNAME As String, ByVal FIELDVALUE As String, Optional ByVal CONDITIONALFIELD As String = Nothing, Optional ByVal CONDITIONALVALUE As String = Nothing) As Boolean
        Try
            ' Or evaluates both sides. If either optional argument is Nothing, the condition is
            ' dropped and the whole table is searched.
            If CONDITIONALFIELD Is Nothing Or CONDITIONALVALUE Is Nothing Then
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "'", False) = 0 Then
                    Return False
                Else
                    Return True
                End If
            Else
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM " & TABLENAME & " WHERE " & FIELDNAME & " = '" & Replace(FIELDVALUE, "'", "''") & "' AND " & CONDITIONALFIELD & " ='" & Replace(CONDITIONALVALUE, "'", "''") & "'", False) = 0 Then
                    Return False
                Else
                    Return True
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True on every normal exit and False after an exception. If the dialog reports
    ''' blnClose before any work begins, Exit Try leaves the function with its default value, False.
    ''' </summary>
    Public Shared Function CheckOut(Optional ByVal blnScanCheckout As Boolean = False) As Boolean
        Dim rowsSelected As Array
        Dim strfileName As String
        Dim objCheckout As New frmCheckOut
        Dim blnFolder As Boolean = False
        Dim objCheckinCheckout As New clsCheckInCheckout(False)
        Dim blnRightsCheck As Boolean = True
        Dim blnIsCheckout As Boolean = False
        Dim FileExtension As String
        ' The shared flags are reset on each call so that values from an earlier run do not affect
        ' this one.
        blnAccessPath = True
        blnCheckoutScan = True
        blnGlbCheckRights = True
        Try
            '' Multiple record check out
            If objCheckout.blnClose Then
                blnCheckoutScan = False
                Exit Try
            End If
            If Not blnClickOnGrid Then
                ' Tree mode wraps the focused node's Path in a one-element array, so the loops
                ' below run exactly once.
                rowsSelected = New String() {objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path"))}
            Else
                rowsSelected = objMain.gvActiveView.GetSelectedRows()
            End If
            ' When nothing is selected, only the context menu is refreshed.
            If rowsSelected Is Nothing Then
                If blnClickOnGrid Then
                    objMain.GridSelectionMenu(False, "E", "N", False)
                Else
                    objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                End If
                Return True
            End If

            ' The selection counts as containing a folder if any grid row's ID starts with "FD";
            ' the first such row ends the loop. Rows with an empty ID leave the flag unchanged. In
            ' tree mode the flag is always True.
            For intNoSelectedRows As Int16 = 0 To rowsSelected.Length - 1
                If blnClickOnGrid Then
                    If objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("ID")).ToString <> "" Then
                        If objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("ID")).ToString.Substring(0, 2) = "FD" Then
                            blnFolder = True
                            Exit For
                        Else
                            blnFolder = False
                        End If
                    End If
                Else
                    blnFolder = True
                End If
            Next
            If Not blnScanCheckout Then
                ' The dialog is shown only when the ShowCheckoutForm setting is false. Otherwise
                ' the options come from stored settings, and blnClose is cleared so the run
                ' continues.
                If Not getXml("ShowCheckoutForm") Then
                    ' For folders the dialog offers the subfolder option, preset from
                    ' SubFolderFileCheckout, and turns off every open option.
                    If blnFolder Then
                        objCheckout.blnFileCheckout = False
                        objCheckout.blnSubFld = getXml("SubFolderFileCheckout")
                        objCheckout.ChkSubFolders.Checked = objCheckout.blnSubFld
                        objCheckout.ChkSubFolders.Enabled = True
                        objCheckout.rbtnOpen.Enabled = False
                        objCheckout.chkOpenFile.Checked = False
                        objCheckout.chkOpenFile.Enabled = False
                        objCheckout.rbtnOpen.SelectedIndex = -1
                    Else
                        objCheckout.blnFileCheckout = True
                        objCheckout.blnSubFld = False
                        objCheckout.ChkSubFolders.Checked = False
                        objCheckout.ChkSubFolders.Enabled = False

                        ' Open options are offered only when a single file is selected. A
                        ' multi-file selection clears blnFileCheckout.
                        If rowsSelected.Length = 1 Then

                            objCheckout.rbtnOpen.Enabled = True
                            If getXml("DefaultApplication") = "True" Then
                                objCheckout.rbtnOpen.SelectedIndex = 0
                            Else
                                objCheckout.rbtnOpen.SelectedIndex = 1
                            End If

                        Else
                            objCheckout.blnFileCheckout = False
                            objCheckout.rbtnOpen.Enabled = False
                        End If
                    End If
                    objCheckout.ShowDialog()

                Else
                    If blnFolder Then
                        objCheckout.blnOpenFile = False
                    Else
                        objCheckout.blnOpenFile = getXml("checkoutfileopen")
                        If objCheckout.blnOpenFile Then
                            If getXml("DefaultApplication") = "True" Then
                                objCheckout.rbtnOpen.SelectedIndex = 0
                            Else
                                objCheckout.rbtnOpen.SelectedIndex = 1
                            End If
                        End If
                    End If

                    objCheckout.blnClose = False
                End If

                ' If blnClose is set after the dialog, the run is treated as cancelled: menus are
                ' refreshed and True is returned without checking anything out.
                If objCheckout.blnClose Then

                    If blnClickOnGrid Then
                        objMain.GridSelectionMenu(False, "E", "N", False)
                    Else
                        objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
                    End If
                    blnCheckoutScan = False
                    Return True
                End If
                If objCheckout.rbtnOpen.SelectedIndex = 0 Then
                    objCheckinCheckout.SetCheckoutParameter(objCheckout.blnOpenFile, objCheckout.blnSubFld, False)
                Else
                    objCheckinCheckout.SetCheckoutParameter(objCheckout.blnOpenFile, objCheckout.blnSubFld, True)
                End If
            Else

                ' A scan checkout turns off the open, subfolder and third options.
                objCheckinCheckout.SetCheckoutParameter(False, False, False)
            End If
            ' The warning appears only when more than five files are selected, none is a folder,
            ' and opening was requested.
            If rowsSelected.Length > 5 And blnFolder = False And objCheckout.blnOpenFile = True Then
                XtraMessageBox.Show(Message("A129"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Second pass: each selected item is resolved to an ID. A grid row uses its LinkTo
            ' cell when that cell is non-empty; otherwise it uses the text after the last
            ' backslash of Path.
            For intNoSelectedRows As Int16 = 0 To rowsSelected.Length - 1
                If blnClickOnGrid = False Then
                    strfileName = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                    strfileName = strfileName.ToString.Substring(strfileName.LastIndexOf("\") + 1)

                Else
                    If objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("LinkTo")).ToString.Length > 0 Then

                        strfileName = objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("LinkTo")).ToString
                    Else

                        strfileName = objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("Path")).ToString
                        strfileName = strfileName.ToString.Substring(strfileName.LastIndexOf("\") + 1)

                    End If


                End If


                If strfileName.ToString <> "" Then
                    If IsFileFolderExist(strfileName.ToString) Then

                        ' Either the write right or the write-version right is enough to allow
                        ' checkout.
                        If FileFolderRight(strfileName.ToString, RIGHT.FWRITE, Nothing) OrElse
                          FileFolderRight(strfileName.ToString, RIGHT.FWRITEVERSION, Nothing) Then

                            ' From the sixth item on, the parameters are reset and never restored.
                            ' With eight files and opening requested, items 0–4 use the chosen
                            ' options and items 5–7 are checked out without them.
                            If intNoSelectedRows = 5 Then objCheckinCheckout.SetCheckoutParameter(False, False, False)

                            ' Items that are already checked out are skipped, and one message
                            ' (A137) is shown for them after the loop.
                            If Not IsCheckOut(strfileName) Then

                                If Not blnClickOnGrid Then
                                    ' Tree mode builds a one-row DataTable with ID, path and Name
                                    ' so that Checkout receives the same row shape the grid
                                    ' provides. The node's icon is then changed without checking
                                    ' Checkout's result.
                                    Dim R As DataRow
                                    Dim Dt As New DataTable
                                    Dt.Columns.Add("ID")
                                    Dt.Columns.Add("path")
                                    Dt.Columns.Add("Name")
                                    R = Dt.NewRow
                                    R.Item("ID") = strfileName
                                    R.Item("path") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns("Path")).ToString
                                    R.Item("Name") = objMain.trvExplorer.FocusedNode.Item(objMain.trvExplorer.Columns(0)).ToString
                                    objCheckinCheckout.Checkout(R)
                                    objMain.trvExplorer.FocusedNode.StateImageIndex = 19
                                    objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
                                Else

                                    ' In grid mode the cells change only when Checkout succeeds. A
                                    ' failure clears blnCheckoutScan.
                                    If objCheckinCheckout.Checkout(objMain.gvActiveView.GetDataRow(rowsSelected(intNoSelectedRows))) Then

                                        If objMain.gvActiveView.GetDataRow(rowsSelected(intNoSelectedRows))("ID").ToString.Substring(0, 2) = "FD" Then
                                            '' Folder Located on Grid
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Icon", 19)
                                            ' A folder row also updates the matching tree node,
                                            ' found by Path, when that node is loaded.
                                            If Not objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("Path"))) Is Nothing Then
                                                Dim CheckOutnode As DevExpress.XtraTreeList.Nodes.TreeListNode = objMain.trvExplorer.FindNodeByFieldValue("Path", objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("Path")))
                                                CheckOutnode.StateImageIndex = 19
                                                objMain.RefreshTree(CheckOutnode)
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Check Out", strUserId)
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Out By", strUserName)
                                        Else
                                            ' The icon comes from the file extension. For ".lnk"
                                            ' the extension before it is used and the shortcut
                                            ' flag is set, so "report.pdf.lnk" gives ".pdf".
                                            FileExtension = Path.GetExtension(objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), "Name"))
                                            Dim ISshortcut As Boolean = False
                                            If FileExtension = ".lnk" Then
                                                FileExtension = Path.GetExtension(Path.GetFileNameWithoutExtension(objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), "Name")))
                                                ISshortcut = True
                                            End If
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Icon", GetIconIDX(FileExtension, 1, ISshortcut))
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Check Out", strUserId)
                                            objMain.gvActiveView.SetRowCellValue(rowsSelected(intNoSelectedRows), "Out By", strUserName)
                                        End If

                                        If blnthumbnail Then
                                            objMain.ChangeThumbnail(objMain.gvActiveView.GetRowCellValue(rowsSelected(intNoSelectedRows), objMain.gvActiveView.Columns("ID")).ToString, "1", rowsSelected(intNoSelectedRows), 0, "")
                                        End If
                                    Else
                                        blnCheckoutScan = False
                                    End If
                                End If
                            Else
                                blnIsCheckout = True
                            End If
                        ElseIf Not FileFolderRight(strfileName.ToString, RIGHT.FWRITE, Nothing) OrElse Not FileFolderRight(strfileName.ToString, RIGHT.FWRITEVERSION, Nothing) Then
                            blnRightsCheck = False
                        End If

                    Else
                        ' One A44 message is shown for each selected item that does not exist.
                        If strfileName.Trim() <> "" Then
                            XtraMessageBox.Show(Message("A44"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    End If
                End If
            Next
            ' If blnAccessPath is false by this point, message A160 is shown and the function
            ' returns without the rights or checked-out messages and without refreshing.
            If Not blnAccessPath Then
                XtraMessageBox.Show(Message("A160"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                ''''''''''''''''''''''''
                ' Create file for multiple check out if  required
                ''''''''''''''''''''''
                If blnFolder And rowsSelected.Length = 1 And blnRightsCheck Then

                    Dim strCheckoutPath As String = getXml("CheckoutPath")

                    ' The result of GetPath with "N" is split on ">" and its second part is
                    ' appended to strCheckoutFilePath. strfileName still holds the last item
                    ' resolved by the loop, which here is the single folder's ID. The directory is
                    ' created if it is missing and then opened through the shell.
                    Dim strPathParts As String() = GetPath(strfileName, "N").ToString.Split(CChar(">"))

                    If Not System.IO.Directory.Exists(strCheckoutFilePath.ToString & strPathParts(1).ToString) Then
                        System.IO.Directory.CreateDirectory(strCheckoutFilePath.ToString & strPathParts(1).ToString)
                    End If

                    System.Diagnostics.Process.Start(strCheckoutFilePath.ToString & strPathParts(1).ToString)

                End If
            End If

            ' The rights message appears if any item lacked rights or the shared blnGlbCheckRights
            ' was cleared. Both flags are then reset for the next run.
            If Not blnRightsCheck Or Not blnGlbCheckRights Then
                XtraMessageBox.Show(Message("A174"), strDVTitle.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                blnRightsCheck = True
                blnGlbCheckRights = True
            End If
            If blnIsCheckout Then XtraMessageBox.Show(Message("A137"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The grid data and the menu for the active control are refreshed after the checkout.
            objMain.gvActiveView.RefreshData()
            If blnClickOnGrid Then
                objMain.GridSelectionMenu(False, "E", "N", False)
            Else
                objMain.MenuOnKeyUp(objMain.trvExplorer.FocusedNode, "E")
            End If
            Return True
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            Return False
        Finally
            ' The dialog is disposed on every exit path, including the early returns and the error
            ' path.
            objCheckout.Dispose()
        End Try
    End Function

    ' Used when thumbnail enable
    Public Shared Function customiseImage_forThumbnail(ByVal img As Image, ByVal blnchkout As Boolean, ByVal blnfolder As Boolean, Optional ByVal extn As String = Nothing) As Image
        ' Draws onto img in place and returns that same object. A checked-out image gets the
        ' embedded CheckbyMe icon in its bottom-right corner, and any other image gets the
        ' extension's icon from imglstMain at the top-left. If an exception occurs before the
        ' assignment, the function returns Nothing.
        Try


            If blnchkout = True Then
                Dim filePath As String
                Dim objIcon As Icon
                filePath = "CheckbyMe.ico"
                ' The Type overload looks the resource name up within clsFile's namespace.
                Using objStream As Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(GetType(clsFile), filePath)
                objIcon = New Icon(objStream)
                Try
                ' The folder and file branches draw in the same way, so blnfolder does not change
                ' the result.
                If blnfolder Then
                    Dim canvasImg As Graphics = System.Drawing.Graphics.FromImage(img)
                    ' The icon is drawn at its own size with its origin 16 pixels inside the right
                    ' and bottom edges. On a 96×96 thumbnail it starts at (80, 80).
                    canvasImg.DrawIconUnstretched(objIcon, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    customiseImage_forThumbnail = img
                    canvasImg.Dispose()
                Else
                    Dim canvasImg As Graphics = System.Drawing.Graphics.FromImage(img)
                    canvasImg.DrawIconUnstretched(objIcon, New Rectangle(img.Width - 16, img.Height - 16, img.Width, img.Height))
                    customiseImage_forThumbnail = img
                    canvasImg.Dispose()
                End If
                Finally
                    objIcon.Dispose()
                End Try
                End Using
            Else

                ' The extension is mapped through GetIconIDX with mode 0 to pick an imglstMain
                ' image, which is drawn unscaled at (0, 0).
                Dim image_FileType As Image = objMain.imglstMain.Images(GetIconIDX(extn, 0, False))
                Dim canvasimg_FileType As Graphics
                canvasimg_FileType = Graphics.FromImage(img)
                canvasimg_FileType.DrawImageUnscaled(image_FileType, New Point(0, 0))
                customiseImage_forThumbnail = img
                canvasimg_FileType.Dispose()


            End If

        Catch ex As Exception
            ' Errors are logged and shown only when Show_Error is set. Nothing is rethrown.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

End Class
End Namespace
