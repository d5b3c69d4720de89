' Partial form logic for acting on a workflow step: picking a transition, delegating, previewing
' documents and editing the current step's participants and due date. When a transition is chosen
' in either the combo box or the radio group, ShowAttachment reads that transition's flags from
' wfTrans. It then enables or blocks document attachment and records whether a password is
' required. It fills the next-step participant list and sets the save button caption. Attachment,
' tooltip and document events route previews to the main window's viewer. Participant and due-date
' edits are written straight to the instance details and followed by a refresh of the main window.
Imports DevExpress.XtraBars.Docking2010.Views.Widget
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.IO
Imports DevExpress.Utils
Imports DevExpress.XtraBars.Docking
Imports DevExpress.DocumentView
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports dvAttachment.dvAttachment
Imports DevExpress.XtraEditors.Controls
Imports MelranexBL
Imports MelranexBL.MelranexWorkflow
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DVCommon
Imports ZenriMex.frmWFViewer

Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum NextActionMode As Integer
        Checkbox
        RadioOption
        DropDown
    End Enum

#Region "User Defined Functions"
    ''' <summary>
    ''' Reconfigures the form for the transition whose TRANSID is given; every setting is read from
    ''' the matching wfTrans entry, so the same ID must exist there.
    ''' </summary>
    Private Sub ShowAttachment(ByVal TransID As String)
        Try
            Dim blnPreventDocAttach As Boolean = wfTrans.Find(Function(m) m.TRANSID = TransID).PREVENTATTACHDOC
            ' Blocked attachment also discards documents already attached for the next action, not
            ' just the ability to add more.
            If blnPreventDocAttach = True Then
                dvNextActionDocs.ClearAttachment()
            End If
            dvNextActionDocs.AllowDelete = Not blnPreventDocAttach
            btnAttach.Enabled = Not blnPreventDocAttach
            ' Kept in a form field so the save path can ask for a password for this transition.
            _PasswordRequired = wfTrans.Find(Function(m) m.TRANSID = TransID).REQPASSWORD
            ' The participant list is rebuilt from scratch on every transition change, so entries
            ' from a previously selected transition never carry over.
            dvAttachNextParticipants.ClearAttachment()
            Dim strStepID As String = wfTrans.Find(Function(m) m.TRANSID = TransID).MOVESTOSTEP

            ' An empty target step means the transition leads to no further step, so a label
            ' replaces the participant list.
            If strStepID = "" Then
                dvAttachNextParticipants.Visible = False
                lblNextStepParticipant.Visible = True
            Else
                Dim objWFCurrentSteps As New WFSteps(strStepID)

                dvAttachNextParticipants.Visible = True
                lblNextStepParticipant.Visible = False
                Dim Participants_name, Participants_ID As String
                Dim objDt As DataTable
                ' This branch reuses whoever acted the last time this instance passed through the
                ' target step. MAX(PROCESSID) picks the most recent visit, and every ACTIONBY of
                ' that visit is listed.
                If wfTrans.Find(Function(m) m.TRANSID = TransID).ASSIGNTOPREVPARTICIPANT Then
                    objDt = objDB.cmdDataTable("SELECT ACTIONBY FROM WFUSERACTIONS WHERE PROCESSID =( SELECT MAX(PROCESSID) FROM WFINSTANCEDDETAILS WHERE INSTANCEID=" & objWFInstance.InstanceID & "  AND STEPID='" & strStepID.Replace("'", "''") & "' )")
                    For i As Integer = 0 To objDt.Rows.Count - 1
                        Participants_ID = objDt.Rows(i).Item(0).ToString
                        ' The ID prefix chooses the lookup: UR from USERMASTER, GR from
                        ' GROUPMASTER, WR and PR through helper functions.
                        If Participants_ID.StartsWith("UR") Then
                            Participants_name = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" + Participants_ID.Replace("'", "''") + "'", False)
                        ElseIf Participants_ID.StartsWith("GR") Then
                            Participants_name = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" + Participants_ID.Replace("'", "''") + "'", False)
                        ElseIf Participants_ID.StartsWith("WR") Then
                            Participants_name = GetWFUserGroupName(Participants_ID, objCurInstanceDetails.ProcessID, "")
                        ElseIf Participants_ID.StartsWith("PR") Then
                            Participants_name = GetUserFromUserIndex(Participants_ID, "")
                        End If
                        dvAttachNextParticipants.AddListItem(Participants_name, Participants_ID, "")
                    Next
                    objDt.Dispose()
                Else
                    ' Otherwise the target step's configured participants, a comma-separated ID
                    ' string, are listed.
                    If objWFCurrentSteps.Participants <> "" Then
                        For Each strParticipant As String In objWFCurrentSteps.Participants.Split(",").ToList
                            Participants_ID = strParticipant
                            If Participants_ID.StartsWith("UR") Then
                                Participants_name = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID='" + Participants_ID.Replace("'", "''") + "'", False)
                            ElseIf Participants_ID.StartsWith("GR") Then
                                Participants_name = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" + Participants_ID.Replace("'", "''") + "'", False)
                            ElseIf Participants_ID.StartsWith("WR") Then
                                Participants_name = GetWFUserGroupName(Participants_ID, objCurInstanceDetails.ProcessID, "")
                            ElseIf Participants_ID.StartsWith("PR") Then
                                Participants_name = GetUserFromUserIndex(Participants_ID, "")
                                ' A PR entry that resolves to no name is left out of the list;
                                ' entries with other prefixes are added even if their lookup
                                ' returns nothing.
                                If Participants_name = "" Then Continue For
                            End If
                            dvAttachNextParticipants.AddListItem(Participants_name, Participants_ID, "")
                        Next
                    End If
                End If
                ' Whether the user may add or remove next-step participants follows the target
                ' step's ALLOWEDITPARTICIPANTS setting.
                dvAttachNextParticipants.ShowLinkButton = objWFCurrentSteps.ALLOWEDITPARTICIPANTS
                dvAttachNextParticipants.AllowDelete = objWFCurrentSteps.ALLOWEDITPARTICIPANTS

                objWFCurrentSteps.Dispose()
            End If

            ' Decides the save caption. Next is shown only for a TransTo transition with a target
            ' step whose resolved participants include the current user.
            Dim blnNext As Boolean = False

            If wfTrans.Find(Function(m) m.TRANSID = TransID).TRANSOCCURSWHEN = TransOccursWhen.TransTo Then
                If strStepID <> "" Then
                    ' The user must be one of the comma-separated IDs that WF_GETUSERIDS returns.
                    If objDB.cmdExecuteScalar("SELECT DBO.WF_GETUSERIDS('" & dvAttachNextParticipants.GetItemList.Replace("'", "''") & "', NULL, " & objWFInstance.ProcessID & ")", False).ToString.Split(","c).Select(Function(s) s.Trim()).Contains(strUserId) Then
                        blnNext = True
                    End If
                End If
            End If
            If blnNext Then
                btnSave.Text = My.Resources.ButtonCaptionNext
            Else
                ' Without a match, the caption depends on whether the form was opened for a
                ' workflow node (Submit) or not (OK).
                If blnforWFNode Then
                    btnSave.Text = My.Resources.ButtonCaptionSubmit
                Else
                    btnSave.Text = My.Resources.ButtonCaptionOK
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region

#Region "Control Events"

    ''' <summary>
    ''' The combo box carries the transition ID as its edit value, so a new selection reconfigures
    ''' the form directly.
    ''' </summary>
    Private Sub cmbAction_EditValueChanged(sender As Object, e As EventArgs) Handles cmbAction.EditValueChanged
        Try
            ShowAttachment(cmbAction.EditValue)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Radio items store the transition ID in Value; the selected item's value drives the same
    ''' reconfiguration as the combo box.
    ''' </summary>
    Private Sub rdAction_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdAction.SelectedIndexChanged
        Try
            ShowAttachment(rdAction.Properties.Items(rdAction.SelectedIndex).Value)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the delegate picker with active, non-read-only users first (ORDERKEY 1), then
    ''' non-read-only groups (ORDERKEY 2), each sorted by name.
    ''' </summary>
    Private Sub FillDelegateUser()
        Try
            cmbUser.Properties.Items.Clear()
            cmbUser.Properties.SmallImages = ImgUser
            Dim dt As New DataTable
            dt = objDB.cmdDataTable("SELECT USERID AS ATTACHMENTID,USERNAME + '-' + FULLNAME AS ATTACHMENTNAME,1 ORDERKEY FROM USERMASTER " &
                                    "WHERE DELFLAG='1' AND READONLYUSER=0 AND ACTIVE='1' " &
                                    "UNION SELECT GROUPID,GROUPNAME,2 ORDERKEY FROM GROUPMASTER WHERE READONLYGROUP=0 ORDER BY ORDERKEY ASC,ATTACHMENTNAME ASC")
            ' The leading blank item lets the picker show no delegate selected.
            Me.cmbUser.Properties.Items.AddRange(New Object() {New ImageComboBoxItem("", "", -1)})
            For i As Integer = 0 To dt.Rows.Count - 1
                ' The current user is skipped so a task cannot be delegated to oneself.
                If dt.Rows(i).Item("ATTACHMENTID").ToString <> strUserId Then
                    ' Image index 0 marks IDs starting with UR and 1 marks the rest, which come
                    ' from GROUPMASTER.
                    Me.cmbUser.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(dt.Rows(i).Item("ATTACHMENTNAME"), dt.Rows(i).Item("ATTACHMENTID"), If(dt.Rows(i).Item("ATTACHMENTID").ToString.StartsWith("UR"), 0, 1))})
                End If
            Next
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delegating replaces choosing a next action: the action panel is disabled and take-ownership
    ''' is hidden while the delegate picker is shown.
    ''' </summary>
    Private Sub chkDelegate_CheckedChanged(sender As Object, e As EventArgs) Handles chkDelegate.CheckedChanged
        Try
            cmbUser.Visible = chkDelegate.Checked
            pnlNextAction.Enabled = Not chkDelegate.Checked
            chkTakeOwnership.Visible = Not chkDelegate.Checked
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the row's COMMENTS value as the tooltip for any data cell under the mouse, whichever
    ''' column is hovered.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            Dim view As GridView = DirectCast(TryCast(e.SelectedControl, GridControl).MainView, GridView)
            If view Is Nothing Then
                Return
            End If
            Dim hInfo As New GridHitInfo()

            hInfo = view.CalcHitInfo(e.ControlMousePosition)
            ' Only cell hits get a tooltip; headers, row indicators and empty space leave e.Info
            ' unset, so nothing appears.
            If hInfo.HitTest = GridHitTest.RowCell Then
                e.Info = New DevExpress.Utils.ToolTipControlInfo(hInfo.HitTest, Convert.ToString(view.GetRowCellValue(hInfo.RowHandle, "COMMENTS")))
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the radio item under the mouse by hit-testing each item rectangle and shows that
    ''' item's Description.
    ''' </summary>
    Private Sub ToolTipController2_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController2.GetActiveObjectInfo
        Try
            Dim radioGroup As RadioGroup = TryCast(e.SelectedControl, RadioGroup)
            If radioGroup IsNot Nothing Then
                Dim i As Integer = 0
                While i < radioGroup.Properties.Items.Count
                    If radioGroup.GetItemRectangle(i).Contains(e.ControlMousePosition) Then
                        ' The item index serves as the tooltip's object key, so moving to another
                        ' item refreshes the text.
                        e.Info = New DevExpress.Utils.ToolTipControlInfo(i, radioGroup.Properties.Items(i).Description)
                        Exit While
                    End If
                    i += 1
                End While
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' documents is indexed in step with lbDocuments, so the selected index locates the stored path
    ''' whose file name is the document ID.
    ''' </summary>
    Private Sub lbDocuments_DoubleClick(sender As Object, e As EventArgs) Handles lbDocuments.DoubleClick
        Try
            If lbDocuments.SelectedIndex < 0 Then Exit Sub
            Dim strFileID As String = Path.GetFileName(documents(lbDocuments.SelectedIndex).ToString)
            WaitCursor()
            ' IDs starting with FL are opened as files; anything else goes to OpenLocation, and
            ' the form closes with Cancel when that call returns True.
            If strFileID.StartsWith("FL") Then
                FileOpenCommon(strFileID, lbDocuments.SelectedItem.ToString, False, False)
            Else
                If OpenLocation(strFileID) Then Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            End If
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region

#Region "dvClient Menu Events"

#Region "ViewAttachment Control Events"
    ''' <summary>
    ''' Runs the attachment control's add-document link handler with no sender or args. The
    ''' attachment list is then made visible so newly added items show.
    ''' </summary>
    Private Sub miFromDV_ItemClick(sender As Object, e As ItemClickEventArgs) Handles miFromDV.ItemClick
        Try
            dvNextActionDocs.lnkAddDoc_OpenLink(Nothing, Nothing)
            dvNextActionDocs.Visible = True
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds files through the control's AddFileFromLC routine and then reveals the attachment list.
    ''' </summary>
    Private Sub miFromLC_ItemClick(sender As Object, e As ItemClickEventArgs) Handles miFromLC.ItemClick
        Try
            dvNextActionDocs.AddFileFromLC()
            dvNextActionDocs.Visible = True
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by three attachment controls so any selection previews in the main window's viewer.
    ''' </summary>
    Private Sub dvAttachDocs_DocumentSelectionChanged(ByVal e As FocusArg) Handles dvAttachRefDoc.DocumentSelectionChanged, dvAttachDocs.DocumentSelectionChanged, dvNextActionDocs.DocumentSelectionChanged
        Try
            ' Skipping the document already loaded avoids reloading the viewer on repeated
            ' selection events.
            If e.AttachmentID = objMain.DvDocViewer.FileID Then Exit Sub
            ' FL documents open in the full viewer and FD items clear the preview. Anything else
            ' is previewed from its file path for the current user.
            If e.AttachmentID.StartsWith("FL") Then
                objMain.ShowDocumentViewer(e.AttachmentID)
            ElseIf e.AttachmentID.StartsWith("FD") Then
                objMain.DvDocViewer.SetNoPreview(False)
            Else
                objMain.DvDocViewer.PreviewDocument(e.FilePath, strUserId)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Saves the edited participant list on the current process as soon as an item is added.
    ''' </summary>
    Private Sub dvAttachParticipants_ItemAdded(e As EventArgs) Handles dvAttachParticipants.ItemAdded
        Try
            ' An empty list is not saved; the user is warned instead and the stored participants
            ' stay as they were.
            If dvAttachParticipants.ItemCount <> 0 Then
                Dim objWFInstanceDetails As New WFinstanceDetails
                ' The name list uses "♠" as separator; it is converted to commas so it matches the
                ' comma-separated ID list.
                objWFInstanceDetails.UpdateCurrentParticipants(objCurInstanceDetails.ProcessID, dvAttachParticipants.GetItemList, dvAttachParticipants.GetItemnNameList.Replace("♠", ","))
                objWFInstanceDetails.Dispose()
                objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                XtraMessageBox.Show(Message("W27"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Else
                XtraMessageBox.Show(Me, Message("W29"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub dtDueDt_Validated(sender As Object, e As EventArgs) Handles dtDueDt.Validated
        Try
            ' Saves only when the picked date differs from the loaded due date, so leaving the
            ' editor unchanged causes no database write or refresh.
            If dtDueDt.DateTime <> objCurInstanceDetails.DueDate Then
                Dim objWFInstanceDetails As New WFinstanceDetails
                objWFInstanceDetails.UpdateDueDate(objCurInstanceDetails.ProcessID, dtDueDt.DateTime)
                ' Updating the in-memory due date keeps the next validation from saving the same
                ' value again.
                objCurInstanceDetails.DueDate = dtDueDt.DateTime
                objWFInstanceDetails.Dispose()
                objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                XtraMessageBox.Show(Message("W28"), strDVTitleClient, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub


#End Region


End Class
