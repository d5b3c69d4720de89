' Manages the tree of files and folders queued for import. It lets the user rename nodes in place,
' apply the form's profile fields to rows, and remove entries. The tree nodes mirror the SOURCE
' table of dsTree, which uses PATH as its key. A rename starts in CellValueChanging, which keeps
' the current name in oldVal; CellValueChanged then validates the new text, puts oldVal back on
' any rejection, and for folders rewrites DIR on the node, its descendants and matching table rows
' before Finally clears oldVal. F2 in KeyUp turns editing on and navigation keys turn it off. The
' apply handlers pass rows to PropProf and enable Import only when no FILEDETAILS row has
' HASRIGHTS False.
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils.Menu
Imports MelraNexApp
Imports DevExpress.Data
Imports DVCommon.ModMain

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Controls"

#End Region

    ''' <summary>
    ''' Each check below exits early and writes oldVal back into the node, so a rejected name never
    ''' reaches the table. The order matters: truncation comes first, then the empty, extension,
    ''' character and duplicate checks, and only then the table writes.
    ''' </summary>
    Private Sub trvAdd_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvAdd.CellValueChanged


        Try
            ' Exit Sub inside Try still runs Finally, so a suppressed event also clears oldVal.
            If Not blnfireTrvAddCellValueChangeEvent Then
                Exit Sub
            End If
            Dim strNewName As String = e.Node.Item("NAME").ToString

            ' Only the local copy is cut, and that copy is what later checks and writes use. For
            ' example, with a limit of 5, "abcdefg" becomes "abcde".
            If (strNewName.Length > maxFlFldrCharLen) Then
                strNewName = strNewName.Substring(0, maxFlFldrCharLen)
            End If

            If strNewName = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A420"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                e.Node("NAME") = oldVal
                Exit Sub
            End If

            'Checking if the new name has nothing before the extension
            Dim idx As Integer = strNewName.LastIndexOf(".")
            ' A name such as ".pdf" has its last dot at index 0, so the text before it is empty
            ' and the edit is refused.
            If idx <> -1 Then
                If strNewName.Substring(0, idx) = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A711"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.Node("NAME") = oldVal
                    Exit Sub
                End If
            End If


            ' The name is refused when Checkstring reports any character from the listed set, or
            ' when the name begins with a dot.
            If Checkstring(strNewName, "/\:*?<>|" & Chr(34)) = True OrElse strNewName.StartsWith(".") Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|" & Chr(34) & " ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Node("NAME") = oldVal
                Exit Sub
            End If

            ' The original extension is forced back on. If oldVal is "report.pdf", then "summary"
            ' becomes "summary.pdf" and "summary.txt" becomes "summary.txt.pdf".
            If IO.Path.GetExtension(strNewName) <> IO.Path.GetExtension(oldVal) Then
                e.Node.Item("NAME") = strNewName + IO.Path.GetExtension(oldVal)
                strNewName = e.Node.Item("NAME")
            End If

            'If duplicate name then show message and put old name in the node.
            If DuplicateName(e.Node.ParentNode, e.Node) = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("Imp1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Node.Item("NAME") = oldVal
                Exit Sub
            End If

            ' When blnNameUpdated is True, the name is still validated but nothing is written to
            ' SOURCE or txtFilename.
            If blnNameUpdated = False Then
                Dim strFileFolderStat As String = e.Node.Item("FILEFOLDER").ToString
                If strFileFolderStat = "F" Then
                    Dim strParentPath As String = String.Empty
                    ' Rows.Find looks up by the table's primary key, so the node's PATH value must
                    ' match that key. No write happens if no row is found.
                    Dim dr1 As DataRow = dsTree.Tables("SOURCE").Rows.Find(e.Node.Item("PATH"))
                    If dr1 IsNot Nothing Then
                        Dim intIndex As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(dr1)
                        ' The old folder path is saved before DIR changes, so descendants can
                        ' still be matched by their old prefix.
                        Dim strDIrPath As String = e.Node.Item("DIR").ToString

                        ' DIR ends with the folder's own name, so the last occurrence is replaced.
                        ' For example, "C:\in\old" with oldVal "old" and new name "new" becomes
                        ' "C:\in\new".
                        e.Node.Item("DIR") = ReplaceLastOccurrence(e.Node.Item("DIR").ToString, oldVal, strNewName)
                        ' Child nodes are rewritten from the saved old path to the new DIR.
                        RenameNode(e.Node, strDIrPath, e.Node.Item("DIR").ToString)

                        For i As Integer = 0 To dsTree.Tables("SOURCE").Rows.Count - 1
                            ' The added "\" stops a sibling such as "C:\in\older" from matching
                            ' "C:\in\old", while "C:\in\old\sub" matches and becomes
                            ' "C:\in\new\sub".
                            If dsTree.Tables("SOURCE").Rows(i).Item("DIR").ToString = strDIrPath OrElse dsTree.Tables("SOURCE").Rows(i).Item("DIR").ToString.StartsWith(strDIrPath & "\") Then
                                dsTree.Tables("SOURCE").Rows(i).Item("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(i).Item("DIR"), strDIrPath, e.Node.Item("DIR"))
                            End If
                        Next
                        txtFilename.Text = strNewName
                    End If
                ElseIf strFileFolderStat = "EF" Then
                    ' If no row has this PATH, dr is Nothing, and the exception is logged by the
                    ' Catch after the node already shows the new name.
                    Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(e.Node.Item("PATH"))
                    dr.Item("NAME") = strNewName
                    ' The DIR is computed once and written to both the row and the node so the two
                    ' stay identical.
                    Dim strDir As String = ReplaceLastOccurrence(dr.Item("DIR").ToString, oldVal, strNewName)
                    dr.Item("DIR") = strDir
                    e.Node.Item("DIR") = strDir
                Else
                    ' In this branch only NAME changes, and DIR is left as it was.
                    Dim dr1 As DataRow = dsTree.Tables("SOURCE").Rows.Find(e.Node.Item("PATH"))
                    dr1.Item("NAME") = strNewName
                    txtFilename.Text = strNewName
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        Finally
            ' Clearing oldVal here means the next rename depends on a fresh CellValueChanging to
            ' supply the rollback name.
            oldVal = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Only nodes under the same parent are compared, and root-level nodes are compared against
    ''' trvAdd.Nodes. On an exception, the function falls through and returns the Boolean default,
    ''' False.
    ''' </summary>
    Function DuplicateName(ByVal parentNode As TreeListNode, ByVal curNode As TreeListNode) As Boolean

        Try
            Dim nodes As TreeListNodes

            If parentNode Is Nothing Then
                nodes = trvAdd.Nodes
            Else
                nodes = parentNode.Nodes
            End If

            For Each n As TreeListNode In nodes
                ' The edited node is skipped by reference, so it never counts as its own
                ' duplicate.
                If n IsNot curNode Then
                    If n.Item("NAME") = curNode.Item("NAME") Then
                        Return True
                    End If
                End If
            Next

            Return False

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns str with its first match replaced, for example "C:\a\b" with "C:\a" replaced by
    ''' "C:\x" gives "C:\x\b". When oldVal is absent, no Return runs, so the result is Nothing
    ''' rather than str. An empty oldVal matches at index 0 and puts newVal at the front.
    ''' </summary>
    Function ReplaceFirstOccurrence(ByVal str As String, ByRef oldVal As String, ByRef newVal As String) As String
        Try
            Dim idx As Integer = str.IndexOf(oldVal)
            If idx <> -1 Then
                Return str.Remove(idx, oldVal.Length).Insert(idx, newVal)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same as ReplaceFirstOccurrence but uses the last match, so "C:\old\old" with "old" replaced
    ''' by "new" gives "C:\old\new". It also returns Nothing when oldVal is not found.
    ''' </summary>
    Function ReplaceLastOccurrence(ByVal str As String, ByRef oldVal As String, ByRef newVal As String) As String
        Try
            Dim idx As Integer = str.LastIndexOf(oldVal)
            If idx <> -1 Then
                Return str.Remove(idx, oldVal.Length).Insert(idx, newVal)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Walks the subtree depth first. It recurses into each child folder ("F") before rewriting
    ''' that child's own DIR, so every descendant, files included, gets the new prefix. The ByRef
    ''' arguments are only read.
    ''' </summary>
    Sub RenameNode(ByVal node As TreeListNode, ByRef oldVal As String, ByRef newVal As String)
        Try
            For Each n As TreeListNode In node.Nodes
                If n("FILEFOLDER").ToString = "F" Then
                    RenameNode(n, oldVal, newVal)
                End If
                n("DIR") = ReplaceFirstOccurrence(n("DIR").ToString, oldVal, newVal)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Follows only the first child at each level, because both branches hit Exit For. It returns
    ''' that child's PATH when it is "EF" or "FF", and otherwise descends into it. A node with no
    ''' children yields String.Empty, and the Finally assignment sets the result even after an
    ''' exception.
    ''' </summary>
    Function TogetPath(ByVal node As TreeListNode) As String
        Dim strParentPath As String = String.Empty
        Try
            For Each n As TreeListNode In node.Nodes
                If n("FILEFOLDER") = "EF" OrElse n("FILEFOLDER") = "FF" Then
                    strParentPath = n("PATH")
                    Exit For
                Else
                    strParentPath = TogetPath(n)
                    Exit For
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        Finally
            TogetPath = strParentPath
        End Try
    End Function

    Private Sub trvAdd_CellValueChanging(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvAdd.CellValueChanging
        Try

            ' The node keeps its stored name until the edit is posted, so each changing event
            ' takes that name for rollback, and an edit cancelled with Escape leaves none behind.
            oldVal = e.Node.Item("NAME")

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnApplytoSubFolders_Click(sender As System.Object, e As System.EventArgs) Handles btnApplytoSubFolders.Click
        Try

            ' Each selected node is handled with its whole subtree, using the "SUBFOLDER" mode.
            For intI As Integer = 0 To trvAdd.Selection.Count - 1 Step 1
                ' The path is escaped before "\%" is appended so that only the trailing wildcard
                ' stays active, and quotes are doubled for the filter string; this matches the
                ' selected row and every row under it.
                Dim drSelRwsSub As DataRow() = dsTree.Tables("SOURCE").Select("PATH = '" & Replace(trvAdd.Selection.Item(intI).GetValue("PATH").ToString, "'", "''") & "' OR PATH LIKE '" & Replace(insertEscChar(trvAdd.Selection.Item(intI).GetValue("PATH").ToString.TrimEnd("\"c)) & "\%", "'", "''") & "'")
                Dim blnupdateSourceTable As Boolean = False
                ' The focused node's PATH is passed, not the selected node's, and the call may set
                ' blnupdateSourceTable to True when it changed SOURCE rows.
                PropProf.setFiledetailsprofiledata_forimportonly(drSelRwsSub, "", "", "", txtDesc.Text.Trim, "", ProfileProperty.ProfileProperty.OCRProf.NotDone, txtNotes.Text.Trim, CShort(cmbIcon.Value), lkupWF.EditValue, "SUBFOLDER", Me.trvAdd.FocusedNode.Item("PATH").ToString, True, blnupdateSourceTable)
                If blnupdateSourceTable = True Then
                    ' BeginUpdate and EndUpdate batch the redraw while NAME and DIR are copied
                    ' from changed rows back onto nodes found by PATH. Rows with no node are
                    ' skipped.
                    trvAdd.BeginUpdate()
                    For Each dr As DataRow In drSelRwsSub
                        Dim nd As TreeListNode = trvAdd.FindNodeByFieldValue("PATH", dr.Item("Path"))
                        If nd IsNot Nothing Then
                            nd.Item("NAME") = dr.Item("NAME")
                            nd.Item("DIR") = dr.Item("DIR")
                        End If
                    Next
                    trvAdd.EndUpdate()
                End If

            Next
            ' Import stays disabled while any profile row lacks rights, and this is rechecked
            ' after every apply.
            If PropProf.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable().Select(Function(p) p).Where(Function(x) x("HASRIGHTS") = False).Count > 0 Then
                cmdImport.Enabled = False
            Else
                cmdImport.Enabled = True
            End If


        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing until a profile is chosen. It then stamps strSecID into SECTION and pushes the
    ''' form fields to every SOURCE row in "ADD" mode.
    ''' </summary>
    Public Sub btnApply_Click(sender As System.Object, e As System.EventArgs) Handles btnApply.Click
        Try


            If PropProf.lkpProfile.EditValue Is Nothing Then
                Exit Sub
            End If

            If PropProf.lkpProfile.EditValue.ToString = "" Then
                Exit Sub
            End If


            ' trvAdd.Nodes holds only root nodes, so this loop stamps SECTION only on rows whose
            ' PATH matches a top-level node.
            For Each trvAddRow As TreeListNode In trvAdd.Nodes

                Dim drSelRwsofTree As DataRow() = dsTree.Tables("SOURCE").Select("PATH='" & Replace(trvAddRow("PATH"), "'", "''") & "'")
                For Each dr As DataRow In drSelRwsofTree

                    dr.Item("SECTION") = strSecID
                Next

            Next
            blnDoNotFireProfileChng = True

            Dim arrSelRws As DataRow()
            ' Select with no filter returns every row in SOURCE.
            arrSelRws = dsTree.Tables("SOURCE").Select
            dtAiDataExtracted.Rows.Clear()
            dtAiDataExtracted.AcceptChanges()
            Dim blnupdateSourceTable As Boolean = False
            PropProf.setFiledetailsprofiledata_forimportonly(arrSelRws, "", "", lkupSection.EditValue, txtDesc.Text.Trim(), "", ProfileProperty.ProfileProperty.OCRProf.NotDone, txtNotes.Text.Trim, CShort(cmbIcon.Value), lkupWF.EditValue, "ADD", Me.trvAdd.FocusedNode.Item("PATH").ToString, True, blnupdateSourceTable)
            If blnupdateSourceTable = True Then
                trvAdd.BeginUpdate()
                For Each dr As DataRow In arrSelRws
                    Dim Nd As TreeListNode = trvAdd.FindNodeByFieldValue("PATH", dr.Item("Path"))
                    If Nd IsNot Nothing Then
                        Nd.Item("NAME") = dr.Item("NAME")
                        Nd.Item("DIR") = dr.Item("DIR")
                    End If
                Next
                trvAdd.EndUpdate()
            End If

            If PropProf.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable().Select(Function(p) p).Where(Function(x) x("HASRIGHTS") = False).Count > 0 Then
                cmdImport.Enabled = False
            Else
                cmdImport.Enabled = True
            End If

            blnDoNotFireProfileChng = True
            ' The editors are refilled from the focused node's stored profile, so the form shows
            ' what was actually saved.
            PropProf.getFileDetailsprofiledata(Me.trvAdd.FocusedNode.Item("PATH").ToString)
            lkupWF.EditValue = PropProf.WFID
            cmbIcon.Value = CInt(PropProf.FlagID)
            txtFilename.Text = PropProf.FileName
            txtDesc.Text = PropProf.Desc
            txtNotes.Text = PropProf.Notes
            lkupSection.EditValue = PropProf.Sectionid
            ' An empty FolderNamePath leaves the previous path, tooltip and Tag on cmdPath
            ' unchanged.
            If PropProf.FolderNamePath <> "" Then
                cmdPath.Text = PropProf.FolderNamePath
                cmdPath.ToolTip = PropProf.FolderNamePath
                cmdPath.Tag = PropProf.FolderPath
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Sub


#Region "Viewer Mode"

    Sub ViwerMode()

    End Sub

    Sub ReleaseGDPImage()
    End Sub

#End Region


    ''' <summary>
    ''' Arrow keys, Escape and Enter lock the NAME column again. F2 unlocks it only when the Rename
    ''' menu item is enabled, then sends an Enter keystroke to begin the edit.
    ''' </summary>
    Private Sub trvAdd_KeyUp(sender As Object, e As KeyEventArgs) Handles trvAdd.KeyUp
        Try
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
                trvAdd.Columns("NAME").OptionsColumn.AllowEdit = False
                trvAdd.OptionsBehavior.Editable = False
            ElseIf e.KeyCode = Keys.F2 Then
                If popRename.Enabled Then
                    trvAdd.OptionsBehavior.Editable = True
                    trvAdd.Columns("NAME").OptionsColumn.AllowEdit = True
                    SendKeys.Send("{ENTER}")
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Paths are collected before any node is deleted, so later deletions cannot shift the
    ''' selection indexes being read.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click, popRemove.ItemClick
        Try
            Dim drSelRwsSub As DataRow()
            Dim arrSelProfilePath As New ArrayList
            For intI As Integer = 0 To trvAdd.Selection.Count - 1 Step 1
                arrSelProfilePath.Insert(intI, trvAdd.Selection.Item(intI).GetValue("PATH").ToString)
            Next
            Dim Nd As TreeListNode
            For intK As Integer = 0 To arrSelProfilePath.Count - 1 Step 1
                ' Same filter as Apply to Subfolders: it matches the selected row plus every row
                ' whose PATH lies beneath it.
                drSelRwsSub = dsTree.Tables("SOURCE").Select("PATH = '" & Replace(arrSelProfilePath(intK).ToString, "'", "''") & "' OR PATH LIKE '" & Replace(insertEscChar(arrSelProfilePath(intK).ToString.TrimEnd("\"c)) & "\%", "'", "''") & "'")
                If drSelRwsSub.Count > 0 Then
                    For Each dr As DataRow In drSelRwsSub
                        ' "DF" and "FF" rows are counted as files, and every other type is counted
                        ' as a folder.
                        If dr.Item("FILEFOLDER") = "DF" OrElse dr.Item("FILEFOLDER") = "FF" Then
                            intFileCount = intFileCount - 1
                        Else
                            intFolderCount = intFolderCount - 1
                        End If
                        If arrFileFolder.Contains(dr.Item("PATH")) Then
                            arrFileFolder.Remove(dr.Item("PATH"))
                        End If
                        PropProf.RemoveFileDetailsProfileData(CStr(dr.Item("PATH")))
                        ' Delete marks the row as Deleted, or removes it outright if it was only
                        ' added. Rows.Count still includes rows marked Deleted.
                        dr.Delete()
                    Next
                End If

                ' When SOURCE has no rows left, the counters and editors go back to their blank
                ' values.
                If dsTree.Tables("SOURCE").Rows.Count = 0 Then
                    intFileCount = 0
                    intFolderCount = 0
                    txtFilename.Text = ""
                    txtDesc.Text = ""
                    txtNotes.Text = ""
                    cmbIcon.Value = -1
                    lkupSection.EditValue = "-1"
                    lkupWF.EditValue = " "
                End If
                lblCount.Text = intFileCount & " " & My.Resources.Files & " && " & intFolderCount & " " & My.Resources.Folders
                PropProf.RemoveFileDetailsProfileData(arrSelProfilePath(intK).ToString)
                ' DeleteNode removes the node together with its child nodes.
                Nd = trvAdd.FindNodeByFieldValue("PATH", arrSelProfilePath(intK).ToString)
                trvAdd.DeleteNode(Nd)
                SetButtons(True)
                ' An empty tree also releases both viewers and disables Import.
                If trvAdd.Nodes.Count = 0 Then
                    DvDocViewer1.ReleaseGDPImage()
                    DvPDFViewer1.CloseDoc()
                    cmdImport.Enabled = False
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
