' Loads one workflow step into the processing form. FormLoad rebuilds the instance and step
' objects from WFInstanceID and fills the attached-document, reference-document and
' next-participant lists by looking up display names in the database. It then sets the due date,
' instructions and the delegate and take-ownership controls. FormLoad stores the matching instance
' detail in objCurInstanceDetails before calling FillPreviousComments, which reads it to build the
' comment history grid. gvNotes_CustomDrawCell then paints that grid's attachment column and
' tracks where the focused row's cell sits.
Imports MelranexBL.MelranexWorkflow
Imports MelranexBL.modDatabase
Imports MelranexBL.modEnums
Imports DVCommon.ModMain
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports System.Drawing
Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Any exception is written to the production log and the form stays as far as it was filled.
    ''' </summary>
    Private Sub FormLoad()
        Dim objWF As Workflow = Nothing
        Try
            ViewedBytoProcess(True)


            ToolTipController3.HideHint()

            ' Events are locked while the checkbox is reset, so clearing it raises none of its
            ' change handlers.
            chkTakeOwnership.Properties.LockEvents()
            chkTakeOwnership.Checked = False
            chkTakeOwnership.Enabled = True
            chkTakeOwnership.Properties.UnLockEvents()

            ' The previous instance and step objects are disposed before being replaced, so
            ' reloading the form for another instance releases the old ones.
            If objWFInstance IsNot Nothing Then objWFInstance.Dispose()
            objWFInstance = New WFInstance(CInt(WFInstanceID))

            If objWFSteps IsNot Nothing Then objWFSteps.Dispose()
            objWFSteps = New WFSteps(objWFInstance.CurrentStep)

            objWF = New Workflow(objWFInstance.WFID)
            Text = String.Format(title, objWFSteps.STEPNAME)

            ' This is the detail whose ProcessID equals the instance's current ProcessID. It
            ' supplies the participants, the due date and the previous process used for the
            ' comment history.
            objCurInstanceDetails = objWFInstance.InstanceDetails.Find(Function(m) m.ProcessID = objWFInstance.ProcessID)
            Dim strFileName As String = ""

            dvAttachDocs.ClearAttachment()
            ' DocIDs is comma-separated. IDs starting with "FL" are named from CONTAINER as files
            ' and all others from FOLDERSTRUCTURE as folders, so "FL12,FD3" yields one file entry
            ' and one folder entry. Single quotes are doubled to keep each ID inside the SQL
            ' literal.
            If objWFInstance.DocIDs <> "" Then
                For Each strdocId As String In objWFInstance.DocIDs.Split(","c).ToList
                    If strdocId.StartsWith("FL") Then
                        strFileName = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & strdocId.Replace("'", "''") & "'", False)
                    Else
                        strFileName = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FOLDERID,'X') AS FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strdocId.Replace("'", "''") & "'", False)
                    End If

                    dvAttachDocs.AddListItem(strFileName, strdocId, "")
                Next
            End If

            dvAttachRefDoc.ClearAttachment()
            If objWFSteps.REFDOCIDS <> "" Then

                For Each strRefdocId As String In objWFSteps.REFDOCIDS.Split(","c).ToList
                    strFileName = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & strRefdocId.Replace("'", "''") & "'", False)
                    ' A lookup result of "-1" is left out of the reference list.
                    If strFileName <> "-1" Then
                        dvAttachRefDoc.AddListItem(strFileName, strRefdocId, "")
                    End If
                Next
            End If

            dvAttachParticipants.ClearAttachment()

            If objCurInstanceDetails.NextParticipant <> "" Then
                ' The prefix chooses the lookup: "UR" from USERMASTER, "GR" from GROUPMASTER, "WR"
                ' through GetWFUserGroupName and "PR" through GetUserFromUserIndex. A "PR" entry
                ' whose name comes back empty is skipped.
                For Each strNextParticipant As String In objCurInstanceDetails.NextParticipant.Split(","c).ToList
                    'check if participant is user or group
                    If strNextParticipant.StartsWith("UR") Then
                        strFileName = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" & strNextParticipant.Replace("'", "''") & "'", False)
                    ElseIf strNextParticipant.StartsWith("GR") Then
                        strFileName = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & strNextParticipant.Replace("'", "''") & "'", False)
                    ElseIf strNextParticipant.StartsWith("WR") Then
                        strFileName = GetWFUserGroupName(strNextParticipant, -1, "")
                    ElseIf strNextParticipant.StartsWith("PR") Then
                        strFileName = GetUserFromUserIndex(strNextParticipant, strNextParticipant)
                        If strFileName = "" Then Continue For

                    End If

                    dvAttachParticipants.AddListItem(strFileName, strNextParticipant, "")
                Next
            End If

            dtDueDt.EditValue = objCurInstanceDetails.DueDate
            ' The minimum stops the editor from picking a day before today, but the loaded due
            ' date itself is not checked against it.
            dtDueDt.Properties.MinValue = DateTime.Today.Date

            txtStepInstructions.Text = objWFSteps.STEPINSTRUCTIONS

            FillPreviousComments()

            ' "DELEGATE" forces delegation for this load only: the box is checked and locked and
            ' ownership is hidden. TransID is then cleared so the next load takes the normal
            ' branch.
            If TransID = "DELEGATE" Then
                chkDelegate.Checked = True
                chkDelegate.Enabled = False
                chkTakeOwnership.Visible = False
                TransID = Nothing
            Else
                chkDelegate.Enabled = Not objWFSteps.PREVENTDELEGATE
                chkTakeOwnership.Visible = True

                ' Take ownership stays visible only when every transition of the step occurs
                ' BeforeDocumentCheckin. The first transition of any other kind hides it, and a
                ' step with no transitions leaves it visible.
                For Each item As WFStepTransitions In objWFSteps.STEPTRANSITIONS
                    If item.TRANSOCCURSWHEN <> MelranexBL.TransOccursWhen.BeforeDocumentCheckin Then
                        chkTakeOwnership.Visible = False
                        Exit For
                    End If
                Next

            End If

            ' For these explorer node tags (the second only for a non-manager), the form becomes
            ' view-only: saving, ownership, participant editing, delegation and due-date changes
            ' are all switched off.
            If (objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWPBM") Or (objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWMW" And IsManager = False) Then
                btnSave.Enabled = False
                chkTakeOwnership.Visible = False
                dvAttachParticipants.AllowDelete = False
                dvAttachParticipants.ShowLinkButton = False
                chkDelegate.Enabled = False
                dtDueDt.Enabled = False
            End If
            dvNextActionDocs.Visible = False
            PopulateNextAction()


            txtComments.Text = ""

        Catch ex As Exception
            WriteLogError(LogLocation.ProductionLog, ex)

        Finally
            If objWF IsNot Nothing Then objWF.Dispose()
        End Try
    End Sub

    Private Sub FillPreviousComments()
        Try
            Dim dr As DataRow
            dtComments.Rows.Clear()
            dtComments.AcceptChanges()
            ' Without a previous process, the history has a single row built from the instance's
            ' initiator, initiation date and comments.
            If objCurInstanceDetails.PrevProcessID = 0 Or objCurInstanceDetails.PrevProcessID = Nothing Then

                dr = dtComments.NewRow
                dr("ATTACHDOCSID") = DBNull.Value
                dr("ATTACHDOCSNAME") = DBNull.Value
                dr("ACTIONBY") = objWFInstance.InitiatedBy_Log
                dr("ACTIONDATE") = objWFInstance.InitiateDate
                dr("COMMENTS") = objWFInstance.Comments

                dtComments.Rows.Add(dr)
            Else

                ' Each user action of the previous process detail becomes one row. Empty
                ' attachment fields are stored as DBNull, which is what the draw handler tests
                ' for. The detail is disposed once its actions are copied.
                Dim objInstanceDetail As WFinstanceDetails = objWFInstance.InstanceDetails.Find(Function(m) m.ProcessID = objCurInstanceDetails.PrevProcessID)

                For Each item As WFUserActions In objInstanceDetail.UserActions
                    dr = dtComments.NewRow
                    dr("ATTACHDOCSID") = IIf(item.AttachDocsID = "", DBNull.Value, item.AttachDocsID)
                    dr("ATTACHDOCSNAME") = IIf(item.AttachDocsName_Log = "", DBNull.Value, item.AttachDocsName_Log)
                    dr("ACTIONBY") = item.ActionBy_Log
                    dr("ACTIONDATE") = item.ActionDate
                    dr("COMMENTS") = item.Comments

                    dtComments.Rows.Add(dr)
                Next
                objInstanceDetail.Dispose()
            End If


            ' Clearing the data source first forces a full rebind, so PopulateColumns regenerates
            ' the columns from dtComments.
            gdNotes.DataSource = Nothing
            gdNotes.DataSource = dtComments
            gvNotes.PopulateColumns()

            ' Comments are shown as preview text under each row instead of as a column. The
            ' attachment ID stays hidden, and "g" formats the action date as short date plus short
            ' time.
            gvNotes.OptionsView.ShowPreview = True
            gvNotes.PreviewFieldName = "COMMENTS"
            gvNotes.Columns("ATTACHDOCSID").VisibleIndex = -1
            gvNotes.Columns("COMMENTS").VisibleIndex = -1
            gvNotes.Columns("ATTACHDOCSNAME").Width = 20
            gvNotes.Columns("ATTACHDOCSNAME").OptionsColumn.FixedWidth = True
            gvNotes.Columns("ATTACHDOCSNAME").ToolTip = ""

            gvNotes.Columns("ACTIONDATE").Width = 130
            gvNotes.Columns("ACTIONDATE").OptionsColumn.FixedWidth = True
            gvNotes.Columns("ACTIONDATE").DisplayFormat.FormatString = "g"

            ' Columns whose field name starts with "_XGrid" are hidden.
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvNotes.Columns
                If col.FieldName.StartsWith("_XGrid") Then
                    col.Visible = False
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The full exception is shown to the user only when show_error is set.
            If show_error Then MessageBox.Show(ex.ToString)

        End Try
    End Sub

    Private Sub gvNotes_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvNotes.CustomDrawCell
        Try
            Dim view As GridView = CType(sender, GridView)

            ' When the cell holds a value, image 4 is drawn at 16x16, centred horizontally (for a
            ' 20-pixel column, X + (20 - 16) / 2 = X + 2). Handled suppresses the default text.
            ' Null cells are drawn normally.
            If e.Column.FieldName = "ATTACHDOCSNAME" Then
                If gvNotes.GetRowCellValue(e.RowHandle, "ATTACHDOCSNAME") IsNot DBNull.Value Then
                    e.Graphics.DrawImage(objMain.imglstTaskAttributes.Images(4), New System.Drawing.Rectangle(e.Bounds.X + CInt((e.Bounds.Width - 16) / 2), e.Bounds.Y, 16, 16))
                    e.Handled = True
                End If

                ' For the focused row, cellLocation records the bottom-left corner of this cell,
                ' shifted by the grid's Left and Top into the coordinates of the grid's parent.
                If e.RowHandle = gvNotes.FocusedRowHandle Then
                    cellLocation.X = e.Bounds.X + gdNotes.Left
                    cellLocation.Y = e.Bounds.Bottom + gdNotes.Top
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.ProductionLog, ex)
        End Try

    End Sub

    Private Sub ApplyDefaultSingature()


    End Sub
End Class
