' Handles user interaction on the form's tree and its property profile. Clicks in trvAdd focus and
' select a node and open a context menu whose PDF split items appear only for .PDF entries; the
' rename item puts the first column into edit mode, and new-folder requests from openDLGSMB go to
' NewCabinetFolder. When a profile property value changes, PropProf's mapping formats regenerate
' the name, description and notes, which are written to txtFilename, txtDesc and txtNotes. A new
' name is also written into the focused tree node and the SOURCE table of dsTree, including the
' DIR values of rows beneath a renamed folder. The property handler reads PATH, FILEFOLDER, NAME
' and DIR from trvAdd's focused node, which the mouse handler sets. Every handler catches its own
' exceptions, logs them with WriteLog and shows them only when show_error is set.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DVCommon


Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Mouse-up both moves focus and, on right-click, opens the popup, so the rename handler below
    ''' then edits the node focused here.
    ''' </summary>
    Private Sub trvAdd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvAdd.MouseUp
        Try


            ' The tree takes input focus first, before a node is focused or the popup opens.
            Me.trvAdd.[Select]()
            Dim hitInfo As DevExpress.XtraTreeList.TreeListHitInfo
            hitInfo = trvAdd.CalcHitInfo(New Point(e.X, e.Y))
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' A left click replaces any multi-selection with just the clicked node. Clicking
                ' empty space gives a hitInfo.Node of Nothing, which the guard below skips when
                ' selecting.
                Me.trvAdd.Selection.Clear()
                Me.trvAdd.SetFocusedNode(hitInfo.Node)
                If hitInfo.Node IsNot Nothing Then
                    hitInfo.Node.Selected = True
                End If
            ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click only reacts on a node's cell or state image, compared by the hit
                ' type's name text. Anywhere else no menu appears and focus is unchanged.
                If hitInfo.HitInfoType.ToString() = "Cell" Or hitInfo.HitInfoType.ToString() = "StateImage" Then
                    Me.trvAdd.SetFocusedNode(hitInfo.Node)
                    hitInfo.Node.Selected = True
                    ' When ImportFromNewDocument is set, the node is still focused and selected
                    ' but no popup is shown.
                    If Not ImportFromNewDocument Then
                        ' The extension comes from the focused cell's value and is upper-cased.
                        ' For example, "report.Pdf" gives ".PDF" and shows the split items, while
                        ' "notes.txt" or a value with no extension gives something else and hides
                        ' them.
                        Dim strExt As String = System.IO.Path.GetExtension(Me.trvAdd.FocusedValue).ToString().ToUpper()
                        If strExt = ".PDF" Then
                            btnSplitPDF.Visibility = BarItemVisibility.Always
                            popSplit.Visibility = BarItemVisibility.Always

                        Else
                            btnSplitPDF.Visibility = BarItemVisibility.Never
                            popSplit.Visibility = BarItemVisibility.Never
                        End If
                        ' The click point is converted from tree client coordinates to screen
                        ' coordinates before the menu opens there.
                        PopupRename.ShowPopup(trvAdd.PointToScreen(New Point(e.X, e.Y)))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are logged and shown only when show_error is on; the handler does not
            ' rethrow.
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
       
    End Sub

#Region "Popup Menu Event Handler"
    Private Sub popRename_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRename.ItemClick
        Try


            ' Editing is switched on only here. Column 0 becomes the focused, editable column of
            ' the node focused by the right-click.
            trvAdd.FocusedColumn = trvAdd.Columns(0)
            trvAdd.OptionsBehavior.Editable = True
            trvAdd.Columns(0).OptionsColumn.AllowEdit = True
            trvAdd.OptionsSelection.InvertSelection = True
            ' The Enter keystroke goes to the active control; with the tree focused, it opens the
            ' editor on the focused cell.
            SendKeys.Send("{ENTER}")
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "New Folder Event Handler"
    Private Sub openDLGSMB_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles openDLGSMB.NewCabinetFolder
        Try


            ' Passes through the folder flag and path raised by openDLGSMB's NewCabinetFolder
            ' event, adding True as the third argument.
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub
#End Region

#Region "Profile Property Functions"
    ''' <summary>
    ''' Runs for each edited profile property value. It sets blnpropvalchngd, then regenerates
    ''' whichever of the FLNAME, FLDESC and FLNOTE mappings reference the changed PROPERTYID. A
    ''' changed name is pushed into the focused node and the SOURCE table. Which of two paths runs
    ''' depends on whether PropProf.dtExt_prop has rows.
    ''' </summary>
    Private Sub PropProf_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles PropProf.PropValChanged
        Try


            blnpropvalchngd = True
            ' With no extension properties, only mappings whose FORMAT text contains the changed
            ' property id are regenerated.
            If PropProf.dtExt_prop.Rows.Count = 0 Then
                Dim strRowCellValue As String = PropProf.gvProfile.GetRowCellValue(irow, "PROPERTYID")
                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then
                    ' The FORMAT match is a plain substring test of the property id inside the
                    ' format string of the first FLNAME mapping row.
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        ' txtFilename still holds the previous name here. It is captured before
                        ' being overwritten below and serves as the old name for the DIR
                        ' replacements.
                        Dim strNewFlname As String = txtFilename.Text
                        Dim strExt As String = System.IO.Path.GetExtension(Me.trvAdd.FocusedNode("PATH").ToString())
                        Dim strfoldername As String = ""
                        ' Folder-type nodes (F and EF) pass no extension to SetMappedFileName. Any
                        ' other node passes its own, e.g. PATH C:\In\scan.pdf gives ".pdf".
                        If Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Or Me.trvAdd.FocusedNode("FILEFOLDER") = "F" Then
                            strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), "", "", Nothing)
                        Else
                            strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), strExt, "", Nothing)
                        End If
                        ' An empty result, or one equal to the current text after trimming, leaves
                        ' the text box, the tree and the SOURCE table untouched.
                        If strfoldername <> "" And strfoldername.Trim() <> txtFilename.Text.Trim() Then
                            txtFilename.Text = strfoldername
                            If Me.trvAdd.FocusedNode("FILEFOLDER") = "F" Then
                                Dim oldVal As String = String.Empty
                                'update treenode dir for child folder
                                blnNameUpdated = True
                                ' blnNameUpdated is raised before the node's NAME changes and
                                ' stays set until the Finally block clears it.
                                Me.trvAdd.FocusedNode("NAME") = strfoldername

                                'Change directory to SOURCE
                                Dim folderRowIndex As DataRow = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                ' Rows.Find looks up SOURCE by its primary key using the node's
                                ' PATH. If the folder has no SOURCE row, only the node's NAME and
                                ' txtFilename change.
                                If folderRowIndex IsNot Nothing Then
                                    Dim index As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(folderRowIndex)
                                    ' newVal holds the folder's DIR before the rename; it is the
                                    ' prefix the loop below searches for.
                                    Dim newVal As String = Me.trvAdd.FocusedNode("DIR").ToString()
                                    Me.trvAdd.FocusedNode("DIR") = ReplaceLastOccurrence(Me.trvAdd.FocusedNode("DIR").ToString(), strNewFlname, strfoldername)
                                    ' The node's DIR is rewritten before the loop, so the loop
                                    ' reads the new DIR from the node as the replacement prefix.
                                    RenameNode(Me.trvAdd.FocusedNode, strNewFlname, strfoldername)

                                    ' The loop scans every SOURCE row, not just those after the
                                    ' folder, so descendants are found whatever their row order.
                                    For x As Integer = 0 To dsTree.Tables("SOURCE").Rows.Count - 1
                                        ' Every SOURCE row whose DIR equals the old folder DIR or
                                        ' lies under it, the focused row included, gets that prefix swapped.
                                        ' Example: "C:\A\Old\Sub" becomes "C:\A\New\Sub".
                                        If dsTree.Tables("SOURCE").Rows(x).Item("DIR").ToString = newVal OrElse dsTree.Tables("SOURCE").Rows(x).Item("DIR").ToString.StartsWith(newVal & "\") Then
                                            dsTree.Tables("SOURCE").Rows(x).Item("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(x).Item("DIR"), newVal, Me.trvAdd.FocusedNode("DIR"))
                                        End If
                                    Next
                                End If
                            ElseIf Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Then
                                ' Update in source and directory col only after extnstion prop is complted saved. But at time of save, if yes is click dir doesnt exists as object, so need to updated cols by specifing manully
                                Dim drower As DataRow
                                drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                drower.Item("NAME") = strfoldername
                                ' For EF nodes, the SOURCE row and the tree node receive the same
                                ' rewritten DIR, which keeps the two in step.
                                Dim strdir As String = ReplaceLastOccurrence(drower.Item("DIR").ToString(), strNewFlname, strfoldername)
                                drower.Item("DIR") = strdir
                                Me.trvAdd.FocusedNode("DIR") = strdir
                            Else
                                ' Any other node type has only NAME written to its SOURCE row; DIR
                                ' is left as it was.
                                Dim drower As DataRow
                                drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                drower.Item("NAME") = strfoldername
                            End If
                        End If
                    End If
                End If

                ' Description and notes are regenerated independently of the name. Each runs only
                ' when its own mapping exists and references the changed property.
                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        ' The result replaces txtDesc only when it is non-empty and differs after
                        ' trimming.
                        Dim strfoldername As String = PropProf.SetMappedFileDesc(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                        If strfoldername <> "" And strfoldername.Trim() <> txtDesc.Text.Trim() Then
                            txtDesc.Text = strfoldername
                        End If

                    End If
                End If

                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'").Length > 0 Then
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        ' Notes follow the same rule as the description, against txtNotes.
                        Dim strfoldername As String = PropProf.SetMappedDocNotes(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                        If strfoldername <> "" And strfoldername.Trim() <> txtNotes.Text.Trim() Then
                            txtNotes.Text = strfoldername
                        End If
                    End If
                End If
            Else

                ' With extension properties present, the same three FORMAT-checked mappings run
                ' first, then the dependent extension rows below.
                Dim strRowCellValue As String = PropProf.gvProfile.GetRowCellValue(irow, "PROPERTYID")
                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        Dim strNewFlname As String = txtFilename.Text
                        Dim strExt As String = System.IO.Path.GetExtension(Me.trvAdd.FocusedNode("PATH").ToString())
                        Dim strfoldername As String = "'"
                        If Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Or Me.trvAdd.FocusedNode("FILEFOLDER") = "F" Then
                            strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), "", "", Nothing)
                        Else
                            strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), strExt, "", Nothing)
                        End If
                        If strfoldername <> "" And strfoldername.Trim() <> txtFilename.Text.Trim() Then
                            txtFilename.Text = strfoldername
                            ' On this path the folder cascade runs for FILEFOLDER "FF". F nodes
                            ' reach the final branch, which writes NAME only.
                            If Me.trvAdd.FocusedNode("FILEFOLDER") = "FF" Then
                                Dim oldVal As String = String.Empty
                                ' The SOURCE row is looked up again by its PATH key; its position
                                ' is where the forward walk starts.
                                Dim folderRowIndex As DataRow = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                If folderRowIndex IsNot Nothing Then
                                    Dim index As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(folderRowIndex)
                                    ' Here the last occurrence of the old name in DIR is
                                    ' replaced, e.g. "C:\A\Old" becomes "C:\A\New".
                                    Me.trvAdd.FocusedNode("DIR") = ReplaceLastOccurrence(Me.trvAdd.FocusedNode("DIR").ToString(), strNewFlname, strfoldername)
                                    RenameNode(Me.trvAdd.FocusedNode, strNewFlname, strfoldername)
                                    ' The walk starts at the folder's own row and moves forward in
                                    ' table order. It continues while each row's PATH contains the
                                    ' form-level Me.oldVal (compared case-insensitively) and stops
                                    ' after the last row. The first row that fails the test ends
                                    ' the walk, so only a contiguous run of rows is updated.
                                    While InStr(dsTree.Tables("SOURCE").Rows(index).Item("PATH"), Me.oldVal, CompareMethod.Text) > 0

                                        ' Each visited row's DIR is passed to
                                        ' ReplaceFirstOccurrence with the old and new names,
                                        ' instead of the whole DIR prefixes used in the F path.
                                        dsTree.Tables("SOURCE").Rows(index).Item("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(index).Item("DIR").ToString(), strNewFlname, strfoldername)
                                        index = index + 1
                                        If index > dsTree.Tables("SOURCE").Rows.Count - 1 Then
                                            Exit While
                                        End If
                                    End While
                                End If

                            ElseIf Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Then

                                Dim drower As DataRow
                                drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                drower.Item("NAME") = strfoldername
                                ' The EF handling matches the first path: the SOURCE row and the
                                ' node get the same DIR.
                                Dim strdir As String = ReplaceLastOccurrence(drower.Item("DIR").ToString(), strNewFlname, strfoldername)
                                drower.Item("DIR") = strdir
                                Me.trvAdd.FocusedNode("DIR") = strdir
                            Else
                                Dim drower As DataRow
                                drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                drower.Item("NAME") = strfoldername
                            End If
                        End If
                    End If
                End If

                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        Dim strfoldername As String = PropProf.SetMappedFileDesc(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                        If strfoldername <> "" And strfoldername.Trim() <> txtDesc.Text.Trim() Then
                            txtDesc.Text = strfoldername
                        End If

                    End If
                End If

                If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'").Length > 0 Then
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'")(0).Item("FORMAT").ToString.Contains(strRowCellValue) Then
                        Dim strfoldername As String = PropProf.SetMappedDocNotes(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                        If strfoldername <> "" And strfoldername.Trim() <> txtNotes.Text.Trim() Then
                            txtNotes.Text = strfoldername
                        End If
                    End If
                End If

                ' Extension property rows are re-evaluated when their DEPENDENTON text contains
                ' the changed id. Each matching row reruns every mapping that exists, without the
                ' FORMAT test, so several matching rows repeat the same work.
                For Each ex_row As DataRow In PropProf.dtExt_prop.Rows
                    If ex_row.Item("DEPENDENTON").ToString.Contains(strRowCellValue) Then

                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then
                            ' Here the old name comes from the node's NAME column rather than
                            ' txtFilename, which the block above may already have overwritten.
                            Dim strNewFlname As String = Me.trvAdd.FocusedNode("NAME").ToString()
                            Dim strExt As String = System.IO.Path.GetExtension(Me.trvAdd.FocusedNode("PATH").ToString())
                            Dim strfoldername As String = ""
                            If Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Or Me.trvAdd.FocusedNode("FILEFOLDER") = "F" Then
                                strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), "", "", Nothing)
                            Else
                                strfoldername = PropProf.SetMappedFileName(Me.trvAdd.FocusedNode("PATH"), strExt, "", Nothing)
                            End If
                            If strfoldername <> "" And strfoldername.Trim() <> txtFilename.Text.Trim() Then
                                txtFilename.Text = strfoldername
                                If Me.trvAdd.FocusedNode("FILEFOLDER") = "FF" Then
                                    Dim oldVal As String = String.Empty
                                    Dim folderRowIndex As DataRow = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                    If folderRowIndex IsNot Nothing Then
                                        Dim index As Integer = dsTree.Tables("SOURCE").Rows.IndexOf(folderRowIndex)
                                        Me.trvAdd.FocusedNode("DIR") = ReplaceLastOccurrence(Me.trvAdd.FocusedNode("DIR").ToString(), strNewFlname, strfoldername)
                                        RenameNode(Me.trvAdd.FocusedNode, strNewFlname, strfoldername)
                                        ' This is the same forward walk from the folder's row as
                                        ' above, driven by Me.oldVal.
                                        While InStr(dsTree.Tables("SOURCE").Rows(index).Item("PATH"), Me.oldVal, CompareMethod.Text) > 0

                                            dsTree.Tables("SOURCE").Rows(index).Item("DIR") = ReplaceFirstOccurrence(dsTree.Tables("SOURCE").Rows(index).Item("DIR").ToString(), strNewFlname, strfoldername)
                                            index = index + 1
                                            If index > dsTree.Tables("SOURCE").Rows.Count - 1 Then
                                                Exit While
                                            End If
                                        End While
                                    End If
                                ElseIf Me.trvAdd.FocusedNode("FILEFOLDER") = "EF" Then
                                    Dim drower As DataRow
                                    drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                    drower.Item("NAME") = strfoldername
                                    Dim strdir As String = ReplaceLastOccurrence(drower.Item("DIR").ToString(), strNewFlname, strfoldername)
                                    drower.Item("DIR") = strdir
                                    Me.trvAdd.FocusedNode("DIR") = strdir
                                Else
                                    Dim drower As DataRow
                                    drower = dsTree.Tables("SOURCE").Rows.Find(Me.trvAdd.FocusedNode("PATH"))
                                    drower.Item("NAME") = strfoldername
                                End If
                            End If
                        End If

                        ' Description and notes are refreshed whenever their mapping exists; only
                        ' the text-change test still applies.
                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                            Dim strfoldername As String = PropProf.SetMappedFileDesc(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                            If strfoldername <> "" And strfoldername.Trim() <> txtDesc.Text.Trim() Then
                                txtDesc.Text = strfoldername
                            End If

                        End If

                        If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'").Length > 0 Then
                            Dim strfoldername As String = PropProf.SetMappedDocNotes(Me.trvAdd.FocusedNode("PATH"), "", Nothing)
                            If strfoldername <> "" And strfoldername.Trim() <> txtNotes.Text.Trim() Then
                                txtNotes.Text = strfoldername
                            End If
                        End If

                    End If

                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        Finally
            ' blnNameUpdated is cleared on every exit, errors included, so the flag is up only
            ' while this handler runs.
            blnNameUpdated = False
        End Try
    End Sub

    Private Sub PropProf_SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable) Handles PropProf.SavePropertyColumns
        Try


            ' Forwards the fid and property-column table that PropProf asks to save to
            ' save_propval_column; failures are logged and optionally shown like the other
            ' handlers.
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Sub


#End Region

End Class
