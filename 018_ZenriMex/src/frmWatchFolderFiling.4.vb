' Manages the folder tree on the watch-folder filing form: it builds the tree with one root node,
' validates in-place folder renames and saves them to the database, and reacts to focus changes by
' loading profile and property data for the chosen folder. The handlers share form state.
' blnRename_trvFillingLoc marks a rename in progress, tempnode and strOldObjName hold the node
' being renamed and its old name, preNode is where focus returns, and blnUpdating is raised while
' property controls are filled programmatically. InitDVNodeLocation must run first, because both
' handlers recognise the root by its "DV" Tag and PATH.
Imports System.IO
Imports System.Collections.Generic
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports MelraNexApp
Imports MelraNexApp.PDF_X_Change_Viewer
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.Utils
Imports DVBL = MelranexBL
Imports DVCommon
Imports System.Data.SqlClient
Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs only while a tree rename is active. It validates the name typed into column 0 of
    ''' tempnode and either reverts to strOldObjName or writes the new name to the database, the
    ''' open tabs and the active grid.
    ''' </summary>
    Private Sub trvFilingLoc_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvFilingLoc.CellValueChanged
        Try
            If blnRename_trvFillingLoc Then
                Dim strNametoValidate As String
                strNametoValidate = tempnode.GetDisplayText(0)
                ' A blank or whitespace-only name is quietly reverted, and column 0 is left
                ' editable so the user can type again.
                If strNametoValidate.Trim = "" Then
                    trvFilingLoc.SetFocusedNode(tempnode)
                    trvFilingLoc.FocusedNode.SetValue(0, strOldObjName)
                    trvFilingLoc.OptionsBehavior.Editable = True
                    trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                    trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = True
                    trvFilingLoc.OptionsSelection.InvertSelection = True
                    Exit Sub
                End If
                ' A name with any of the listed characters, or one starting with a dot, shows a
                ' message and is reverted the same way.
                If DVCommon.Checkstring(strNametoValidate.Trim, "/\:*?<>|""") OrElse strNametoValidate.ToString().Trim().StartsWith(".") Then
                    XtraMessageBox.Show(Me, Message("A62") + vbCrLf + "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    trvFilingLoc.SetFocusedNode(tempnode)
                    trvFilingLoc.FocusedNode.SetValue(0, strOldObjName)
                    trvFilingLoc.OptionsBehavior.Editable = True
                    trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                    trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = True
                    trvFilingLoc.OptionsSelection.InvertSelection = True
                    Exit Sub
                Else
                    ' A valid name keeps the tree in edit mode for now; editing is locked at the
                    ' end of the method or in the success branch below.
                    trvFilingLoc.SetFocusedNode(tempnode)
                    trvFilingLoc.OptionsBehavior.Editable = True
                    trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                    trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = True
                    trvFilingLoc.OptionsSelection.InvertSelection = True

                End If
                ' Trailing dots are trimmed and written back to the node, so "Reports.." is stored
                ' as "Reports".
                If strNametoValidate.ToString().Trim().EndsWith(".") Then
                    strNametoValidate = strNametoValidate.ToString().TrimEnd(".")
                    trvFilingLoc.FocusedNode.SetValue(0, strNametoValidate)
                End If
                ' Database updates happen only for nodes under the "DV" root and only when the
                ' name differs from strOldObjName by a case-sensitive comparison.
                If trvFilingLoc.FocusedNode.RootNode.Tag = "DV" AndAlso strOldObjName <> strNametoValidate Then
                    If tempnode.GetDisplayText(1) <> "DV" Then
                        ' The second ">" segment returned by GetPath for this folder gives its
                        ' disk path; the new path is that path's parent directory joined with the
                        ' new name.
                        Dim strNewFolderPath As String = Path.GetDirectoryName(GetPath(Path.GetFileNameWithoutExtension(tempnode.GetDisplayText(1)), "N").Split(">")(1)) & "\" & strNametoValidate.ToString()
                        ' Paths longer than 256 characters are refused, and the old name is
                        ' restored before the message is shown.
                        If strNewFolderPath.ToString().Length > 256 Then
                            trvFilingLoc.SetFocusedNode(tempnode)
                            trvFilingLoc.FocusedNode.SetValue(0, strOldObjName)
                            trvFilingLoc.OptionsBehavior.Editable = True
                            XtraMessageBox.Show(Me, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If

                    ' A PATH of exactly 10 characters has no parent segment, so the folder is top
                    ' level (FOLDERHEADER is NULL) and its name must be unique among top-level
                    ' folders.
                    If tempnode.GetDisplayText(1).Length = 10 Then
                        ' Both sides go through UPPER, so the check ignores case, and the folder's
                        ' own ID is excluded so that a change of case alone, such as "abc" to
                        ' "ABC", is accepted.
                        If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE (FOLDERHEADER IS NULL) AND FOLDERID <> '" & tempnode.GetDisplayText(1).ToString() & "' AND UPPER(FOLDERNAME) = '" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "'", False) > 0 Then
                            XtraMessageBox.Show(Me, Message("A22") & tempnode.GetDisplayText(0) & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            trvFilingLoc.SetFocusedNode(tempnode)
                            trvFilingLoc.FocusedNode.SetValue(0, strOldObjName)
                            trvFilingLoc.OptionsBehavior.Editable = True
                            Exit Sub
                        Else
                            trvFilingLoc.SetFocusedNode(tempnode)
                            trvFilingLoc.FocusedNode.SetValue(0, Trim(strNametoValidate))
                            trvFilingLoc.OptionsBehavior.Editable = False
                            trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                            trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = False
                            trvFilingLoc.OptionsSelection.InvertSelection = True
                            ' Single quotes are doubled so names with apostrophes fit inside the
                            ' SQL literal; FOLDERACCESSEDDATE is refreshed with the rename.
                            objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERNAME =N'" & Trim(strNametoValidate.Replace("'", "''")) & "', FOLDERACCESSEDDATE =GETDATE()  WHERE FOLDERID='" & tempnode.GetDisplayText(1).ToString() & "'", Nothing, Nothing, Nothing, Nothing)
                            ' The audit entry records the old and new names against the folder ID.
                            AddEvent(tempnode.GetDisplayText(1).ToString(), AuditEvent.Renamed, String.Format(My.Resources.AuditRemarks_FromTo, Trim(strOldObjName), Trim(strNametoValidate.Replace("'", "''"))), AuditAccess.Access, 2)
                            blnRename = False
                            blnRename_trvFillingLoc = False
                        End If
                    Else
                        ' Renaming the root itself only updates the ROOTNODE setting in
                        ' SERVERSETTINGS, with no duplicate check and no audit entry.
                        If tempnode.GetDisplayText(1).Trim.ToString = "DV" Then
                            objDB.cmdExecuteNonQuery("UPDATE SERVERSETTINGS SET TAGVAL ='" & Trim(strNametoValidate.Replace("'", "''")) & "'  WHERE TAGNAME='ROOTNODE'", Nothing, Nothing, Nothing, Nothing)
                        Else
                            Dim strFolderCode As String
                            ' The parent ID is the 10 characters before the last backslash; for
                            ' "ABCDEFGHIJ\KLMNOPQRST", LastIndexOf gives 10, so Substring(0, 10)
                            ' returns "ABCDEFGHIJ".
                            strFolderCode = tempnode.GetDisplayText(1).Substring(tempnode.GetDisplayText(1).LastIndexOf("\") - 10, 10)
                            ' Sibling names must be unique among folders with the same parent that
                            ' are not flagged deleted, ignoring case and excluding this folder.
                            If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FOLDERSTRUCTURE WHERE FOLDERHEADER='" & strFolderCode.ToString() & "' AND UPPER(FOLDERNAME) ='" & Trim(tempnode.GetDisplayText(0).Replace("'", "''").ToUpper) & "' AND FOLDERDELETEFLAG ='N' AND FOLDERID <> '" & Path.GetFileName(tempnode.GetDisplayText(1)) & "'", False) > 0 Then
                                XtraMessageBox.Show(Me, Message("A23") & " " & tempnode.GetDisplayText(0) & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                trvFilingLoc.SetFocusedNode(tempnode)
                                trvFilingLoc.FocusedNode.SetValue(0, strOldObjName)
                                trvFilingLoc.OptionsBehavior.Editable = True
                                ' The grid selection style is reset only when the main view is not
                                ' in thumbnail mode.
                                If Not blnthumbnail Then
                                    objMain.gvActiveView.OptionsSelection.InvertSelection = True
                                End If
                                Exit Sub
                            End If
                            objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERNAME =N'" & Trim(strNametoValidate.Replace("'", "''")) & "', FOLDERACCESSEDDATE =GETDATE()   WHERE FOLDERID='" & Path.GetFileName(tempnode.GetDisplayText(1)) & "'", Nothing, Nothing, Nothing, Nothing)
                            AddEvent(Path.GetFileName(tempnode.GetDisplayText(1)), AuditEvent.Renamed, String.Format(My.Resources.AuditRemarks_FromTo, Trim(strOldObjName), Trim(strNametoValidate.Replace("'", "''"))), AuditAccess.Access, 2)
                        End If
                        ' blnRename is cleared only in the top-level branch above; this branch
                        ' clears only the tree rename flag.
                        blnRename_trvFillingLoc = False
                    End If
                    ' Every open tab in the main window is checked against the renamed folder and
                    ' against its parent.
                    For pageCount As Int16 = 0 To objMain.tcmain.TabPages.Count - 1
                        ' A tab showing the renamed folder itself gets the new name as its
                        ' caption.
                        If objMain.tcmain.TabPages(pageCount).Tag = tempnode.GetDisplayText(1) Then
                            objMain.tcmain.TabPages(pageCount).Text = strNametoValidate
                        End If
                        ' A tab showing the parent folder triggers EditHashTable for the parent's
                        ' ID.
                        If objMain.tcmain.TabPages(pageCount).Tag = Path.GetDirectoryName(tempnode.GetDisplayText(1)) Then
                            EditHashTable(Path.GetFileName(Path.GetDirectoryName(tempnode.GetDisplayText(1))), True)
                        End If
                        ' If the active view lists the root or the parent folder, grid rows whose
                        ' PATH matches the renamed folder get the new NAME.
                        If objMain.tcmain.TabPages(pageCount).Tag = "DV" Or objMain.tcmain.TabPages(pageCount).Tag = Path.GetDirectoryName(tempnode.GetDisplayText(1)) Then
                            For RowCount As Int16 = 0 To objMain.gvActiveView.DataRowCount - 1
                                If Not IsDBNull(objMain.gvActiveView.GetRowCellValue(RowCount, "PATH")) Then
                                    If objMain.gvActiveView.GetRowCellValue(RowCount, "PATH") = tempnode.GetDisplayText(1) Then
                                        objMain.gvActiveView.SetRowCellValue(RowCount, "NAME", Trim(strNametoValidate))
                                    End If
                                End If
                            Next
                        End If
                    Next
                    ' For any node but the root, the parent's entry is refreshed and focus returns
                    ' to preNode.
                    If tempnode.GetDisplayText(1).Trim.ToString <> "DV" Then
                        EditHashTable(Path.GetFileName(trvFilingLoc.FocusedNode.ParentNode(1).ToString), True)
                        trvFilingLoc.SetFocusedNode(preNode)
                    End If
                End If
                ' Every path that reaches here ends with the tree read-only and column 0 locked
                ' again.
                trvFilingLoc.OptionsBehavior.Editable = False
                trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = False
                trvFilingLoc.OptionsSelection.InvertSelection = True
            End If
        Catch ex As Exception
            ' Errors are logged, and they are shown in a message box only when show_error is set.
            WriteLog(ex.ToString())
            If DVCommon.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Loads filing data for the focused folder: the batch sections, the profile lookup, default
    ''' properties, and the description, notes and file name for the row focused in gvFiledata.
    ''' </summary>
    Private Sub trvFilingLoc_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvFilingLoc.FocusedNodeChanged
        Dim strhasnode As String = ""
        Try
            ' Focus can be cleared, for example while nodes are being rebuilt, so a null node is
            ' ignored.
            If e.Node Is Nothing Then Exit Sub
            If e.Node.Item("PATH") <> "" Then
                ' The root cannot receive files, so filing is disabled and all profile and
                ' batch-section data is cleared.
                If e.Node.Item("PATH") = "DV" Then
                    btnFilling.Enabled = False
                    ProfPropWF.clear_lkpProfile(strUserId, connectionString)

                    ProfPropWF.clear_PropGrid()
                    ProfPropWF.ProfileId = Nothing
                    lkpBatSection.Properties.DataSource = Nothing
                    lkpBatSection.Properties.Columns.Clear()
                    Exit Sub
                Else
                    btnFilling.Enabled = True
                    ' strhasnode becomes the parent directory when PATH has a backslash and PATH
                    ' itself otherwise; it stays empty when PATH is empty, which skips
                    ' GetSection_Batch.
                    If (e.Node.Item("PATH")).ToString().Contains("\") Then
                        strhasnode = Path.GetDirectoryName(e.Node.Item("PATH"))
                    Else
                        strhasnode = e.Node.Item("PATH")
                    End If
                End If
            End If
            ' While blntrvfilling is set, the Filing button is updated but no profile data is
            ' reloaded.
            If blntrvfilling Then Exit Sub
            If e.Node.Tag <> "DV" Then
                ' A node with no Tag skips the rights check. Otherwise the user needs
                ' MainModule.RIGHT.NEWFILE on the folder, or gets a warning and is sent back to the root.
                If e.Node.Tag Is Nothing OrElse FileFolderRight(e.Node.Item("SEID"), e.Node.Item("OWNERID"), MainModule.RIGHT.NEWFILE, Nothing, Nothing) Then
                    ProfPropWF.createDSFl_prof()
                    If Not strhasnode = "" Then
                        GetSection_Batch(e.Node.Item("PATH"))
                    End If
                    ProfPropWF.clear_lkpProfile(strUserId, connectionString)

                    ProfPropWF.AutoFillInheritedProps = True
                    ProfPropWF.DyanmicProp = True
                    ProfPropWF.DynamicFileName = True
                    ' blnUpdating stays raised while the flags and the lookup data load, so change
                    ' handlers elsewhere can tell the filling is programmatic.
                    blnUpdating = True
                    FillFlag()
                    ' The lookup is keyed by the last segment of PATH, which is the folder's ID.
                    ProfPropWF.GetLookupData(Path.GetFileNameWithoutExtension(e.Node.Item("PATH")), False, False)

                    blnUpdating = False
                    ProfPropWF.AllowEdit = True
                    GetDefaultPropertyValue()
                    ' AcceptChanges makes the defaults just applied the baseline, so they do not
                    ' count as pending edits in FILEDETAILS.
                    ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                    blnUpdating = True
                    ' A FILEDETAILS row whose DOCID matches the focused grid row's PATH holds
                    ' values already entered for that file.
                    Dim drRFill = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS") Where N("DOCID") = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "PATH")
                        Select N
                    If drRFill.Count > 0 Then
                        For Each dr As DataRow In drRFill
                            txtBatDesc.Text = dr("DESC").ToString()
                            txtNotes.Text = dr("DOCNOTES").ToString()
                            ' A saved row with no NAME falls back to the profile-mapped file name,
                            ' keeping the grid file's extension.
                            If dr("NAME").ToString() = "" Then
                                mruFlnmWF.Tag = ProfPropWF.SetMappedFileName(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), Path.GetExtension(gvFiledata.GetFocusedRowCellValue("NAME").ToString()), "", Nothing)
                                mruFlnmWF.Text = Path.GetFileNameWithoutExtension(mruFlnmWF.Tag)
                            Else
                                mruFlnmWF.Tag = dr("NAME").ToString()
                                mruFlnmWF.Text = Path.GetFileNameWithoutExtension(dr("NAME").ToString())
                            End If
                            SetFiledata()
                            SETLOCKED_FILENAMEDESCNOTE()
                            ' Only the first matching row is used.
                            Exit For
                        Next
                    Else
                        ' Without a saved row, description, notes and file name come from the
                        ' profile mappings, and only when the grid has a focused data row.
                        If gvFiledata.FocusedRowHandle >= 0 Then
                            txtBatDesc.Text = ProfPropWF.SetMappedFileDesc(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), "", Nothing)
                            txtNotes.Text = ProfPropWF.SetMappedDocNotes(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), "", Nothing)
                            mruFlnmWF.Tag = ProfPropWF.SetMappedFileName(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), Path.GetExtension(gvFiledata.GetFocusedRowCellValue("NAME").ToString()), "", Nothing)
                            mruFlnmWF.Text = Path.GetFileNameWithoutExtension(mruFlnmWF.Tag)
                            SETLOCKED_FILENAMEDESCNOTE()
                            SetFiledata()
                        End If
                    End If

                    blnUpdating = False

                Else
                    XtraMessageBox.Show(Me, Message("A49").ToString(), strDVTitleClient.ToString(), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Focus is moved back to the root after this handler returns, because changing
                    ' focus from inside FocusedNodeChanged would run this handler again mid-call.
                    BeginInvoke(New MethodInvoker(AddressOf FocusRoot))
                End If

            End If
            ' Moving to another node ends any rename in progress and locks the tree.
            If blnRename_trvFillingLoc Then
                trvFilingLoc.OptionsBehavior.Editable = False
                trvFilingLoc.Columns(1).OptionsColumn.AllowEdit = False
                trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = False
                trvFilingLoc.OptionsSelection.InvertSelection = True
                blnRename_trvFillingLoc = False
            End If


        Catch ex As Exception
            ' blnUpdating is lowered on failure so a later event is not left in updating mode.
            blnUpdating = False
            WriteLog(ex.ToString())
            If DVCommon.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Focuses the first top-level node, which InitDVNodeLocation creates as the root, and does
    ''' nothing on an empty tree.
    ''' </summary>
    Private Sub FocusRoot()
        Try
            If trvFilingLoc.Nodes.Count > 0 Then
                trvFilingLoc.SetFocusedNode(trvFilingLoc.Nodes(0))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If DVCommon.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree and resets the folder search box, putting the folder-search prompt in both
    ''' its Text and its Tag.
    ''' </summary>
    Private Sub LoadDVTree()
        Try
            InitDVNodeLocation()
            mruSrchFldr.Text = My.Resources.frmMain_FolderSearch
            mruSrchFldr.Tag = My.Resources.frmMain_FolderSearch
            mruSrchFldr.ClosePopup()
        Catch ex As Exception
            If show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Clears the tree and rebuilds it with a fixed column set and a single root node; child
    ''' folders are not added here.
    ''' </summary>
    Public Sub InitDVNodeLocation()

        Try

            ' Columns are cleared before being added back, so repeated calls do not duplicate
            ' them.
            If Me.trvFilingLoc.Columns.Count > 0 Then Me.trvFilingLoc.Columns.Clear()
            Me.trvFilingLoc.Nodes.Clear()
            Me.trvFilingLoc.Appearance.HeaderPanel.Options.UseTextOptions = True
            Me.trvFilingLoc.Appearance.HeaderPanel.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            Me.trvFilingLoc.Appearance.HeaderPanel.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
            ' Column order matters: CellValueChanged reads the folder name from index 0 and the
            ' path from index 1.
            Me.trvFilingLoc.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.FOLDER1, Me.PATH1, Me.NOTES1, Me.SEID1, Me.OWNERID1, Me.ICONID1})
            Me.trvFilingLoc.OptionsMenu.EnableColumnMenu = False
            Me.trvFilingLoc.OptionsMenu.EnableFooterMenu = False
            Me.trvFilingLoc.OptionsSelection.InvertSelection = True
            Me.trvFilingLoc.OptionsView.AutoWidth = False
            Me.trvFilingLoc.OptionsView.ShowHorzLines = False
            Me.trvFilingLoc.OptionsView.ShowIndicator = False
            Me.trvFilingLoc.OptionsView.ShowVertLines = False
            Me.trvFilingLoc.TabIndex = 0
            ' Only the folder-name column stays visible; the other columns carry data that the
            ' handlers read by name.
            Me.trvFilingLoc.Columns("PATH").Visible = False
            Me.trvFilingLoc.Columns("NOTES").Visible = False
            Me.trvFilingLoc.Columns("SEID").Visible = False
            Me.trvFilingLoc.Columns("OWNERID").Visible = False
            Me.trvFilingLoc.Columns("ICONID").Visible = False

            Me.trvFilingLoc.StateImageList = objMain.imglstmain

            ' The root node is added inside an unbound-load block.
            Me.trvFilingLoc.BeginUnboundLoad()
            ' The root is created with openVaultMainNodeName as its text and an icon from
            ' objMain.imglstmain.
            parNode = trvFilingLoc.AppendNode(New Object() {openVaultMainNodeName}, -1, -1, -1, 18)
            parNode.Tag = "DV"
            parNode.HasChildren = True
            ' The root is marked with "DV" in both Tag and PATH before it is focused, which is the
            ' marker both event handlers test to recognise it.
            parNode("PATH") = "DV"
            trvFilingLoc.SetFocusedNode(parNode)
            ' preNode starts at the root, giving CellValueChanged a node to return focus to after
            ' a rename.
            preNode = parNode
            parNode.Expanded = True
            Me.trvFilingLoc.EndUnboundLoad()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If DVCommon.show_error Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
