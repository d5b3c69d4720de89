' Event handlers and recursive helpers for the folder template form. They push audit and profile
' settings from a chosen FOLDERTEMPLATE row down through its descendants, keep the profile grid's
' ADD and DEFAULT columns consistent, and map checkbox values to check states and back. They also
' validate folder names against their siblings and mark the focused tree node with APPLYCHANGE
' when details are edited. The handlers share the dataset dsFolderTemplate, the tree's focused
' node, strFolderID, and the mode flags strFormMode and blnFillTemplate. Each handler catches its
' own exceptions, passes them to WriteLog, and shows them only when show_error is set.
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraNavBar
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports DevExpress.XtraReports.UI
Imports DevExpress.Printing
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DVCommon

Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declarations"

#End Region

#Region "Audit setting of parents and sub-folders"

    ''' <summary>
    ''' Walks a folder and its descendants depth first. Each child is matched through FOLPARENTID,
    ''' and the whole subtree gets the APPLYPARENTAUDIT value chosen in rdoAuditOption.
    ''' SaveAuditData runs once per visited folder, after strFolderID holds that folder's id. When
    ''' the walk ends, strFolderID holds the id of the last descendant visited, not the starting
    ''' folder.
    ''' </summary>
    Private Sub ApplyAuditSubFolder(ByVal strObjID As String, ByVal IsFile As Boolean)
        Try
            strFolderID = strObjID
            ' The id is placed inside quotes in a DataTable.Select filter, and only the first
            ' matching row is updated.
            Dim objFolderTempSel() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID & "'")
            If objFolderTempSel.Count > 0 Then
                ' Radio index 0 gives True and any other index gives False. APPLYCHANGE is set
                ' here for every visited row, so the starting folder and all its descendants are
                ' flagged.
                objFolderTempSel(0)("APPLYPARENTAUDIT") = IIf(rdoAuditOption.SelectedIndex = 0, True, False)
                objFolderTempSel(0)("APPLYCHANGE") = True
            End If
            SaveAuditData()
            ' A folder with no rows naming it as parent returns an empty array, and this is where
            ' the recursion stops.
            Dim objSubFolder() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLPARENTID ='" & strObjID & "'")
            If objSubFolder.Count > 0 Then
                For i As Integer = 0 To objSubFolder.Count - 1
                    ' The child's flag is written here and again at the top of its own recursive
                    ' call, so both writes give the same value.
                    objSubFolder(i)("APPLYPARENTAUDIT") = IIf(rdoAuditOption.SelectedIndex = 0, True, False)
                    ApplyAuditSubFolder(objSubFolder(i)("FOLTEMPLATEID"), False)
                Next
            End If
        Catch ex As Exception
            ' Each recursive call has its own Try. An exception in one child's subtree is logged
            ' there, and the parent's loop still goes on to the next sibling.
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Profile setting of parents and sub-folders"

    ''' <summary>
    ''' Uses the same depth-first walk as ApplyAuditSubFolder, but saves the settings named by
    ''' ModName through SaveFocusNodeData. When that returns False, the folder's children are not
    ''' visited. The folder's own APPLYCHANGE flag has already been set by then.
    ''' </summary>
    Private Sub ApplySubFolder(ByVal strObjID As String, ByVal ModName As String)
        Try
            strFolderID = strObjID
            Dim objFolderTempSel() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID & "'")
            If objFolderTempSel.Count > 0 Then
                objFolderTempSel(0)("APPLYCHANGE") = True
            End If
            If (SaveFocusNodeData(ModName)) Then
                Dim objSubFolder() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLPARENTID ='" & strObjID & "'")
                If objSubFolder.Count > 0 Then
                    For i As Integer = 0 To objSubFolder.Count - 1
                        ApplySubFolder(objSubFolder(i)("FOLTEMPLATEID"), ModName)
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four apply buttons. Each button's Tag is both the argument inserted
    ''' into message A267 and the ModName passed down the walk, so the Tag text decides which
    ''' settings are copied.
    ''' </summary>
    Private Sub cmdApplySubFolderProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApplySubFolderProfile.Click,
                                                                                                            cmdApplySubFolderIndex.Click,
                                                                                                            cmdApplySubFolderSec.Click,
                                                                                                            cmdApplySubFolderColumns.Click

        Try
            ' Nothing happens without a focused tree node.
            If trvFolder.FocusedNode Is Nothing Then Exit Sub
            If XtraMessageBox.Show(String.Format(Message("A267"), DirectCast(sender, SimpleButton).Tag), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Dim objSelNodeFolder() As DataRow = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString() & "'")
                If objSelNodeFolder.Count > 0 Then
                    ' SUBFOLDER is set only on the row where the walk starts, not on its
                    ' descendants.
                    objSelNodeFolder(0)("SUBFOLDER") = True
                    ApplySubFolder(objSelNodeFolder(0)("FOLTEMPLATEID").ToString(), DirectCast(sender, SimpleButton).Tag)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Set audit trial setting permission"

    ''' <summary>
    ''' Each time the page whose Tag is 4 is selected, the audit panel is enabled or disabled again
    ''' from the current application right. Other pages leave the panel as it is.
    ''' </summary>
    Private Sub tabctrlNew_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged
        If DirectCast(tabctrlNew.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Tag = 4 Then
            pnlAuditSetting.Enabled = Applicationright(APPRIGHT.SETAUDITSETTINGS)
        End If
    End Sub

#End Region

#Region "Set focused node during mousedown"

    ''' <summary>
    ''' On a right click, focus moves to the node under the pointer, so later actions apply to that
    ''' node. The handler exits when no node is focused yet. Left clicks are ignored here.
    ''' </summary>
    Private Sub trvFolder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvFolder.MouseDown
        Try
            If trvFolder.FocusedNode Is Nothing Then Exit Sub
            Dim tHitRecord As TreeListHitInfo = trvFolder.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = MouseButtons.Right Then
                ' The hit type is compared by its enum name. Only clicks on a cell, a state image
                ' or a select image move the focus, while clicks on empty space or on expand
                ' buttons do not.
                If tHitRecord.HitInfoType.ToString = "Cell" = True Or tHitRecord.HitInfoType.ToString = "StateImage" = True Or tHitRecord.HitInfoType.ToString = "SelectImage" = True Then
                    trvFolder.FocusedNode = tHitRecord.Node
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "set default screen name"

    ''' <summary>
    ''' DEFAULT on the focused profile row follows that row's ADD value, not the checkbox itself.
    ''' When ADD is "1", this row becomes the only default. For example, with rows 0 to 2 and row 1
    ''' focused and added, row 1 gets DEFAULT "1" and rows 0 and 2 get "0". When ADD is not "1",
    ''' only the focused row is cleared and the other rows keep their values.
    ''' </summary>
    Private Sub rpiDefault_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiDefault.CheckStateChanged
        Try
            Dim blnSetDefault As Boolean = False
            Dim intHandle As Int16 = gvProfile.FocusedRowHandle
            Dim Count As Int16 = 0
            If gvProfile.GetRowCellValue(intHandle, "ADD") = "1" Then
                gvProfile.SetRowCellValue(intHandle, "DEFAULT", "1")
                ' AcceptChanges follows each write, so dtProfile keeps no pending row changes from
                ' these default updates.
                dtProfile.AcceptChanges()
                blnSetDefault = True
            Else
                gvProfile.SetRowCellValue(intHandle, "DEFAULT", "0")
                dtProfile.AcceptChanges()
                blnSetDefault = False
            End If
            For Count = 0 To gvProfile.RowCount - 1
                If blnSetDefault = True Then
                    If Count <> intHandle Then
                        gvProfile.SetRowCellValue(Count, "DEFAULT", "0")
                        dtProfile.AcceptChanges()
                    End If
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "set an entity's trit state according to the given value"

    '    this is called by the edit control to set the editor value
    Private Sub rpiChkReq_QueryCheckStateByValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryCheckStateByValueEventArgs) Handles rpiChkReq.QueryCheckStateByValue
        Try
            ' Matching is on the exact text of the value, with case significant. "1", "Yes" and
            ' "True" give Checked, while "true", an empty string or any other text gives
            ' Indeterminate.
            Select Case (e.Value.ToString)
                Case "True", "Yes", "1"
                    e.CheckState = CheckState.Checked
                Case "False", "No", "0"
                    e.CheckState = CheckState.Unchecked
                Case Else
                    e.CheckState = CheckState.Indeterminate
            End Select
            ' Marks the check state as supplied by this handler, so the editor uses it as set
            ' here.
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Sets a value to the editor based on the given check state"

    'Sets a value to the editor when choosing something using the checkbox.
    'Determines the editor's value treatment based on the CheckState parameter. Used by edit and treeview controls.
    'In our scenario, the Checked state is extended to contain a 'Required' value.To represent the Checked state, the required value can be 1, true, yes, or enabled. These values are set in the QueryValueByCheckState() event by manipulating the e.Value parameter.
    Private Sub rpiChkReq_QueryValueByCheckState(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.QueryValueByCheckStateEventArgs) Handles rpiChkReq.QueryValueByCheckState
        ' Turns a check state back into a value of the same type as the editor's current value:
        ' Boolean, String or Integer. Checking a profile makes it the default when no row is
        ' default yet. Unchecking refuses to leave no profile added and moves DEFAULT to the first
        ' row that is still added. intrequired starts at 0 on each call and is used by only one
        ' branch per call.
        Dim lngCount As Int16 = 0
        Dim intrequired As Int16 = 0
        Try
            Dim currentCheckValue As Object = CType(sender, CheckEdit).EditValue
            Select Case e.CheckState
                Case CheckState.Checked
                    If TypeOf currentCheckValue Is Boolean Then
                        e.Value = True
                    ElseIf TypeOf currentCheckValue Is String Then
                        e.Value = "1"
                        ' String values also write "1" to the focused row's Add column. The
                        ' Boolean and Integer paths do not touch the grid here.
                        gvProfile.SetFocusedRowCellValue("Add", "1")
                    ElseIf TypeOf currentCheckValue Is Integer Then
                        e.Value = 1
                    Else
                        e.Value = Nothing
                    End If
                    'check if property is selected for other also
                    For lngCount = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(lngCount, "DEFAULT") = "1" Then
                            intrequired += 1
                            If intrequired > 1 Then
                                Exit For
                            End If
                        End If
                    Next
                    'check for other property also selected it will added while change mode
                    If intrequired = 0 Then
                        gvProfile.SetFocusedRowCellValue("DEFAULT", "1")
                    End If

                    ' Changes are flagged on the focused node only when strFormMode is "Edit" and
                    ' blnFillTemplate is False.
                    If (strFormMode = "Edit" And blnFillTemplate = False) Then
                        If Not (trvFolder.FocusedNode Is Nothing) Then
                            trvFolder.FocusedNode("APPLYCHANGE") = True
                        End If
                    End If
                Case CheckState.Unchecked
                    If TypeOf currentCheckValue Is Boolean Then
                        e.Value = False
                    ElseIf TypeOf currentCheckValue Is String Then
                        e.Value = "0"
                        ' For String values, ADD is cleared before the count below, so the count
                        ' does not include this row.
                        gvProfile.SetFocusedRowCellValue("ADD", "0")
                    ElseIf TypeOf currentCheckValue Is Integer Then
                        e.Value = 0
                    Else
                        e.Value = Nothing
                    End If
                    e.Handled = True

                    Dim blnsetdefault As Boolean = False
                    ' Counts rows that still have ADD "1" and stops at two, because only zero
                    ' against non-zero matters here.
                    For lngCount = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(lngCount, "ADD") = "1" Then
                            intrequired += 1
                            If intrequired > 1 Then
                                Exit For
                            End If
                        End If
                    Next
                    ' When no row is left added, the returned value is switched back to the
                    ' checked form of the current type, so the editor stays checked. blnsetdefault
                    ' records that this reversal happened.
                    If intrequired = 0 Then
                        If TypeOf currentCheckValue Is Boolean Then
                            e.Value = True
                        ElseIf TypeOf currentCheckValue Is String Then
                            e.Value = "1"
                        ElseIf TypeOf currentCheckValue Is Integer Then
                            e.Value = 1
                        Else
                            e.Value = Nothing
                        End If
                        blnsetdefault = True
                    End If

                    ' When other rows are still added, every DEFAULT is cleared and then only the
                    ' lowest-index row with ADD "1" becomes default. For example, if ADD reads
                    ' 0,1,0,1 after the uncheck, only row 1 gets DEFAULT "1".
                    If blnsetdefault = False Then
                        For lngCount = 0 To gvProfile.RowCount - 1
                            gvProfile.SetRowCellValue(lngCount, "DEFAULT", "0")
                        Next

                        For lngCount = 0 To gvProfile.RowCount - 1
                            If gvProfile.GetRowCellValue(lngCount, "ADD") = "1" Then
                                gvProfile.SetRowCellValue(lngCount, "DEFAULT", "1")
                                Exit For
                            End If
                        Next
                    End If

                    If (strFormMode = "Edit" And blnFillTemplate = False) Then
                        If Not (trvFolder.FocusedNode Is Nothing) Then
                            trvFolder.FocusedNode("APPLYCHANGE") = True
                        End If
                    End If
                ' The indeterminate state maps to False for Boolean, "?" for String, -1 for
                ' Integer, and Nothing for other types.
                Case Else
                    If TypeOf currentCheckValue Is Boolean Then
                        e.Value = False
                    ElseIf TypeOf currentCheckValue Is String Then
                        e.Value = "?"
                    ElseIf TypeOf currentCheckValue Is Integer Then
                        e.Value = -1
                    Else
                        e.Value = Nothing
                    End If
            End Select
            e.Handled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Validate if FolderName Exists under that folder"

    ''' <summary>
    ''' Counts siblings under the same parent whose FOLDERNAME matches the focused node's name,
    ''' ignoring case under the Cl_En culture. The focused node is one of its parent's Nodes, so a
    ''' unique name gives a count of 1 and a duplicate gives 2, which ends the loop early. Nodes
    ''' without a parent are not checked.
    ''' </summary>
    Private Sub trvFolder_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles trvFolder.Validating
        Try
            If Not trvFolder.FocusedNode.ParentNode Is Nothing Then
                Dim objSiblingNode As TreeListNode = trvFolder.FocusedNode.ParentNode
                Dim lngCount As Integer = 0
                For i As Integer = 0 To objSiblingNode.Nodes.Count - 1
                    If objSiblingNode.Nodes(i)("FOLDERNAME").ToString.ToUpper(Cl_En) = trvFolder.FocusedNode("FOLDERNAME").ToString.ToUpper(Cl_En) Then lngCount = lngCount + 1
                    If lngCount > 1 Then Exit For
                Next
                If lngCount > 1 Then
                    XtraMessageBox.Show(Message("A253"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' On a duplicate, the name is blanked and renaming opens again. Setting
                    ' e.Cancel keeps the tree from losing focus until a different name is entered.
                    trvFolder.FocusedNode.SetValue("FOLDERNAME", "")
                    popupRename_ItemClick(Nothing, Nothing)
                    e.Cancel = True
                Else
                    ' Once a name passes the check, in-place editing is switched off again.
                    trvFolder.OptionsBehavior.Editable = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "treelist after expand set width of nodes"

    Private Sub trvFolder_AfterExpand(ByVal sender As Object, ByVal e As NodeEventArgs) Handles trvFolder.AfterExpand
        Try
            ' Best fit measures only the visible nodes, and the first column is refitted after
            ' every expand so that newly shown names fit.
            trvFolder.BestFitVisibleOnly = True
            trvFolder.Columns(0).BestFit()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub



#End Region

#Region "Profile Property Creation - Audit Trail"

    ''' <summary>
    ''' Forwards the profile control's audit text to AddEvent as a ProfileChanged event for the
    ''' folder id carried in the event arguments.
    ''' </summary>
    Private Sub ProfileProperties1_AuditTrailProfileProperty(e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles ProfileProperties1.AuditTrailProfileProperty
        Try
            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Passes the property column table from the profile control to save_propval_column, keyed by
    ''' the folder id.
    ''' </summary>
    Private Sub ProfileProperties1_SavePropertyColumns(fid As String, dt As System.Data.DataTable) Handles ProfileProperties1.SavePropertyColumns
        Try
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "gridview right double click"

    Private Sub gvRight_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gvRight.DoubleClick
        Try
            ' Double-clicking a row has the same effect as the Edit button. cmdEdit_Click is
            ' called with Nothing for both arguments, so it must not depend on them.
            cmdEdit_Click(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Keep Apply Change Checked if description is changed"

    ''' <summary>
    ''' Edits to the description or the notes both mark the focused node as changed, under the same
    ''' mode conditions as the profile checkboxes.
    ''' </summary>
    Private Sub txtGen_Desc_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGen_Desc.EditValueChanged, txtGen_Notes.EditValueChanged
        Try
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If Not (trvFolder.FocusedNode Is Nothing) Then
                    trvFolder.FocusedNode("APPLYCHANGE") = True
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Key Apply Change Cheked If Folder Type Change"

    ''' <summary>
    ''' Choosing a folder template marks the focused node as changed and refreshes the icon preview.
    ''' The icon is refreshed only under the Edit mode conditions, so at other times the preview is
    ''' not updated here.
    ''' </summary>
    Private Sub lkupFolderTemplate_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupFolderTemplate.EditValueChanged
        Try
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If Not (trvFolder.FocusedNode Is Nothing) Then
                    trvFolder.FocusedNode("APPLYCHANGE") = True
                    ' An empty selection falls back to the image keyed "AUM1", and the picture's
                    ' Tag is set to 1.
                    If lkupFolderTemplate.EditValue.ToString.Trim() = "" Then
                        PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM1"))
                        PictIconFolder.Tag = 1
                    Else
                        ' Reads ACTUALICON from the structure row of the chosen template that has
                        ' no FOLDERHEADER, doubling single quotes in the id used in the query. The
                        ' result is stored in Tag and used to build the image key, so a value of 5
                        ' selects "AUM5".
                        PictIconFolder.Tag = objDB.cmdExecuteScalar("SELECT ACTUALICON FROM FOLDERTEMPLATESTRUCTURE WHERE FTID='" & CStr(lkupFolderTemplate.EditValue).Replace("'", "''") & "' AND FOLDERHEADER IS NULL", False)
                        PictIconFolder.Image = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM" & PictIconFolder.Tag))
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
