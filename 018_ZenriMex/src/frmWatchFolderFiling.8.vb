' Fills the watch-folder filing panel for whichever file row is focused in the grid, and keeps the
' filing-location tree in step with it. GetFileData checks whether the file already has stored
' details in the profile control's FILEDETAILS table. If it has none, it builds defaults from the
' tree location or a profile. If it has some, it loads them, as updateValuesAfterAICap also does,
' and calls setTreeFocusNode to refocus the tree on the stored folder path. blnUpdating is raised
' while the controls are written, and each method logs failures and shows them only when
' show_error is set.
Imports System.IO
Imports System.Data
Imports Microsoft.Win32.TaskScheduler
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports DVCommon



Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Does nothing unless blnWFClickGrid is True and a grid row has focus.
    ''' </summary>
    Private Sub GetFileData()
        Try
            If blnWFClickGrid = True Then

                If gvFiledata.GetFocusedRow() Is Nothing Then
                    Exit Sub
                End If


                ' Stays True while the controls are rewritten, and is cleared at the end or in the
                ' Catch, so a failure does not leave it set.
                blnUpdating = True
                ' Looks for a FILEDETAILS row whose DOCID equals the focused file's PATH. A count
                ' of zero means the file has no stored details yet, so defaults are derived;
                ' otherwise the stored values are loaded.
                If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable() _
                    .Where(Function(N) N("DOCID") = ((gvFiledata.GetFocusedRowCellValue("PATH")))).Select(Function(N) N).Count <= 0 Then

                    ' With selection 0, when the tree has no focused node or sits on the "DV"
                    ' path, there is no location to derive defaults from, so the panel is blanked
                    ' and filing is disabled.
                    If rdgFiling.SelectedIndex = 0 AndAlso (trvFilingLoc.FocusedNode Is Nothing OrElse trvFilingLoc.FocusedNode("PATH") = "DV") Then

                        mruFlnmWF.Tag = ""
                        mruFlnmWF.Text = ""
                        txtBatDesc.Text = ""
                        txtNotes.Text = ""
                        lkpBatSection.EditValue = ""

                        ProfPropWF.clear_PropGrid()
                        btnFilling.Enabled = False

                        GetDefaultDescription()
                    Else
                        ProfPropWF.AutoFillInheritedProps = True
                        ProfPropWF.DyanmicProp = True
                        ProfPropWF.DynamicFileName = True
                        If rdgFiling.SelectedIndex = 0 Then
                            ' The lookup key is the last segment of the focused node's PATH:
                            ' "Root\Sub" gives "Sub".
                            ProfPropWF.GetLookupData(Path.GetFileNameWithoutExtension(trvFilingLoc.FocusedNode.Item("PATH")), False, False)
                            ' The focused file's own name, which a profile's mapping below replaces.
                            mruFlnmWF.Tag = gvFiledata.GetFocusedRowCellValue("NAME")
                            mruFlnmWF.Text = Path.GetFileNameWithoutExtension(mruFlnmWF.Tag)
                        Else
                            ' For any selection other than 0, filing is profile-based, and the
                            ' filing button is enabled only when a profile ended up selected.
                            ProfPropWF.getProfilebased_filling("-1", False, "")
                            If ProfPropWF.lkpProfile.EditValue Is Nothing Then
                                ProfPropWF.clear_PropGrid()
                                btnFilling.Enabled = False
                            Else
                                btnFilling.Enabled = True
                            End If
                            mruFlnmWF.Tag = ""
                            mruFlnmWF.Text = ""
                            txtBatDesc.Text = ""
                            txtNotes.Text = ""
                            lkpBatSection.EditValue = ""
                        End If
                        ProfPropWF.AllowEdit = True

                        ' A non-empty ProfileId, from either branch above, replaces the name,
                        ' description and notes with the profile's mapped values for this file's
                        ' PATH.
                        If Not ProfPropWF.ProfileId Is Nothing And ProfPropWF.ProfileId <> "" Then

                            ' The mapped name keeps the extension of the grid's NAME. Tag holds
                            ' the full name, while the text box shows it without the extension.
                            mruFlnmWF.Tag = ProfPropWF.SetMappedFileName(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), Path.GetExtension(gvFiledata.GetFocusedRowCellValue("NAME").ToString()), "", Nothing)
                            mruFlnmWF.Text = Path.GetFileNameWithoutExtension(mruFlnmWF.Tag)
                            GetDefaultPropertyValue()

                            GetDefaultDescription()
                            SETLOCKED_FILENAMEDESCNOTE()

                            txtBatDesc.Text = ProfPropWF.SetMappedFileDesc(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), "", Nothing)
                            txtNotes.Text = ProfPropWF.SetMappedDocNotes(gvFiledata.GetFocusedRowCellValue("PATH").ToString(), "", Nothing)

                        End If
                        ' A new file starts with no workflow and icon value -1, the same value
                        ' used below when no flag is stored.
                        lkupWF.EditValue = ""
                        cmbIcon.EditValue = -1
                        ' SetFiledata runs with blnUpdating cleared. The flag is then raised again
                        ' so the rest of this method still runs under it until the final reset.
                        blnUpdating = False
                        SetFiledata()
                        blnUpdating = True

                    End If
                Else
                    ' Stored details are loaded into ProfPropWF first, and its properties then
                    ' feed each control.
                    ProfPropWF.getFileDetailsprofiledata(gvFiledata.GetFocusedRowCellValue("PATH"))
                    txtBatDesc.Text = ProfPropWF.Desc
                    txtNotes.Text = ProfPropWF.Notes

                    lkupWF.EditValue = ProfPropWF.WFID

                    If Not ProfPropWF.FlagID Is Nothing Then
                        cmbIcon.EditValue = CType(ProfPropWF.FlagID, Integer)
                    Else
                        cmbIcon.EditValue = -1
                    End If


                    ' An empty stored file name falls back to the grid's own NAME.
                    If ProfPropWF.FileName = "" Then
                        mruFlnmWF.Tag = gvFiledata.GetFocusedRowCellValue("NAME")
                        mruFlnmWF.Text = Path.GetFileNameWithoutExtension(gvFiledata.GetFocusedRowCellValue("NAME"))
                    Else
                        mruFlnmWF.Tag = ProfPropWF.FileName
                        mruFlnmWF.Text = Path.GetFileNameWithoutExtension(ProfPropWF.FileName)
                    End If

                    If rdgFiling.SelectedIndex = 0 Then
                        If ProfPropWF.FolderPath IsNot "" Then
                            setTreeFocusNode(ProfPropWF.FolderPath)
                            ProfPropWF.gdProfile.DataSource = ProfPropWF.dtProp
                        End If

                        ' Sections are fetched only for a real folder path, not for "DV" or an
                        ' empty one.
                        If ProfPropWF.FolderPath <> "DV" AndAlso ProfPropWF.FolderPath <> "" Then
                            GetSection_Batch(ProfPropWF.FolderPath)
                        End If
                    End If
                    lkpBatSection.EditValue = ProfPropWF.Sectionid
                    btnFilling.Enabled = True
                End If
                blnUpdating = False

            End If

        Catch ex As Exception
            blnUpdating = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Focuses the tree node whose PATH equals Strnode. An empty string is ignored.
    ''' </summary>
    Private Sub setTreeFocusNode(ByVal Strnode As String)
        Try
            If Strnode = "" Then
                Exit Sub
            End If
            ' Held True for the whole walk and cleared in Finally, so an exception cannot leave it
            ' set.
            blntrvfilling = True
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
            Dim strNodeValue As String

            If Strnode.Contains("\") Then
                Dim arrFilePath() As String

                ' Walks growing prefixes of the path. "Root\Sub\Leaf" is tried as "Root", then
                ' "Root\Sub", then "Root\Sub\Leaf".
                arrFilePath = Strnode.Split("\")
                For intIndex As Integer = 0 To arrFilePath.Count - 1
                    If intIndex = 0 Then
                        strNodeValue = arrFilePath(intIndex)
                    Else
                        strNodeValue = String.Format("{0}\{1}", strNodeValue, arrFilePath(intIndex))
                    End If

                    node = trvFilingLoc.FindNodeByFieldValue("PATH", strNodeValue)
                    ' When a prefix has no node, the tree moves its focus on by one. At the last
                    ' segment, if the focused PATH still differs, the lookup is retried and its
                    ' result is focused.
                    If node Is Nothing Then
                        trvFilingLoc.MoveNext()
                        If intIndex = arrFilePath.Count - 1 AndAlso trvFilingLoc.FocusedNode("PATH") <> strNodeValue Then
                            Dim nodeval As DevExpress.XtraTreeList.Nodes.TreeListNode
                            nodeval = trvFilingLoc.FindNodeByFieldValue("PATH", strNodeValue)
                            trvFilingLoc.FocusedNode = nodeval
                            If intIndex <> arrFilePath.Count - 1 Then
                                trvFilingLoc.FocusedNode.ExpandAll()
                            End If
                        End If
                    Else
                        trvFilingLoc.FocusedNode = node
                        ' Only intermediate nodes are expanded, which opens the way down to the
                        ' final node without expanding the target itself.
                        If intIndex <> arrFilePath.Count - 1 Then
                            trvFilingLoc.FocusedNode.ExpandAll()
                        End If
                    End If
                Next
            Else
                ' A path without a backslash needs only one lookup.
                trvFilingLoc.FocusedNode = trvFilingLoc.FindNodeByFieldValue("PATH", Strnode)
            End If



        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            blntrvfilling = False
        End Try

    End Sub
    ''' <summary>
    ''' Replaces the caller's DataSet with a new one holding a single table of two string columns,
    ''' NAME and DESCRIPTION, whose captions come from resources.
    ''' </summary>
    Public Shared Sub NotDoneFileFolderTable(ByRef dsNotDoneFileFolders As DataSet)

        Dim dt As New DataTable
        Dim dcFName, dcFDesc As DataColumn
        ' 1. DEFINE THE FOLLOWING COLUMNS:
        '    a. NAME
        '    b. DESCRIPTION
        '
        ' CREATE THE COLUMNS NAME 
        Dim dcColList(1) As DataColumn

        Try

            ' COLUMN: NAME 
            dcFName = New DataColumn("NAME", Type.GetType("System.String"))
            dcFDesc = New DataColumn("DESCRIPTION", Type.GetType("System.String"))

            dcFName.Caption = My.Resources.clsGrid_Cap_FName
            dcFDesc.Caption = My.Resources.clsGrid_Cap_FDesc

            ' ADD THE COLUMNS
            dcColList(0) = dcFName
            dcColList(1) = dcFDesc

            dt.Columns.AddRange(dcColList)

            ' CREATE THE DATASET 
            dsNotDoneFileFolders = New DataSet
            ' ADD THE TABLE TO THE DATA SET
            dsNotDoneFileFolders.Tables.Add(dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Reloads the focused file's stored details into the panel, repeating the stored-details
    ''' branch of GetFileData, including refocusing the tree when selection 0 is active.
    ''' </summary>
    Private Sub updateValuesAfterAICap()
        Try

            blnUpdating = True
            ProfPropWF.getFileDetailsprofiledata(gvFiledata.GetFocusedRowCellValue("PATH"))
            txtBatDesc.Text = ProfPropWF.Desc
            txtNotes.Text = ProfPropWF.Notes

            lkupWF.EditValue = ProfPropWF.WFID

            ' A missing FlagID shows as icon value -1. Otherwise the stored flag is cast to
            ' Integer.
            If Not ProfPropWF.FlagID Is Nothing Then
                cmbIcon.EditValue = CType(ProfPropWF.FlagID, Integer)
            Else
                cmbIcon.EditValue = -1
            End If


            If ProfPropWF.FileName = "" Then
                mruFlnmWF.Tag = gvFiledata.GetFocusedRowCellValue("NAME")
                mruFlnmWF.Text = Path.GetFileNameWithoutExtension(gvFiledata.GetFocusedRowCellValue("NAME"))
            Else
                mruFlnmWF.Tag = ProfPropWF.FileName
                mruFlnmWF.Text = Path.GetFileNameWithoutExtension(ProfPropWF.FileName)
            End If

            If rdgFiling.SelectedIndex = 0 Then
                If ProfPropWF.FolderPath IsNot "" Then
                    setTreeFocusNode(ProfPropWF.FolderPath)
                    ProfPropWF.gdProfile.DataSource = ProfPropWF.dtProp
                End If

                If ProfPropWF.FolderPath <> "DV" AndAlso ProfPropWF.FolderPath <> "" Then
                    GetSection_Batch(ProfPropWF.FolderPath)
                End If
            End If
            ' The section is set after GetSection_Batch has loaded the sections for the stored
            ' folder.
            lkpBatSection.EditValue = ProfPropWF.Sectionid
            btnFilling.Enabled = True
            blnUpdating = False

        Catch ex As Exception
            ' Cleared here as well, so an error does not leave the form in its updating state.
            blnUpdating = False
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
