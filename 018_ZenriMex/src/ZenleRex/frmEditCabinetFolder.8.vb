' Saves the edits made on this properties form to the database and then brings the main window's
' tabs, tree and grid in line with them. UpdateColoumnChoser has three paths. It can store the
' user's column order for the folder from the rows of the property grid, store one default column
' when that grid is empty, or delete the stored columns when the property display option is off.
' UpdateGeneral picks its tables by the object ID's two-letter prefix: files ("FL") use the
' container table, while folders ("FD") and drawers ("DR") use both FOLDERSTRUCTURE and DRAWER.
' Both methods share form-level fields such as arrParam, arrValue, strFileFolderID, strUserId and
' drObj, which holds the object's stored values from before the edit.
Imports ZenriMex
Imports System.IO
Imports DevExpress.XtraEditors

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm
    'Declare a variable to store object's old name before changing it

    Private Sub UpdateColoumnChoser()
        Try
            ' Column order is stored only when the property display box is checked and blnCCSet is
            ' set; in every other case the Else branch deletes this user's stored columns for the
            ' object.
            If ChkPropertyDisplay.Checked And blnCCSet Then
                If gvAssgProp.RowCount > 0 Then
                    Dim rowIndex As Integer
                    ' Each grid row becomes one stored-procedure call, and ORDID is rowIndex + 1,
                    ' so the stored order starts at 1. For example, three rows are sent with ORDID
                    ' 1, 2 and 3, and each PID comes from that row's first column.
                    For rowIndex = 0 To gvAssgProp.RowCount - 1
                        ' The name and value lists are matched by position, so the nth value
                        ' belongs to the nth name and both lists must be built in the same order.
                        arrParam = New ArrayList
                        arrParam.Add("APPSUBFOLDER")
                        arrParam.Add("FLDID")
                        arrParam.Add("PID")
                        arrParam.Add("ORDID")
                        arrParam.Add("OWNERID")
                        arrValue = New ArrayList
                        If chkSubFolder.Checked Then
                            arrValue.Add(1)
                        Else
                            arrValue.Add(0)
                        End If
                        arrValue.Add(strFileFolderID)
                        arrValue.Add(gvAssgProp.GetRowCellValue(rowIndex, gvAssgProp.Columns(0)))
                        arrValue.Add(rowIndex + 1)
                        arrValue.Add(strUserId)
                        objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                    Next
                Else
                    ' When the grid has no rows, one entry is still stored, with the fixed PID
                    ' "DC0009" and order 1.
                    arrParam = New ArrayList
                    arrParam.Add("APPSUBFOLDER")
                    arrParam.Add("FLDID")
                    arrParam.Add("PID")
                    arrParam.Add("ORDID")
                    arrParam.Add("OWNERID")
                    arrValue = New ArrayList
                    If chkSubFolder.Checked Then
                        arrValue.Add(1)
                    Else
                        arrValue.Add(0)
                    End If
                    arrValue.Add(strFileFolderID)
                    arrValue.Add("DC0009")
                    arrValue.Add(1)
                    arrValue.Add(strUserId)
                    objDB.storeProcedureNonQuery("UPDATECOLOUMNCHOSER", arrParam, arrValue)
                End If
            Else
                arrParam = New ArrayList
                arrParam.Add("FLDID")
                arrParam.Add("OWNID")
                arrParam.Add("APPSUBFOLDER")
                arrValue = New ArrayList
                arrValue.Add(strFileFolderID)
                arrValue.Add(strUserId)
                ' The delete call always sends APPSUBFOLDER as 0, whatever the subfolder checkbox
                ' says.
                arrValue.Add(0)
                objDB.storeProcedureNonQuery("DELETE_COLOUMNCHOSER", arrParam, arrValue)
            End If
            ' Mid is 1-based, so starting at LastIndexOf("\") + 2 takes the text after the last
            ' backslash. For example, the Tag "A\B\FD12" gives "FD12". A Tag with no backslash
            ' gives -1 + 2 = 1, so the whole Tag is compared.
            If Mid(CStr(objMain.tcMain.SelectedTabPage.Tag), objMain.tcMain.SelectedTabPage.Tag.ToString.LastIndexOf("\") + 2) = strFileFolderID Then
                ' The cached entry is refreshed in both branches, but the tab contents are
                ' refilled only when this object is the selected tab.
                EditHashTable(strFileFolderID, True)
                objMain.FillTabPage()
            Else
                EditHashTable(strFileFolderID, True)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This runs on success and on failure, so the shared lists are always Nothing after
            ' this method and must be rebuilt before their next use.
            arrParam = Nothing
            arrValue = Nothing
        End Try
    End Sub
    ''' <summary>
    'Updating object's general information
    ''' </summary>
    ''' <returns>True if general information updated, otherwise False</returns>
    ''' <remarks></remarks>
    Private Function UpdateGeneral() As Boolean
        Try
            Dim strArchiveLocation As String
            ' An ID shorter than two characters makes Substring throw; the Catch then logs the
            ' error, sets blnRollback and returns False.
            If strFileFolderID.Substring(0, 2) = "FL" Then
                ' The last segment of the parent path serves as the parent's folder ID in the
                ' duplicate-name query below.
                strArchiveLocation = Path.GetDirectoryName(drObj("Path").ToString)
                ' Extension rules, taking a stored name of "Plan.docx": "Report" becomes
                ' "Report.docx"; "Report.txt" becomes "Report.txt.docx"; "Report.docx" stays as
                ' typed. If the stored name has no extension, "Report.txt" is cut to "Report".
                If Path.GetExtension(Me.txtName.Text).Length = 0 Then
                    strFileName = txtName.Text & Path.GetExtension(drObj("Name"))
                Else
                    If Path.GetExtension(txtName.Text) <> Path.GetExtension(drObj("Name").ToString) Then
                        If Path.GetExtension(drObj("Name")) <> "" Then
                            strFileName = txtName.Text & Path.GetExtension(drObj("Name"))
                        Else
                            strFileName = Path.GetFileNameWithoutExtension(txtName.Text.Trim)
                        End If
                    Else
                        strFileName = txtName.Text
                    End If
                End If
                'Check if a folder/file exists with same name before updating object's name in database
                If objDB.cmdExecuteScalar("Select count(*) from container where FOLDERID='" & Path.GetFileNameWithoutExtension(strArchiveLocation) & "' and UPPER(FILENAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "' AND FILEDELETEFLAG ='N'", False) > 0 Then
                    ' Exit Try leaves before the function's result is set, so it returns False and
                    ' leaves blnGeneral and blnRollback as they were.
                    If strFileName.Trim <> drObj("Name") Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("A89") & " " & strFileName & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtName.Text = drObj("Name")
                        Exit Try
                    End If
                End If
                'Update File description, version, owner in database
                If Path.GetExtension(drObj("Name")).ToUpper() = ".LNK" Then
                    objDB.cmdExecuteNonQuery("Update container set FILENAME ='" & Replace(strFileName.Trim, "'", "''") & "',  FILEDESC ='" & Replace(txtDescr.Text.Trim, "'", "''") & "', OWNERID ='" & strOwnID.ToString & "'  where fileid='" & strFileFolderID & "'", Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("Update container set FILENAME ='" & Replace(strFileName.Trim, "'", "''") & "',  FILEDESC ='" & Replace(txtDescr.Text.Trim, "'", "''") & "', INDEXFLG='N',OWNERID ='" & strOwnID.ToString & "',  versionnote ='" & Replace(txtVer.Text.Trim, "'", "''") & "' where fileid='" & strFileFolderID & "'", Nothing, Nothing)
                End If
                ' The location label keeps its directory part and swaps only the last segment for
                ' the new name.
                lblLoc.Text = Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim
                ' The rename audit event is logged only when the new name differs from the stored
                ' one.
                If drObj("Name") <> strFileName.Trim Then
                    AddEvent(strFileFolderID, AuditEvent.NameUpdated, False)
                End If
                'Assign new file name to declared variable 
                strOldObjectName = Replace(strFileName.ToString, "'", "''")
            Else
                ' IDs with any other prefix change nothing in the database, but they still pass
                ' through the tab and grid refresh below.
                If drObj("ID").ToString.Substring(0, 2) = "FD" Or drObj("ID").ToString.Substring(0, 2) = "DR" Then
                    'Update folder information
                    strFileName = txtName.Text.Trim
                    strArchiveLocation = Path.GetDirectoryName(drObj("Path").ToString)
                    If drObj("ID").ToString.Substring(0, 2) = "FD" Then
                        ' A folder name must be unique only among undeleted folders under the same
                        ' parent FOLDERHEADER.
                        If objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE where FOLDERHEADER='" & Path.GetFileNameWithoutExtension(strArchiveLocation.ToString) & "' and UPPER(FOLDERNAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "' AND FOLDERDELETEFLAG ='N'", False) > 0 Then
                            'check if folder name already exists in fileglobal
                            If strFileName.Trim <> drObj("Name") Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A23") & " " & strFileName & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Try
                            End If
                        End If

                        ' A folder rename is written to both FOLDERSTRUCTURE and DRAWER, matched
                        ' by FOLDERID.
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE SET FOLDERNAME ='" & Replace(strFileName, "'", "''") & "',FOLDERDESC ='" & Replace(Me.txtDescr.Text.Trim, "'", "''") & "',INDEXFLG='N',OWNERID='" & strOwnID & "' WHERE FOLDERID='" & strFileFolderID & "'", Nothing, Nothing)
                        ''update DRAWER object table
                        objDB.cmdExecuteNonQuery("Update DRAWER SET DRAWERNAME ='" & Replace(strFileName.Trim, "'", "''") & "', DRAWERDESC ='" & Replace(txtDescr.Text.Trim, "'", "''") & "'  WHERE FOLDERID='" & strFileFolderID & "'", Nothing, Nothing)
                        'folder location text in file property screen get updated
                        lblLoc.Text = Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim
                        'Assign new file name to declared variable 
                        strOldObjectName = Replace(strFileName.ToString, "'", "''")
                    End If
                    If drObj("ID").ToString.Substring(0, 2) = "DR" Then
                        ' A drawer name is checked against all other drawers, not only those under
                        ' one parent. The match is ignored when the name is unchanged from
                        ' strOldObjectName, compared without case.
                        If objDB.cmdExecuteScalar("Select count(*) from DRAWER where FOLDERID <> '" & strFileFolderID & "' and UPPER(DRAWERNAME) ='" & Trim(strFileName.Replace("'", "''").ToUpper) & "'", False) > 0 Then
                            'check if folder name already exists in fileglobal
                            If strFileName.Trim.ToUpper <> strOldObjectName.ToString.Trim.ToUpper Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A22") & " " & strFileName & " " & Message("A24"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Try
                            End If
                        End If
                        'update FOLDERSTRUCTURE   object table
                        objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE SET FOLDERNAME ='" & Replace(strFileName, "'", "''") & "',FOLDERDESC ='" & Replace(Me.txtDescr.Text.Trim, "'", "''") & "',INDEXFLG='N',OWNERID='" & strOwnID & "' WHERE FOLDERID='" & strFileFolderID & "'", Nothing, Nothing)
                        ''update DRAWER object table
                        objDB.cmdExecuteNonQuery("Update DRAWER SET DRAWERNAME ='" & Replace(strFileName.Trim, "'", "''") & "', DRAWERDESC ='" & Replace(txtDescr.Text.Trim, "'", "''") & "'  WHERE FOLDERID='" & strFileFolderID & "'", Nothing, Nothing)
                        ' The stored icon ID is the image index plus 21, the same offset used for
                        ' the tree node, tab and grid; for example, index 2 is stored as 23.
                        objDB.cmdExecuteNonQuery("Update DRAWER SET ICONID = " & imgIcon.SelectedIndex + 21 & "  WHERE FOLDERID='" & strFileFolderID & "'", Nothing, Nothing)
                        'folder location text in file property screen get updated
                        lblLoc.Text = Path.GetDirectoryName(lblLoc.Text) & "\" & strFileName.Trim
                        'update selected icon in folder object table
                        pictFolfil.Image = imgDIcon.Images.Item(imgIcon.SelectedIndex)
                        'Assign new file name to declared variable 
                        strOldObjectName = strFileName.ToString
                        ''*************tree explorer and tab page new name should be updated
                        Dim trNode As DevExpress.XtraTreeList.Nodes.TreeListNode
                        ' The tree node is found by its stored path; if none is found, the tree is
                        ' left as it is.
                        trNode = objMain.trvExplorer.FindNodeByFieldValue("Path", drObj("Path"))
                        If Not trNode Is Nothing Then
                            trNode.SetValue(0, strFileName.Trim)
                            trNode.StateImageIndex = imgIcon.SelectedIndex + 21
                        End If
                        ''**************
                    End If
                End If
                '**************
            End If

            ' In each tab: a Tag equal to the ID gets the new icon, a Tag equal to the old path
            ' gets the new name, and a Tag equal to the parent path refreshes the parent's cached
            ' entry.
            Dim tabcount As Short
            'update new file name in Tabpage & tree explorer
            For tabcount = 0 To (objMain.tcMain.TabPages.Count - 1)
                If strFileFolderID = objMain.tcMain.TabPages(tabcount).Tag Then
                    objMain.tcMain.TabPages(tabcount).ImageIndex = imgIcon.SelectedIndex + 21 'Folder Icon
                End If
                If objMain.tcMain.TabPages(tabcount).Tag = drObj("Path") Then
                    objMain.tcMain.TabPages(tabcount).Text = strFileName.Trim
                End If
                If objMain.tcMain.TabPages(tabcount).Tag = strArchiveLocation Then
                    EditHashTable(Path.GetFileName(strArchiveLocation), True)
                End If
            Next

            ' Grid rows are changed only when the selected tab shows the parent folder, search
            ' results or "DV". In the parent-folder view the scan starts at row 1, so row 0 is
            ' skipped.
            If objMain.tcMain.SelectedTabPage.Tag = strArchiveLocation Or objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV" Then
                Dim rowIndex As Short
                Dim intstartingValue As Short
                If objMain.tcMain.SelectedTabPage.Tag = "<Search>" Or objMain.tcMain.SelectedTabPage.Tag = "DV" Then
                    intstartingValue = 0
                Else
                    intstartingValue = 1
                End If
                For rowIndex = intstartingValue To objMain.gvActiveView.RowCount - 1
                    ' Rows are matched on the old name, and only the first match is updated before
                    ' the loop exits.
                    If objMain.gvActiveView.GetRowCellValue(rowIndex, "Name") = drObj("Name") Then
                        objMain.gvActiveView.SetRowCellValue(rowIndex, "Name", strFileName.Trim)
                        If blnthumbnail Then
                            objMain.ReDrawThumbnail()
                        End If
                        objMain.gvActiveView.SetRowCellValue(rowIndex, "Description", txtDescr.Text.Trim)
                        If drObj("ID").ToString.Substring(0, 2) = "DR" Then
                            objMain.gvActiveView.SetRowCellValue(rowIndex, "Icon", imgIcon.SelectedIndex + 21)
                        End If
                        Exit For
                    End If
                Next
            End If

            ' drwr is compared with the prefix "DR"; when it matches, the form's folder picture
            ' takes the drawer's chosen icon.
            If drwr = "DR" Then
                pbxFolder.Image = pictFolfil.Image
            End If

            ' This is the only path that returns True, and only here is blnGeneral cleared.
            UpdateGeneral = True
            blnGeneral = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
            ' Only exceptions set blnRollback; the duplicate-name exits return False without
            ' setting it.
            blnRollback = True
            Return False
        End Try
    End Function

#Region " Windows Form Designer generated code "

#End Region

End Class
End Namespace
