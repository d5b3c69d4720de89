' Edits a folder-template tree and the rights and template settings beside it. Right-clicking a
' tree node shows a context menu whose items depend on whether the node is a file or a folder and
' on its ID prefix. A left click enables or disables the add buttons based on the form mode.
' Delete removes a node's rows from FOLDERTEMPLATE recursively and copies each removed row into
' DELETEDRECORD. Rename makes the tree editable, and BeforeFocusNode and Leave check the edited
' name before editing is switched off. The remaining handlers clear or resize the profile,
' security and audit template boxes, draw icons in the rights grid, and flag the focused node with
' APPLYCHANGE when its settings change in Edit mode.
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo
Imports System.IO
Imports DevExpress.XtraGrid.Columns

Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Columns
Imports DVAttachment
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub trvFolder_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFolder.MouseUp
        Try
            ' Both mouse branches read columns of the focused node, so a click with nothing
            ' focused does nothing.
            If trvFolder.FocusedNode Is Nothing Then Exit Sub
            Dim hInfo As TreeListHitInfo = trvFolder.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' The hit type is compared by its enum name, so the menu opens only when the click
                ' lands on a node's cell or one of its images, not on empty space.
                If hInfo.HitInfoType.ToString = "Cell" Or hInfo.HitInfoType.ToString = "StateImage" Or hInfo.HitInfoType.ToString = "SelectImage" Then
                    ' File nodes (non-empty FILEPATH) and nodes whose ID starts with "TF" can only
                    ' be deleted or renamed. Only other folder nodes may get child folders or
                    ' files.
                    If trvFolder.FocusedNode.Item("FILEPATH") <> "" Or trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString.StartsWith("TF") = True Then
                        popupAddFolder.Visibility = BarItemVisibility.Never
                        popupAddFile.Visibility = BarItemVisibility.Never
                        popupDelete.Visibility = BarItemVisibility.Always
                        popupRename.Visibility = BarItemVisibility.Always
                    Else
                        popupAddFolder.Visibility = BarItemVisibility.Always
                        popupAddFile.Visibility = BarItemVisibility.Always
                        ' A folder node whose tree Id is 0 is never offered the Delete item.
                        If trvFolder.FocusedNode.Id = 0 Then
                            popupDelete.Visibility = BarItemVisibility.Never
                        Else
                            popupDelete.Visibility = BarItemVisibility.Always
                        End If
                        popupRename.Visibility = BarItemVisibility.Always
                    End If
                    popupFolderTemplate.ShowPopup(trvFolder.PointToScreen(New Point(e.X, e.Y)))
                End If
            Else
                ' In Add mode, any node without a FILEPATH enables the buttons. In Edit mode, the
                ' ID must also start with "TD". For example, in Edit mode a folder whose ID is
                ' "TF…" disables both buttons.
                If (strFormMode = "Add" And trvFolder.FocusedNode.Item("FILEPATH").ToString = "") Or (strFormMode = "Edit" And trvFolder.FocusedNode.Item("FILEPATH").ToString = "" And trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString.StartsWith("TD")) Then
                    btnRoot.Enabled = True
                    btnAddFile.Enabled = True
                Else
                    btnRoot.Enabled = False
                    btnAddFile.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popupDelete_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popupDelete.ItemClick
        Try
            If trvFolder.FocusedNode Is Nothing = True Then Return
            ' Nothing is removed unless the user answers Yes.
            If XtraMessageBox.Show(Message("A14") + " " + My.Resources.FileFolder, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                Dim nodeToFocus As TreeListNode
                ' The next focus target is picked while the node is still in the tree: the
                ' previous sibling if there is one, otherwise the parent.
                If trvFolder.FocusedNode.PrevNode Is Nothing Then
                    nodeToFocus = trvFolder.FocusedNode.ParentNode
                Else
                    nodeToFocus = trvFolder.FocusedNode.PrevNode
                End If
                Dim nodeToDelete As TreeListNode
                nodeToDelete = trvFolder.FocusedNode
                trvFolder.FocusedNode = nodeToFocus
                ' A node with a blank FOLDERNAME is left in the table, and strFolderID is not
                ' updated.
                If nodeToDelete.Item("FOLDERNAME").ToString.Trim <> "" Then
                    DeleteFolder(nodeToDelete.Item("FOLTEMPLATEID"))
                    trvFolder.FocusedNode = nodeToFocus
                    strFolderID = nodeToFocus.Item("FOLTEMPLATEID").ToString
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes depth first: every child row, found through FOLPARENTID, is deleted before its
    ''' parent. A failure is logged, and the rest of the current call is skipped.
    ''' </summary>
    Private Sub DeleteFolder(ByVal strObjID As String)
        Try
            Dim dr() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLPARENTID ='" & strObjID & "'")
            Dim i As Integer
            If dr.Count > 0 Then
                ' dr is a snapshot taken before the recursive calls, so deleting descendants does
                ' not shift the indexes still to be visited.
                For i = dr.Count - 1 To 0 Step -1
                    DeleteFolder(dr(i).Item("FOLTEMPLATEID"))
                Next
            End If

            ' Takes the first row with the ID. If none exists, dr1(0) throws and the catch logs
            ' it.
            Dim dr1() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strObjID & "'")
            Dim drDelete As DataRow
            ' The first six columns are copied by position, so DELETEDRECORD's first six columns
            ' must line up in order with FOLDERTEMPLATE's.
            drDelete = dsFolderTemplate.Tables("DELETEDRECORD").NewRow
            drDelete.Item(0) = dr1(0).Item(0)
            drDelete.Item(1) = dr1(0).Item(1)
            drDelete.Item(2) = dr1(0).Item(2)
            drDelete.Item(3) = dr1(0).Item(3)
            drDelete.Item(4) = dr1(0).Item(4)
            drDelete.Item(5) = dr1(0).Item(5)
            dsFolderTemplate.Tables("DELETEDRECORD").Rows.Add(drDelete)

            ' Focus is cleared before the row is removed, so the tree is not left focused on the
            ' node being deleted.
            trvFolder.FocusedNode = Nothing
            dr1(0).Delete()
            ' AcceptChanges after Delete drops the row from the table instead of leaving it marked
            ' Deleted. From then on, DELETEDRECORD is the only record of what was removed.
            dsFolderTemplate.Tables("FOLDERTEMPLATE").AcceptChanges()
            dsFolderTemplate.Tables("DELETEDRECORD").AcceptChanges()
            ' Lets pending UI messages run before the tree repaints.
            Application.DoEvents()
            trvFolder.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub popupRename_ItemClick(sender As Object, e As ItemClickEventArgs) Handles popupRename.ItemClick
        Try
            ' Editing stays on until BeforeFocusNode or Leave accepts a valid name.
            trvFolder.OptionsBehavior.Editable = True
            trvFolder.SetFocusedNode(trvFolder.FocusedNode)
            trvFolder.OptionsSelection.InvertSelection = True
            ' A folder node with a "TD" ID and no FILEPATH stores an empty Extn. Any other node
            ' stores the extension of its current name; for example, "plan.docx" gives ".docx".
            If trvFolder.FocusedNode("FOLTEMPLATEID").ToString.StartsWith("TD") AndAlso trvFolder.FocusedNode.Item("FILEPATH") = "" Then
                Extn = ""
            Else
                Extn = System.IO.Path.GetExtension(trvFolder.FocusedNode.Item("FOLDERNAME").ToString.Trim)
            End If
            ' An Enter keystroke is sent to the focused control so the tree starts editing the
            ' focused cell.
            SendKeys.Send("{ENTER}")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvFolder_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles trvFolder.BeforeFocusNode
        Try
            ' The checks run only when focus moves away from a node while the tree is editable,
            ' which is during a rename.
            If e.OldNode Is Nothing Then Exit Sub
            If trvFolder.OptionsBehavior.Editable = False Then Exit Sub
            ' A blank name cancels the focus change, which keeps the user on the node being
            ' renamed.
            If e.OldNode.Item("FOLDERNAME").ToString.Trim = "" Then
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.CanFocus = False
            Else
                ' Names containing any of / \ : * ? " < > | or starting with a dot are rejected.
                ' Unlike Leave, the name is not trimmed before the dot test.
                If Checkstring(e.OldNode.Item("FOLDERNAME"), "/\:*?""<>|") = True OrElse e.OldNode.Item("FOLDERNAME").StartsWith(".") = True Then
                    XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.CanFocus = False
                    Exit Sub
                End If
                Dim pNode As TreeListNode
                ' For a top-level node, pNode stays Nothing, so no duplicate check runs and iCnt
                ' stays 0.
                If e.OldNode.ParentNode Is Nothing Then
                    pNode = Nothing
                Else
                    pNode = e.OldNode.ParentNode
                End If
                Dim iCnt As Integer = 0
                If pNode Is Nothing = False Then
                    ' The count includes the edited node itself, so 1 means the name is unique.
                    ' Names are compared upper-cased with Cl_En, so siblings "Docs" and "docs"
                    ' give iCnt 2 and the loop stops there.
                    For x As Integer = 0 To pNode.Nodes.Count - 1
                        If pNode.Nodes(x).Item("FOLDERNAME").ToString.ToUpper(Cl_En) = e.OldNode.Item("FOLDERNAME").ToString.ToUpper(Cl_En) Then
                            iCnt = iCnt + 1
                            If iCnt > 1 Then
                                Exit For
                            End If
                        End If
                    Next
                End If
                If iCnt > 1 Then
                    XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The duplicate name is blanked and editing stays on, so the user must type a
                    ' new name before moving on.
                    e.OldNode.SetValue("FOLDERNAME", "")
                    e.CanFocus = False
                    trvFolder.OptionsBehavior.Editable = True
                Else
                    ' A valid, unique name ends rename mode.
                    trvFolder.OptionsBehavior.Editable = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Private Sub trvFolder_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvFolder.Leave
        Try
            ' Checks the focused node when the tree loses focus. These are the same blank and
            ' invalid-character checks as BeforeFocusNode, without the sibling-duplicate check. On
            ' a failure, focus is pulled back to the tree and editing stays on.
            If trvFolder.FocusedNode.Item("FOLDERNAME").ToString = "" Then
                trvFolder.Focus()
                trvFolder.FocusedNode.Selected = True
                XtraMessageBox.Show(Message("A246"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                If Checkstring(trvFolder.FocusedNode.Item("FOLDERNAME").ToString, "/\:*?""<>|") = True OrElse trvFolder.FocusedNode.Item("FOLDERNAME").ToString.Trim.StartsWith(".") = True Then
                    trvFolder.Focus()
                    trvFolder.FocusedNode.Selected = True
                    XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    trvFolder.OptionsBehavior.Editable = False
                    ' After a valid name, columns are re-fitted to the visible nodes only.
                    trvFolder.BestFitVisibleOnly = True
                    trvFolder.BestFitColumns()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the chosen profile template: its Tag and text are emptied, its label and box are
    ''' hidden, and the option radio group is shown again at its first choice.
    ''' </summary>
    Private Sub ButtonEdit1_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeletePT.ButtonClick
        Try
            pbxDeletePT.Tag = Nothing
            pbxDeletePT.Text = ""
            lblPTTitle.Visible = False
            pbxDeletePT.Visible = False
            pbxDeletePT.Visible = False
            rdoProfileOption.Visible = True
            rdoProfileOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the chosen security template the same way, returning to the security option radio
    ''' group at index 0.
    ''' </summary>
    Private Sub pbxDeleteST_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteST.ButtonClick
        Try
            pbxDeleteST.Tag = Nothing
            pbxDeleteST.Text = ""
            lblSTTitle.Visible = False
            pbxDeleteST.Visible = False
            pbxDeleteST.Visible = False
            rdoSecurityOption.Visible = True
            rdoSecurityOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the chosen audit template the same way, returning to the audit option radio group at
    ''' index 0.
    ''' </summary>
    Private Sub pbxDeleteAT_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles pbxDeleteAT.ButtonClick
        Try
            pbxDeleteAT.Tag = Nothing
            pbxDeleteAT.Text = ""
            lblATTitle.Visible = False
            pbxDeleteAT.Visible = False
            pbxDeleteAT.Visible = False

            rdoAuditOption.Visible = True
            rdoAuditOption.SelectedIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only the colUSER column is drawn by hand. A 16×16 icon goes at the left of the cell, and the
    ''' text follows on a single line, trimmed with an ellipsis. Setting Handled skips the grid's
    ''' default drawing for that cell.
    ''' </summary>
    Private Sub gvRight_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvRight.CustomDrawCell
        Try
            ' The 18-pixel offset leaves room for the 16-pixel icon plus a 2-pixel gap.
            Dim textRect As New RectangleF(e.Bounds.X + 18, e.Bounds.Y, e.Bounds.Width - 18, e.Bounds.Height)

            If e.Column.Name = "colUSER" Then
                Using strFormat As New StringFormat()
                    strFormat.FormatFlags = StringFormatFlags.NoWrap
                    strFormat.Trimming = StringTrimming.EllipsisCharacter
                    Dim text As DevExpress.Utils.StringFormatInfo = New DevExpress.Utils.StringFormatInfo(strFormat)
                    ' Rows whose GUID starts with "UR" get image 0; all other rows get image 1.
                    If gvRight.GetRowCellValue(e.RowHandle, "GUID").ToString.StartsWith("UR") Then
                        e.Graphics.DrawImage(imgUser.Images(0), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        e.Cache.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, textRect, text)
                    Else
                        e.Graphics.DrawImage(imgUser.Images(1), New Rectangle(e.Bounds.X, e.Bounds.Y, 16, 16))
                        e.Cache.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, textRect, text)
                    End If
                End Using
                e.Handled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sets blnclbxOtherRight only while the rights grid highlights its focused row. The flag is
    ''' never reset here.
    ''' </summary>
    Private Sub clbxOherRight_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If gvRight.OptionsSelection.EnableAppearanceFocusedRow = True Then
                blnclbxOtherRight = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' While the box is narrower than 240 pixels, it is resized to the measured text plus 30 pixels
    ''' for its button. For example, text measuring 150 pixels gives a width of 180. Once the box
    ''' reaches 240 or more, it is no longer resized.
    ''' </summary>
    Private Sub pbxDeletePT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeletePT.EditValueChanged
        Try
            If pbxDeletePT.Width < 240 Then
                Using g As Graphics = pbxDeletePT.CreateGraphics
                    Dim szf As Size = g.MeasureString(pbxDeletePT.Text, pbxDeletePT.Font).ToSize
                    pbxDeletePT.Size = New Size(szf.Width + 30, szf.Height)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same sizing rule as the profile box, applied to the security template box.
    ''' </summary>
    Private Sub pbxDeleteST_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeleteST.EditValueChanged
        Try
            If pbxDeleteST.Width < 240 Then
                Using g As Graphics = pbxDeleteST.CreateGraphics
                    Dim szf As Size = g.MeasureString(pbxDeleteST.Text, pbxDeleteST.Font).ToSize
                    pbxDeleteST.Size = New Size(szf.Width + 30, szf.Height)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same sizing rule as the profile box, applied to the audit template box.
    ''' </summary>
    Private Sub pbxDeleteAT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbxDeleteAT.EditValueChanged
        Try
            If pbxDeleteAT.Width < 240 Then
                Using g As Graphics = pbxDeleteAT.CreateGraphics
                    Dim szf As Size = g.MeasureString(pbxDeleteAT.Text, pbxDeleteAT.Font).ToSize
                    pbxDeleteAT.Size = New Size(szf.Width + 30, szf.Height)
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' In Edit mode, outside template filling (blnFillTemplate), a profile change flags the focused
    ''' node's APPLYCHANGE column.
    ''' </summary>
    Private Sub ProfileProperties1_ProfileChanged(ByVal value As Object) Handles ProfileProperties1.ProfileChanged
        Try
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("APPLYCHANGE") = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any profile property value change flags the focused node the same way as a profile change.
    ''' </summary>
    Private Sub ProfileProperties1_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles ProfileProperties1.PropValChanged
        Try
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("APPLYCHANGE") = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub chkSubsettings_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubsettings.CheckedChanged
        Try

            ' The handler does nothing at all while ExitEvent is set.
            If ExitEvent = True Then Exit Sub
            If strFormMode = "Edit" And blnFillTemplate = False Then
                If Not trvFolder.FocusedNode Is Nothing Then
                    trvFolder.FocusedNode.Item("APPLYCHANGE") = True
                End If
            End If
            ' Checking the box marks the focused node's row with SUBFOLDER. APPLYPARENTAUDIT is
            ' set True when the audit option is at index 0, then ApplySubFolder runs with "AUDIT".
            ' Unchecking the box changes no rows.
            If chkSubsettings.Checked = True Then
                Dim dr() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & trvFolder.FocusedNode.Item("FOLTEMPLATEID").ToString & "'")
                If dr.Count > 0 Then
                    dr(0).Item("SUBFOLDER") = True
                    dr(0).Item("APPLYPARENTAUDIT") = IIf(rdoAuditOption.SelectedIndex = 0, True, False)
                    ApplySubFolder(dr(0).Item("FOLTEMPLATEID").ToString, "AUDIT")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
