' Handles the add-file/folder form's PDF password and split events, importing a new version of a
' vault file, cancelling AI capture, and filling profile metadata into the focused tree node's
' fields. Most handlers act on the node focused in trvAdd, whose PATH value is also the key for
' looking up its row in the dsTree "SOURCE" table. When a profile's mapped file name changes a
' folder node, the new name is written to the node, its row and the DIR of every row below it, so
' the tree and table stay aligned. PropProf is shared by all of them: it loads profile data, which
' these methods then copy into the form's text boxes and lookups. rdgFiling's selected index and
' enabled state, together with whether auto filling applies to the source file, decide whether
' copying a profile may go ahead.
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection

Imports DevExpress.Pdf
Imports DVCommon.ModMain
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The processor raises this only when it meets a password-protected PDF, so the handler just
    ''' records that in isFileEncrypted for code that checks it after loading.
    ''' </summary>
    Private Sub processor_PasswordRequested(ByVal sender As Object, ByVal e As PdfPasswordRequestedEventArgs) Handles processor.PasswordRequested
        Try
            isFileEncrypted = True
        Catch ex As Exception
            WriteLogError(Nothing, ex)
        End Try
    End Sub
    ''' <summary>
    ''' A False result from SplitPDFDocument ends the handler with the form unchanged.
    ''' </summary>
    Private Sub DvPDFViewer1_SplitDocEventChanged(ByVal e As DVDevPDFViewer.PDFViewer.SplitDocArg) Handles DvPDFViewer1.SplitDocEventChanged
        Try
            If SplitPDFDocument(e.FilePath) = False Then Exit Sub

            ' More than one root node means the split produced several documents, so the tree
            ' panel and Apply button are shown and the new-version option is hidden.
            If trvAdd.Nodes.Count > 1 Then
                pnlTree.Visible = True
                splitLeft.Visible = True
                popNewVersion.Visibility = BarItemVisibility.Never
                btnApply.Visible = True

                ' Focusing and selecting the first node makes it the current item for the
                ' field-editing code, which always reads trvAdd.FocusedNode.
                trvAdd.FocusedNode = trvAdd.Nodes(0)
                trvAdd.SelectNode(trvAdd.Nodes(0))

            End If

        Catch ex As Exception
            WriteLogError(Nothing, ex)
        End Try
    End Sub

    ' Function to convert an object to a dictionary
    Private Function ObjectToDictionary(obj As Object) As Dictionary(Of String, String)
        Dim dictResult As New Dictionary(Of String, String)
        If obj Is Nothing Then Return dictResult

        Dim properties() As PropertyInfo = obj.GetType().GetProperties()
        For Each prop As PropertyInfo In properties
            Dim value As Object = prop.GetValue(obj, Nothing)
            ' The value is an Object and is converted implicitly to the dictionary's String value
            ' type; Add throws if the same key appears twice.
            dictResult.Add(prop.Name, value)
        Next
        Return dictResult
    End Function

    ''' <summary>
    ''' The form is hidden while the vault dialog is open, and every path that does not close it
    ''' makes it visible again. Only the first selected item is used.
    ''' </summary>
    Private Sub popNewVersion_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popNewVersion.ItemClick
        Try
            openDLGSMB = New OpenVault.frmOpenvault(strUserId, "ONLYFILES", "", False, "*.msg", "DV", False)
            openDLGSMB.TopMost = True
            Dim strFileId As String
            Me.Visible = False
            If openDLGSMB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim strImportFile As String = openDLGSMB.arrNamePath(0).ToString
                strFileId = openDLGSMB.arrIDPath(0).ToString
                ' Removes one leading backslash before the name part is taken, e.g. "\DIR\123"
                ' becomes "DIR\123", and GetFileName then gives "123", the ID passed to the rights
                ' and check-out checks.
                If strFileId.ToString.StartsWith("\") Then strFileId = strFileId.Substring(1)
                If Not FileFolderRight(IO.Path.GetFileName(strFileId), MainModule.RIGHT.CREATEVERSION, Nothing) Then
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Visible = True
                    Exit Sub
                Else
                    If IsCheckOut(IO.Path.GetFileName(strFileId)) Then
                        XtraMessageBox.Show(Message("A590"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Visible = True
                        Exit Sub
                    End If
                    ' On a successful import the file ID is stored in strfileIdPath(1), the main
                    ' window is refreshed and this form closes; on failure it reappears so the
                    ' user can try again.
                    If ImportNewVersion(strFileId, strImportFile) Then
                        strfileIdPath(1) = IO.Path.GetFileName(strFileId)
                        objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                        Me.Close()
                    Else
                        Me.Visible = True
                    End If
                End If
            Else
                Me.Visible = True
            End If
        Catch ex As Exception
            WriteLogError(Nothing, ex)
            ' The form may already be disposed if Close ran before the exception, so visibility is
            ' only restored on a live form.
            If Not Me.IsDisposed Then Me.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Reloads profile data for the focused node's PATH and copies it into the description,
    ''' section, notes, file name, icon, folder and workflow controls. Nothing happens if no node is
    ''' focused.
    ''' </summary>
    Private Function updateValuesAfterAICap() As Boolean
        Try

            If Not trvAdd.FocusedNode Is Nothing Then
                ' The flag is raised while the profile data loads and is cleared in Finally, so it
                ' never stays set after the load throws.
                blnDoNotFireProfileChng = True
                Try
                    PropProf.getFileDetailsprofiledata(trvAdd.FocusedNode.GetValue("PATH"))
                Finally
                    blnDoNotFireProfileChng = False
                End Try

                ' FillWF runs before lkupWF.EditValue is assigned further down.
                FillWF()

                txtDesc.Text = PropProf.Desc

                lkupSection.EditValue = PropProf.Sectionid 'AI Cap
                txtNotes.Text = PropProf.Notes
                txtFilename.Text = PropProf.FileName
                cmbIcon.EditValue = CInt(PropProf.FlagID)
                ' An empty folder path leaves cmdPath's text, tooltip and Tag as they were.
                If PropProf.FolderNamePath <> "" Then
                    cmdPath.Text = PropProf.FolderNamePath
                    cmdPath.ToolTip = PropProf.FolderNamePath
                    cmdPath.Tag = PropProf.FolderPath
                End If
                ' Sets SelectedIndex to the first item whose Value equals the new EditValue; if no
                ' item matches, the index is left unchanged.
                For index As Int16 = 0 To cmbIcon.Properties.Items.Count - 1
                    If cmbIcon.EditValue = CType(cmbIcon.Properties.Items(index), DevExpress.XtraEditors.Controls.ComboBoxItem).Value Then
                        cmbIcon.SelectedIndex = index
                        Exit For
                    End If
                Next
                lkupWF.EditValue = PropProf.WFID

                ' Runs last, once every field already holds its loaded value.
                SETLOCKED_FILENAMEDESCNOTE()

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            ' Does nothing unless an AI capture token source exists; after cancelling, ShowPanel
            ' is invoked on the UI thread with 0.
            If Not cts Is Nothing Then
                cts.Cancel() 'Cancel AI Capturation Process
                Me.Invoke(ShowPanel, 0)
            End If
        Catch ex As OperationCanceledException

            ' Only an OperationCanceledException is caught here; any other exception leaves the
            ' handler.
            MsgBox("Process cancelled by user.")
        End Try
    End Sub

    ''' <summary>
    ''' Copies profile values from a file picked in the vault into the focused node. The file-name,
    ''' description and notes fields are overwritten only where the profile maps them and the mapped
    ''' text is non-empty and different. The Using block disposes the dialog on every exit.
    ''' </summary>
    Private Sub popCopyProfile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popCopyProfile.ItemClick
        Try
            Using openDLGSMB As OpenVault.frmOpenvault = New OpenVault.frmOpenvault(strUserId, "RELATION", "", False, "*.msg", "DV", False)
            openDLGSMB.TopMost = True
            If openDLGSMB.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim strFileId As String = openDLGSMB.arrIDPath(0)

                ' The current index is saved so it can be restored if the source profile turns out
                ' to be unavailable.
                Dim wasRdgAllVersionEnabled As Integer = rdgFiling.SelectedIndex 'Prev Set
                Dim blnAutoFillingApplied As Boolean = IsAutoFillingApplied(IO.Path.GetFileName(strFileId))

                ' A locked option 1 is only usable when auto filling applies to the source file.
                If rdgFiling.SelectedIndex = 1 And rdgFiling.Enabled = False And blnAutoFillingApplied = False Then
                    XtraMessageBox.Show(Message("A515"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' In multiple-file mode with the option editable, the selected option must agree
                ' with the source file: 0 is refused when auto filling applies, and 1 is refused
                ' when it does not.
                If WinModeOpened = WinMode.MultipleFile And rdgFiling.Enabled = True Then
                    If blnAutoFillingApplied = True And rdgFiling.SelectedIndex = 0 Then
                        XtraMessageBox.Show(Message("A517"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    ElseIf blnAutoFillingApplied = False And rdgFiling.SelectedIndex = 1 Then
                        XtraMessageBox.Show(Message("A516"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                'Single Mode  Table(1)= All Versions 
                If WinModeOpened = WinMode.SingleFile Then
                    ' Single-file mode sets the option itself: 1 only when auto filling applies
                    ' and the control is enabled, otherwise 0.
                    If blnAutoFillingApplied = True And rdgFiling.Enabled = True Then
                        rdgFiling.SelectedIndex = 1
                    Else
                        rdgFiling.SelectedIndex = 0
                    End If
                End If


                ' Single quotes in the file ID are doubled before building the SQL literal, e.g.
                ' O'Neil becomes O''Neil.
                Dim strProfileid As String = objDB.cmdExecuteScalar("SELECT PROFID FROM CONTAINER WHERE FILEID='" & Replace(IO.Path.GetFileName(strFileId), "'", "''") & "'", False)

                'Check ProfileId Exist in List Of Profileid
                Dim Profbool As DataTable = PropProf.lkpProfile.Properties.DataSource
                ' The source file's profile must be one of the rows in the profile lookup's data
                ' source; otherwise the option changed above is put back and nothing is copied.
                If Profbool.Select("PROFILEID=" & "'" & Replace(strProfileid, "'", "''") & "'").Count = 0 Then
                    XtraMessageBox.Show(Message("A512"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If wasRdgAllVersionEnabled <> rdgFiling.SelectedIndex Then
                        rdgFiling.SelectedIndex = wasRdgAllVersionEnabled 'Restore revent value of rdgAllVerPrev
                    End If
                    Exit Sub
                End If

                PropProf.lkpProfile.EditValue = strProfileid

                ' Loads the source file's property values into PropProf before the mapped name,
                ' description and notes are built.
                PropProf.getGridPropVal(IO.Path.GetFileName(strFileId))


                If PropProf.ProfileId <> "" Then


                    If Not trvAdd.FocusedNode Is Nothing Then


                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then

                            Dim strFileName As String = PropProf.FileName
                            Dim strTextBoxName As String = txtFilename.Text
                            Dim strExt As String = IO.Path.GetExtension(trvAdd.FocusedNode.GetValue("PATH").ToString)
                            ' Folder nodes ("F") and "EF" nodes get a mapped name without
                            ' extension; other nodes pass PATH's extension, e.g. ".pdf", to
                            ' SetMappedFileName.
                            If trvAdd.FocusedNode.GetValue("FILEFOLDER") = "EF" Or trvAdd.FocusedNode.GetValue("FILEFOLDER") = "F" Then
                                strFileName = PropProf.SetMappedFileName(trvAdd.FocusedNode.GetValue("PATH"), "", "", Nothing)
                            Else
                                strFileName = PropProf.SetMappedFileName(trvAdd.FocusedNode.GetValue("PATH"), strExt, "", Nothing)
                            End If
                            ' A name that is empty or differs only in surrounding spaces leaves
                            ' everything unchanged.
                            If (strFileName <> "" And strFileName.Trim <> txtFilename.Text.Trim) Then
                                txtFilename.Text = strFileName
                                ' For a folder the old DIR is captured first, the node's DIR has
                                ' its last occurrence of the old name replaced, and then every
                                ' table row at or below the old DIR is rewritten.
                                If trvAdd.FocusedNode.GetValue("FILEFOLDER") = "F" Then
                                    Dim NodeName As String = String.Empty

                                    blnNameUpdated = True
                                    trvAdd.FocusedNode.SetValue("NAME", strFileName)
                                    Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                    If Not dr Is Nothing Then
                                        Dim DrNo As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(dr)
                                        Dim FileName As String = trvAdd.FocusedNode.GetValue("DIR").ToString
                                        '-------R set File Path----
                                        trvAdd.FocusedNode.SetValue("DIR", ReplaceLastOccurrence(trvAdd.FocusedNode.GetValue("DIR").ToString, strTextBoxName, strFileName))
                                        '-------R set Treeview path-file name----
                                        RenameNode(trvAdd.FocusedNode, strTextBoxName, strFileName)
                                        'rename all parent Folder Path
                                        For Item As Integer = 0 To dsTree.Tables("SOURCE").Rows.Count - 1
                                            ' Matching on the old DIR plus "\" keeps sibling
                                            ' folders out: with old DIR "C:\A\Old", the row
                                            ' "C:\A\Old\x.pdf" becomes "C:\A\New\x.pdf", but
                                            ' "C:\A\Older" is left alone.
                                            If dsTree.Tables("SOURCE").Rows(Item)("DIR").ToString = FileName OrElse dsTree.Tables("SOURCE").Rows(Item)("DIR").ToString.StartsWith(FileName.TrimEnd("\"c) & "\") Then
                                                dsTree.Tables("SOURCE").Rows(Item)("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(Item)("DIR"), FileName, trvAdd.FocusedNode("DIR"))
                                            End If
                                        Next
                                    End If
                                ElseIf trvAdd.FocusedNode.GetValue("FILEFOLDER") = "EF" Then

                                    ' For "EF" nodes the row's NAME and DIR and the node's DIR are
                                    ' updated together, with no rewrite of other rows.
                                    Dim NewFileName As String
                                    Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                    dr("NAME") = strFileName
                                    NewFileName = ReplaceLastOccurrence(dr("DIR").ToString, strTextBoxName, strFileName)
                                    dr("DIR") = NewFileName
                                    trvAdd.FocusedNode.SetValue("DIR", NewFileName)

                                Else

                                    ' For other nodes only the row's NAME changes; its DIR is left
                                    ' as it was.
                                    Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                    dr("NAME") = strFileName

                                End If
                            End If
                        End If
                        Dim strMapFileProperty As String
                        ' Description and notes follow the same rule as the name: only a non-empty
                        ' mapped value that differs after trimming replaces the text box.
                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                            strMapFileProperty = PropProf.SetMappedFileDesc(trvAdd.FocusedNode.GetValue("PATH"), "", Nothing)
                            If strMapFileProperty <> "" And strMapFileProperty.Trim <> txtDesc.Text.Trim Then
                                txtDesc.Text = strMapFileProperty
                            End If
                        End If

                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'").Length > 0 Then
                            strMapFileProperty = PropProf.SetMappedDocNotes(trvAdd.FocusedNode.GetValue("PATH"), "", Nothing)
                            If strMapFileProperty <> "" And strMapFileProperty.Trim <> txtNotes.Text.Trim Then
                                txtNotes.Text = strMapFileProperty
                            End If
                        End If

                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            ' Errors are always logged; the full exception text is also shown when show_error is
            ' set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same profile-copy steps as popCopyProfile_ItemClick, but for a file ID passed
    ''' in. It shows no messages, does not adjust rdgFiling for single-file mode, and only logs
    ''' errors.
    ''' </summary>
    Private Sub FillProfileMetaData(strFileID As String)

        Try

            Dim strSelFileId As String = strFileID

            Dim wasRdgAllVersionEnabled As Integer = rdgFiling.SelectedIndex 'Prev Set
            Dim blnAutoFillingApplied As Boolean = IsAutoFillingApplied(strSelFileId)

            ' A locked option 1 without auto filling ends the method without a message.
            If rdgFiling.SelectedIndex = 1 And rdgFiling.Enabled = False And blnAutoFillingApplied = False Then
                Exit Sub
            End If

            Dim strProfileid As String = objDB.cmdExecuteScalar("SELECT PROFID FROM CONTAINER WHERE FILEID='" & Replace(strSelFileId, "'", "''") & "'", False)

            'Check ProfileId Exist in List Of Profileid
            Dim Profbool As DataTable = PropProf.lkpProfile.Properties.DataSource
            ' If the file's profile is not in the lookup's data source, the saved option index is
            ' restored and nothing is filled.
            If Profbool.Select("PROFILEID=" & "'" & Replace(strProfileid, "'", "''") & "'").Count = 0 Then

                If wasRdgAllVersionEnabled <> rdgFiling.SelectedIndex Then
                    rdgFiling.SelectedIndex = wasRdgAllVersionEnabled 'Restore revent value of rdgAllVerPrev
                End If
                Exit Sub
            End If

            PropProf.lkpProfile.EditValue = strProfileid

            PropProf.getGridPropVal(strSelFileId)


            If PropProf.ProfileId <> "" Then


                If Not trvAdd.FocusedNode Is Nothing Then


                    ' From here the name, description and notes mapping matches
                    ' popCopyProfile_ItemClick, including the rewrite of folder DIR values for "F"
                    ' nodes.
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then

                        Dim strFileName As String = PropProf.FileName
                        Dim strTextBoxName As String = txtFilename.Text
                        Dim strExt As String = IO.Path.GetExtension(trvAdd.FocusedNode.GetValue("PATH").ToString)
                        If trvAdd.FocusedNode.GetValue("FILEFOLDER") = "EF" Or trvAdd.FocusedNode.GetValue("FILEFOLDER") = "F" Then
                            strFileName = PropProf.SetMappedFileName(trvAdd.FocusedNode.GetValue("PATH"), "", "", Nothing)
                        Else
                            strFileName = PropProf.SetMappedFileName(trvAdd.FocusedNode.GetValue("PATH"), strExt, "", Nothing)
                        End If
                        If (strFileName <> "" And strFileName.Trim <> txtFilename.Text.Trim) Then
                            txtFilename.Text = strFileName
                            If trvAdd.FocusedNode.GetValue("FILEFOLDER") = "F" Then
                                Dim NodeName As String = String.Empty

                                blnNameUpdated = True
                                trvAdd.FocusedNode.SetValue("NAME", strFileName)
                                Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                If Not dr Is Nothing Then
                                    Dim DrNo As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(dr)
                                    Dim FileName As String = trvAdd.FocusedNode.GetValue("DIR").ToString
                                    '-------R set File Path----
                                    trvAdd.FocusedNode.SetValue("DIR", ReplaceLastOccurrence(trvAdd.FocusedNode.GetValue("DIR").ToString, strTextBoxName, strFileName))
                                    '-------R set Treeview path-file name----
                                    RenameNode(trvAdd.FocusedNode, strTextBoxName, strFileName)
                                    'rename all parent Folder Path
                                    For Item As Integer = 0 To dsTree.Tables("SOURCE").Rows.Count - 1
                                        If dsTree.Tables("SOURCE").Rows(Item)("DIR").ToString = FileName OrElse dsTree.Tables("SOURCE").Rows(Item)("DIR").ToString.StartsWith(FileName.TrimEnd("\"c) & "\") Then
                                            dsTree.Tables("SOURCE").Rows(Item)("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(Item)("DIR"), FileName, trvAdd.FocusedNode("DIR"))
                                        End If
                                    Next
                                End If
                            ElseIf trvAdd.FocusedNode.GetValue("FILEFOLDER") = "EF" Then

                                Dim NewFileName As String
                                Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                dr("NAME") = strFileName
                                NewFileName = ReplaceLastOccurrence(dr("DIR").ToString, strTextBoxName, strFileName)
                                dr("DIR") = NewFileName
                                trvAdd.FocusedNode.SetValue("DIR", NewFileName)

                            Else

                                Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(trvAdd.FocusedNode.GetValue("PATH"))
                                dr("NAME") = strFileName

                            End If
                        End If
                    End If
                    Dim strMapFileProperty As String
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                        strMapFileProperty = PropProf.SetMappedFileDesc(trvAdd.FocusedNode.GetValue("PATH"), "", Nothing)
                        If strMapFileProperty <> "" And strMapFileProperty.Trim <> txtDesc.Text.Trim Then
                            txtDesc.Text = strMapFileProperty
                        End If
                    End If

                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'").Length > 0 Then
                        strMapFileProperty = PropProf.SetMappedDocNotes(trvAdd.FocusedNode.GetValue("PATH"), "", Nothing)
                        If strMapFileProperty <> "" And strMapFileProperty.Trim <> txtNotes.Text.Trim Then
                            txtNotes.Text = strMapFileProperty
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Clicking this button runs no code in this handler.
    ''' </summary>
    Private Sub btnRightDropDown_Click(sender As Object, e As EventArgs) Handles btnRightDropDown.Click
    End Sub
End Class
