Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' The main window's commands on the selection's history and ties: versions (history, view,
''' make current, copy out, delete, note), relations and shortcuts (links), flags, comparing,
''' export, e-mail of documents, print, archive and reinstate, retention, the audit trail and
''' folder usage; and the PDF page tools (reorder, append, merge, split, separate, edit).
''' </summary>
Partial Public Class frmMain

    ''' <summary>The cabinet that keeps archived items (their PATH starts with it).</summary>
    Private Const ArchiveFolderId As String = "FD99999998"

#Region " Versions "
    ''' <summary>Version History: the bottom panel's Versions tab for the focused document.</summary>
    Private Sub mnuVersionHistory_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuVersionHistory.ItemClick, popVersionGrid.ItemClick, mnuVersion1.ItemClick
        ShowBottomTab("TPVERSION")
    End Sub

    ''' <summary>Shows the bottom panel on one of its tabs (TPVERSION, TPRELATION, TPAUDITTRAIL ...) for the grid's focused row.</summary>
    Private Sub ShowBottomTab(ByVal strTab As String)
        Try
            If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 Then Exit Sub
            blnClickOnGrid = True
            If Not mnuBtmPnl.Checked Then mnuBtmPnl.Checked = True
            ShowHideBottomPanel(False, True)
            For Each page As DevExpress.XtraTab.XtraTabPage In TabInfo.TabPages
                If page.Name.ToUpper(Cl_En) = strTab Then
                    page.PageVisible = True
                    TabInfo.SelectedTabPage = page
                End If
            Next
            If dsInfo IsNot Nothing Then dsInfo.Tables.Clear()
            TabInformation(TabInfo.SelectedTabPage.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popbtmview_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmview.ItemClick
        Select Case TabInfo.SelectedTabPage.Name.ToUpper(Cl_En)
            Case "TPVERSION" : ViewVersionFile()
            Case "TPRELATION" : gvRelation_DoubleClick(gvRelation, EventArgs.Empty)
            Case "TPSHORTCUTS" : gvShortcuts_DoubleClick(gvShortcuts, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>The id of the bottom panel's focused item: a version's FILEID, a relation's FFID, a shortcut's id.</summary>
    Private Function BottomItemId() As String
        Select Case TabInfo.SelectedTabPage.Name.ToUpper(Cl_En)
            Case "TPVERSION"
                If gvVersion.FocusedRowHandle < 0 Then Return ""
                Return CStr(gvVersion.GetFocusedRowCellValue("FILEID") & "").Trim
            Case "TPRELATION"
                If gvRelation.FocusedRowHandle < 0 Then Return ""
                Return IO.Path.GetFileName(CStr(gvRelation.GetFocusedRowCellValue("FFID") & "")).Trim
            Case "TPSHORTCUTS"
                If gvShortcuts.FocusedRowHandle < 0 Then Return ""
                Return IO.Path.GetFileName(CStr(gvShortcuts.GetFocusedRowCellValue("COLUMN1") & "").Split(">"c)(0)).Trim
        End Select
        Return ""
    End Function

    ''' <summary>Open Location of the bottom panel's item: its folder in the tree, the item in the grid.</summary>
    Private Sub popbtmOpenLoc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmOpenLoc.ItemClick
        Dim strId As String = BottomItemId()
        If strId = "" Then Exit Sub
        If strId.Length > 10 Then strId = strId.Substring(0, 10)
        If Not IsFileFolderExist(strId) Then
            XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        OpenLocation(strId)
    End Sub

    ''' <summary>Properties of the bottom panel's item: shown where it is, its properties window opens.</summary>
    Private Sub popbtmProperties_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmProperties.ItemClick
        Dim strId As String = BottomItemId()
        If strId.Length > 10 Then strId = strId.Substring(0, 10)
        If strId = "" OrElse Not IsFileFolderExist(strId) Then Exit Sub
        OpenLocation(strId)
        If gvActiveView IsNot Nothing AndAlso CStr(gvActiveView.GetFocusedRowCellValue("ID") & "").Trim = strId Then
            blnClickOnGrid = True
            popPropertiesGrid_ItemClick(sender, e)
        End If
    End Sub

    ''' <summary>The version the Versions tab's row is: the document's own id and its version number.</summary>
    Private Function FocusedVersion(ByRef strFileId As String, ByRef intVersion As Integer) As Boolean
        Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID") & "").Trim
        If strVerId = "" Then Return False
        strFileId = strVerId.Substring(0, Math.Min(10, strVerId.Length))
        intVersion = CInt(DbScalar("SELECT COALESCE(MAX(VERSION),0) FROM FILEVERSION WHERE FILEID=@P0", strVerId))
        Return True
    End Function

    ''' <summary>
    ''' Make Current: an older version becomes the document's newest one (its content as a new
    ''' version), with the note and flag the user gives (frmMakeCurrent).
    ''' </summary>
    Private Sub popbtmMkCrnt_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmMkCrnt.ItemClick
        Try
            Dim strFileId As String = "", intVersion As Integer
            If Not FocusedVersion(strFileId, intVersion) Then Exit Sub
            Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID")).Trim
            If strVerId.Length <= 10 Then Exit Sub
            If Not FileFolderRight(strFileId, MainModule.RIGHT.CREATEVERSION) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If IsCheckOut(strFileId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim strNote As String
            Dim objFlag As Object
            Using frm As New frmMakeCurrent("MC", -1)
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                strNote = frm.tbxSavesearch.Text.Trim
                objFlag = frm.cmbIcon.EditValue
            End Using
            Dim strName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strFileId))
            Dim ms As New IO.MemoryStream
            If Not DownloadFile(strName, strVerId, False, False, ms, False, False) Then Exit Sub
            ms.Position = 0
            Dim intPages As Integer = 0
            Dim thumb() As Byte = createthumbnailDevexpressFileStream(ms, WT, HT, intPages, 1)
            objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", New ArrayList From {"SRCFILEID", "CURRENTUSER", "SAVEASEXTNAME", "SAVEASDOCUMENT", "THUMB", "PGCOUNT", "VERNOTE"},
                                         New ArrayList From {strFileId, strUserId, strName, ms.ToArray, If(thumb Is Nothing, CObj(DBNull.Value), thumb), intPages, strNote})
            If objFlag IsNot Nothing AndAlso IsNumeric(objFlag) AndAlso CInt(objFlag) >= 0 Then
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FLAGID=@FLAG WHERE FILEID=@ID", New ArrayList From {"FLAG", "ID"}, New ArrayList From {CInt(objFlag), strFileId})
            End If
            AddEvent(strFileId, AuditEvent.VersionChanged, strVerId, AuditAccess.Access)
            dsInfo.Tables.Clear()
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Copy Version: the version's content is filed as a new document (the import dialog, in the document's folder).</summary>
    Private Sub popbtmCopyVer_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmCopyVer.ItemClick
        Try
            Dim strFileId As String = "", intVersion As Integer
            If Not FocusedVersion(strFileId, intVersion) Then Exit Sub
            Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID")).Trim
            Dim strPath As String = GetPath(strFileId, "N")
            If strPath = "False" Then Exit Sub
            Dim strName As String = CStr(gvVersion.GetFocusedRowCellValue("SAVEASEXTNAME") & "")
            If strName = "" Then strName = IO.Path.GetFileName(strPath.Split(">"c)(1))
            Dim strDir As String = IO.Path.Combine(strDownloadPath, "Version", Guid.NewGuid.ToString("N"))
            IO.Directory.CreateDirectory(strDir)
            Dim strLocal As String = IO.Path.Combine(strDir, IO.Path.GetFileNameWithoutExtension(strName) & " (" & If(intVersion > 0, intVersion, 1) & ")" & IO.Path.GetExtension(strName))
            If Not DownloadFile(strLocal, strVerId, False, True, Nothing, True, False) Then Exit Sub
            Dim strFolderPath As String = IO.Path.GetDirectoryName(strPath.Split(">"c)(0))
            If Not FileFolderRight(IO.Path.GetFileName(strFolderPath), MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ImportFiles(strFolderPath, New ArrayList From {strLocal}, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Delete of the bottom panel: an older version of the document (not its current one), or the
    ''' relation, after the user confirms.
    ''' </summary>
    Private Sub popbtmDel_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmDel.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) = "TPRELATION" Then
                popbtmRmvRel_ItemClick(sender, e)
                Exit Sub
            End If
            Dim strFileId As String = "", intVersion As Integer
            If Not FocusedVersion(strFileId, intVersion) Then Exit Sub
            Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID")).Trim
            If strVerId.Length <= 10 Then Exit Sub
            If Not FileFolderRight(strFileId, MainModule.RIGHT.OVERWRITEANDDELETE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If XtraMessageBox.Show(Message("A14") & " " & CStr(gvVersion.GetFocusedRowCellValue("SAVEASEXTNAME") & "") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.cmdExecuteNonQuery("DELETE FROM FILEVERSION WHERE FILEID=@ID", New ArrayList From {"ID"}, New ArrayList From {strVerId})
            AddEvent(strFileId, AuditEvent.Delete, strVerId, AuditAccess.Access)
            dsInfo.Tables.Clear()
            TabInformation(TabInfo.SelectedTabPage.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Edit Version Note: the note of the focused version, changed in the version-note dialog.</summary>
    Private Sub popbtmEditVerNt_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmEditVerNt.ItemClick
        Try
            Dim strFileId As String = "", intVersion As Integer
            If Not FocusedVersion(strFileId, intVersion) Then Exit Sub
            Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID")).Trim
            If Not FileFolderRight(strFileId, MainModule.RIGHT.CREATEVERSION) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Using frm As New frmAddVersionNotes
                frm.txtVerNotes.Text = CStr(gvVersion.GetFocusedRowCellValue("VERSIONNOTE") & "")
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                If strVerId.Length > 10 Then
                    objDB.cmdExecuteNonQuery("UPDATE FILEVERSION SET VERSIONNOTE=@NOTE WHERE FILEID=@ID", New ArrayList From {"NOTE", "ID"}, New ArrayList From {frm.txtVerNotes.Text.Trim, strVerId})
                Else
                    objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET VERSIONNOTE=@NOTE WHERE FILEID=@ID", New ArrayList From {"NOTE", "ID"}, New ArrayList From {frm.txtVerNotes.Text.Trim, strVerId})
                End If
                gvVersion.SetFocusedRowCellValue("VERSIONNOTE", frm.txtVerNotes.Text.Trim)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Edit Link of the Versions tab: the share link of the version (frmCreateShare in its edit mode).</summary>
    Private Sub popbtmEditLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmEditLink.ItemClick
        Try
            Dim strToken As String = CStr(gvVersion.GetFocusedRowCellValue("TOKENID") & "").Trim
            If strToken = "" OrElse Not ValidateShareLink() Then Exit Sub
            Dim strVerId As String = CStr(gvVersion.GetFocusedRowCellValue("FILEID") & "").Trim
            Using frm As New frmCreateShare("EDIT", strVerId, hostName, strToken, GetPath(strVerId, "N").Split(">"c).Last)
                If frm.ShowDialog(Me) = DialogResult.OK Then
                    dsInfo.Tables.Clear()
                    TabInformation(TabInfo.SelectedTabPage.Name, "")
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Delete Link of the Versions tab: the version's share link stops working.</summary>
    Private Sub popbtmDelLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmDelLink.ItemClick
        Try
            Dim strToken As String = CStr(gvVersion.GetFocusedRowCellValue("TOKENID") & "").Trim
            If strToken = "" Then Exit Sub
            If XtraMessageBox.Show(Message("A14") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.cmdExecuteNonQuery("DELETE FROM SHARELINK WHERE TOKENID=@T", New ArrayList From {"T"}, New ArrayList From {strToken})
            dsInfo.Tables.Clear()
            TabInformation(TabInfo.SelectedTabPage.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Relations and shortcuts "
    ''' <summary>Set New Relation: documents or folders the user picks in the vault are related to the focused item.</summary>
    Private Sub popSetNewRelation_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popSetNewRelation.ItemClick
        Try
            blnClickOnGrid = True
            Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
            If Not FileFolderRight(strId, MainModule.RIGHT.OVERWRITEANDDELETE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim frm As New OpenVault.frmOpenvault(strUserId, "RELATION", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            For Each objPath As Object In frm.arrIDPath
                Dim strRel As String = IO.Path.GetFileName(CStr(objPath)).Trim
                If strRel = strId OrElse strRel = "" Then Continue For
                If CInt(DbScalar("SELECT COUNT(*) FROM FILERELATION WHERE (FFID=@P0 AND RELATEDFFID=@P1) OR (FFID=@P1 AND RELATEDFFID=@P0)", strId, strRel)) > 0 Then Continue For
                objDB.cmdExecuteNonQuery("INSERT INTO FILERELATION (FFID, RELATEDFFID, USERID, CREATEDDATE) VALUES (@A, @B, @U, CURRENT_TIMESTAMP)", New ArrayList From {"A", "B", "U"}, New ArrayList From {strId, strRel, strUserId})
            Next
            ShowBottomTab("TPRELATION")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Remove Relation: the focused relation of the Relations tab is taken away.</summary>
    Private Sub popbtmRmvRel_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popbtmRmvRel.ItemClick
        Try
            If TabInfo.SelectedTabPage.Name.ToUpper(Cl_En) <> "TPRELATION" OrElse gvRelation.FocusedRowHandle < 0 Then Exit Sub
            Dim strRel As String = BottomItemId()
            Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
            objDB.cmdExecuteNonQuery("DELETE FROM FILERELATION WHERE (FFID=@A AND RELATEDFFID=@B) OR (FFID=@B AND RELATEDFFID=@A)", New ArrayList From {"A", "B"}, New ArrayList From {strId, strRel})
            dsInfo.Tables.Remove("RELATION")
            TabInformation(TabInfo.SelectedTabPage.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Remove All Relations: every relation of the selected items, after the user confirms.</summary>
    Private Sub popRemoveAllRelationGrid_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popRemoveAllRelationGrid.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(False)
            If items.Count = 0 OrElse XtraMessageBox.Show(Message("A14") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each item As String() In items
                objDB.cmdExecuteNonQuery("DELETE FROM FILERELATION WHERE FFID=@A OR RELATEDFFID=@A", New ArrayList From {"A"}, New ArrayList From {item(1)})
            Next
            If dsInfo IsNot Nothing AndAlso dsInfo.Tables.Contains("RELATION") Then dsInfo.Tables.Remove("RELATION")
            If PnlBottom.Visible Then TabInformation(TabInfo.SelectedTabPage.Name, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Create Shortcut: a shortcut (a ".lnk" entry pointing at the document, LINKTO) is made in a
    ''' folder the user picks; Shortcuts of one document lists them (frmLinkFiles).
    ''' </summary>
    Private Sub mnuCreateLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuCreateLink.ItemClick, popCreateLinkGrid.ItemClick, popCreateLink.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(CommandOnTree(e, Nothing, New BarItem() {popCreateLinkGrid, popCreateLink}))
            items = items.FindAll(Function(i) i(1).StartsWith("FL"))
            If items.Count = 0 Then Exit Sub
            Dim frm As New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
            Dim strFolder As String = IO.Path.GetFileName(CStr(frm.arrIDPath(0))).Trim
            If Not FileFolderRight(strFolder, MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            For Each item As String() In items
                Dim strLinkName As String = item(2) & ".lnk"
                If CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID=@P0 AND LINKTO=@P1 AND FILEDELETEFLAG='N'", strFolder, item(1))) > 0 Then
                    XtraMessageBox.Show(My.Resources.clsFile_DuplicateLink & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Continue For
                End If
                Dim strNewId As String = GETMAXNO("CONTAINER", "FL", 10)
                objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILECREATEDDATE, FILEMODIFIEDDATE, FILEACCESSEDDATE, FILESIZE, VERSIONS, LINKTO, DOCUMENTTYPE, SECURITYID, FILEDELETEFLAG) " &
                                         "SELECT @NEWID, @NAME, FOLDERID, @OWNER, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, 0, 1, @LINKTO, 0, SECURITYID, 'N' FROM FOLDERSTRUCTURE WHERE FOLDERID=@FOLDER",
                                         New ArrayList From {"NEWID", "NAME", "OWNER", "LINKTO", "FOLDER"}, New ArrayList From {strNewId, strLinkName, strUserId, item(1), strFolder})
                AddEvent(item(1), AuditEvent.Copy, strLinkName, AuditAccess.Access)
            Next
            EditHashTable(strFolder, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Flags "
    ''' <summary>The Flag menu: a command per flag defined (FLAGMASTER), then Clear Flag and Customize.</summary>
    Private Sub popFlag_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles popFlag.Popup
        Try
            popFlag.ItemLinks.Clear()
            For Each dr As DataRow In objDB.cmdDataTable("SELECT FLAGID, FLGNAME, FLAGIMAGEID FROM FLAGMASTER ORDER BY FLGNAME").Rows
                Dim item As New BarButtonItem With {.Caption = CStr(dr("FLGNAME")).Replace("&", "&&"), .Tag = CInt(dr("FLAGID"))}
                If Not IsDBNull(dr("FLAGIMAGEID")) AndAlso CInt(dr("FLAGIMAGEID")) < ImgFlag.Images.Count Then item.Glyph = ImgFlag.Images(CInt(dr("FLAGIMAGEID")))
                AddHandler item.ItemClick, AddressOf FlagItem_ItemClick
                popFlag.AddItem(item)
            Next
            ' The designer names Clear Flag and Customize but gives them no caption: the window's resources give it.
            Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
            resources.ApplyResources(popupClearFlag, "popupClearFlag")
            resources.ApplyResources(popCustomiseFlag, "popCustomiseFlag")
            popFlag.AddItem(popupClearFlag).BeginGroup = True
            popFlag.AddItem(popCustomiseFlag)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>A flag of the Flag menu: the selected items take it, with the note the user gives (frmMakeCurrent in its assign mode).</summary>
    Private Sub FlagItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Try
            Dim items As List(Of String()) = SelectedItems(False)
            If items.Count = 0 Then Exit Sub
            Dim strNote As String
            Using frm As New frmMakeCurrent("AF", CInt(e.Item.Tag))
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                strNote = frm.tbxSavesearch.Text.Trim
            End Using
            SetFlag(items, CInt(e.Item.Tag), strNote)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Gives the items a flag (0: none); the note, when given, is noted in the audit trail.</summary>
    Private Sub SetFlag(ByVal items As List(Of String()), ByVal intFlag As Integer, ByVal strNote As String)
        For Each item As String() In items
            If Not FileFolderRight(item(1), MainModule.RIGHT.OVERWRITEANDDELETE) Then Continue For
            If item(1).StartsWith("FL") Then
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET FLAGID=@FLAG WHERE FILEID=@ID", New ArrayList From {"FLAG", "ID"}, New ArrayList From {If(intFlag = 0, CObj(DBNull.Value), intFlag), item(1)})
            Else
                objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FLAGID=@FLAG WHERE FOLDERID=@ID", New ArrayList From {"FLAG", "ID"}, New ArrayList From {If(intFlag = 0, CObj(DBNull.Value), intFlag), item(1)})
            End If
            AddEvent(item(1), AuditEvent.AssignFlag, strNote, AuditAccess.Access)
        Next
        mnuRefresh_ItemClick(Nothing, Nothing)
    End Sub

    ''' <summary>Clear Flag: the selected items lose their flag; or, as the user chooses (frmClearFlag), every item of the folder that has the same flag.</summary>
    Private Sub popupClearFlag_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupClearFlag.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(False)
            If items.Count = 0 Then Exit Sub
            Using frm As New frmClearFlag
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                If frm.rdDocSecurity.SelectedIndex = 1 AndAlso trvExplorer.FocusedNode IsNot Nothing Then
                    Dim objFlag As Object = gvActiveView.GetFocusedRowCellValue("FLAGICON")
                    For Each dr As DataRow In SelectedGridRows()
                        objFlag = DbScalar("SELECT FLAGID FROM CONTAINER WHERE FILEID=@P0", GridRowId(dr))
                        Exit For
                    Next
                    If objFlag IsNot Nothing AndAlso Not IsDBNull(objFlag) Then
                        items.Clear()
                        For Each dr As DataRow In DbTable("SELECT FILEID, FILENAME FROM CONTAINER WHERE FOLDERID=@P0 AND FLAGID=@P1 AND FILEDELETEFLAG='N'", TreeNodeId(trvExplorer.FocusedNode), objFlag).Rows
                            items.Add(New String() {"", CStr(dr("FILEID")).Trim, CStr(dr("FILENAME"))})
                        Next
                    End If
                End If
            End Using
            SetFlag(items, 0, "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Customize Flags: the flags' names and pictures (frmFlag); the administrator's menu too.</summary>
    Private Sub popCustomiseFlag_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popCustomiseFlag.ItemClick, popCustomizeFlag.ItemClick, mnuCustomizeFlag.ItemClick
        Using frm As New frmFlag
            frm.ShowDialog(Me)
        End Using
    End Sub
#End Region

#Region " Compare "
    ''' <summary>The Compare menu of a document (also of its Versions tab): its older versions, then Browse (another document of the vault).</summary>
    Private Sub popCompareGrid_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles popCompareGrid.Popup, popbtmCompare.Popup
        Try
            Dim menu As BarSubItem = CType(sender, BarSubItem)
            menu.ItemLinks.Clear()
            Dim strId As String = GridRowId(gvActiveView.GetFocusedDataRow())
            For Each dr As DataRow In DbTable("SELECT FILEID, VERSION, SAVEASEXTNAME FROM FILEVERSION WHERE FILEID STARTING WITH @P0 AND FILEID<>@P0 ORDER BY VERSION DESC", strId).Rows
                Dim item As New BarButtonItem With {.Caption = CStr(dr("SAVEASEXTNAME") & "") & " (" & CStr(dr("VERSION") & "") & ")", .Tag = CStr(dr("FILEID")).Trim}
                AddHandler item.ItemClick, AddressOf CompareItem_ItemClick
                menu.AddItem(item)
            Next
            menu.AddItem(popBrowseCompare).BeginGroup = menu.ItemLinks.Count > 0
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub CompareItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        CompareDocuments(GridRowId(gvActiveView.GetFocusedDataRow()), CStr(e.Item.Tag))
    End Sub

    ''' <summary>Browse of Compare: another document of the vault, picked, is compared with the focused one.</summary>
    Private Sub popBrowseCompare_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popBrowseCompare.ItemClick
        Dim frm As New OpenVault.frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
        If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
        CompareDocuments(GridRowId(gvActiveView.GetFocusedDataRow()), IO.Path.GetFileName(CStr(frm.arrIDPath(0))))
    End Sub

    ''' <summary>Two documents (or versions) side by side: each in the PDF editor's compare mode, one beside the other.</summary>
    Private Sub CompareDocuments(ByVal strFirst As String, ByVal strSecond As String)
        Try
            Dim screen As Rectangle = Windows.Forms.Screen.FromControl(Me).WorkingArea
            Dim i As Integer = 0
            For Each strId As String In New String() {strFirst, strSecond}
                If Not FileFolderRight(strId.Substring(0, Math.Min(10, strId.Length)), MainModule.RIGHT.READ) Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Dim strName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId.Substring(0, Math.Min(10, strId.Length))))
                Dim ms As New IO.MemoryStream
                If Not DownloadFile(strName, strId, False, False, ms, False, False) Then Exit Sub
                Dim kind As ViewerType = CanOpenbyDevExpress(IO.Path.GetExtension(strName))
                Dim msPdf As New IO.MemoryStream
                If IO.Path.GetExtension(strName).ToUpper(Cl_En) = ".PDF" Then
                    msPdf = ms
                Else
                    Dim strPdf As String = IO.Path.Combine(strDownloadPath, "Compare", strId & ".pdf")
                    If Not ConvertToPDFDocument(kind, IO.Path.GetExtension(strName), "", strPdf, ms, Nothing) Then Exit Sub
                    msPdf = New IO.MemoryStream(IO.File.ReadAllBytes(strPdf))
                End If
                Dim frm As New frmPDFEditor_X(strName, strId, "Compare", msPdf)
                frm.StartPosition = FormStartPosition.Manual
                frm.Bounds = New Rectangle(screen.Left + i * screen.Width \ 2, screen.Top, screen.Width \ 2, screen.Height)
                frm.Show()
                i += 1
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
