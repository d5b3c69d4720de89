' Shows one workflow instance at its current step so the user can act on it: the attached
' documents and folders, the reference files, the files attached by earlier actions, the current
' participants, the due date, the previous comment and the transitions that can be taken. The
' constructor or LoadFromBottomPanel runs InitializeWFProcess, which sets up the three attachment
' lists and works out IsManager. WFProcessLoad then runs FormLoad, which rebuilds the instance and
' step objects and fills each section, ending with PopulateNextAction. The cached instance, step
' and current-detail objects are shared by the later handlers for participants, due date and
' actions. A context menu on the picture and the attachment lists' menus open further dialogs and
' run database updates keyed by WFInstanceID.
Imports DevExpress.XtraBars
Imports DVCommon.ModMain

Public Class frmWFProcessEx

    ''' <summary>
    ''' True when the form is hosted as the bottom panel. In that mode the profile group stays
    ''' visible and SetControl runs. After an action succeeds, the form stays open instead of
    ''' closing with an OK result.
    ''' </summary>
    Private blnforWFNode As Boolean = False
    ''' <summary>
    ''' Transition to preselect in the action drop-down. It is read only when the step has more than
    ''' four transitions, and LoadFromBottomPanel sets it to Nothing.
    ''' </summary>
    Private TransID As String
    ''' <summary>
    ''' Held as a string but always assigned from an Integer. It is concatenated into SQL text
    ''' without quotes, so it must stay numeric.
    ''' </summary>
    Private WFInstanceID As String
    ''' <summary>
    ''' Set by InitializeWFProcess. It decides whether the due date is editable or shown as a label,
    ''' whether participants can be edited, and whether the bottom panel is enabled under the
    ''' tasks-assigned node.
    ''' </summary>
    Private IsManager As Boolean
    ''' <summary>
    ''' Form caption captured on the first load and used as a format string with the step name as
    ''' {0}. Keeping the original lets later reloads format it again instead of formatting text that
    ''' is already formatted.
    ''' </summary>
    Dim title As String
    ''' <summary>
    ''' Replaced on every FormLoad, and the previous instance is disposed first. The step object
    ''' below follows the same pattern and is built from this instance's CurrentStep.
    ''' </summary>
    Private objWFInstance As MelranexBL.MelranexWorkflow.WFInstance
    Private objWFSteps As MelranexBL.MelranexWorkflow.WFSteps
    ''' <summary>
    ''' Entry of objWFInstance.InstanceDetails whose ProcessID equals the instance's ProcessID.
    ''' FillCurrentParticipants, FillPreviousComments, the due-date handler and the participant
    ''' update all read it, so FormLoad must set it before calling them.
    ''' </summary>
    Private objCurInstanceDetails As MelranexBL.MelranexWorkflow.WFinstanceDetails
    ''' <summary>
    ''' First ten characters of the instance's DocIDs, passed to the WR and PR participant
    ''' resolvers. It is set only when DocIDs is not empty; otherwise it keeps its earlier value.
    ''' </summary>
    Private FirstFile As String

    ''' <summary>
    ''' Reuses an existing form for another instance in bottom-panel mode. The ID must be stored
    ''' first because InitializeWFProcess needs it for the manager query. IsManager must be computed
    ''' before FormLoad reads it.
    ''' </summary>
    Public Sub LoadFromBottomPanel(ByVal WFInstanceID As Integer)
        Try
            Me.WFInstanceID = WFInstanceID
            blnforWFNode = True
            TransID = Nothing

            InitializeWFProcess()
            WFProcessLoad()

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Called only in bottom-panel mode. It moves the main panel to the top-left corner and removes
    ''' its border so the panel fills its host.
    ''' </summary>
    Private Sub SetControl()
        Try
            pnlMain.Location = New Point(0, 0)
            pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts every list into read-only mode first; the manager branch at the end opens participant
    ''' editing again. It must run before FormLoad because FormLoad and the due-date display depend
    ''' on IsManager.
    ''' </summary>
    Private Sub InitializeWFProcess()
        Try
            ' All three lists share the same connection and user. Documents use workflow mode,
            ' participants use participant mode showing only the initiator, and reference
            ' documents use no special mode.
            dvAttachDocs.ConnectionString = connectionString
            dvAttachDocs.UserID = strUserId
            dvAttachDocs.AllowDelete = False
            dvAttachDocs.ShowLinkButton = False
            dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WorkFlow


            dvAttachParticipants.ConnectionString = connectionString
            dvAttachParticipants.UserID = strUserId
            dvAttachParticipants.AllowDelete = False
            dvAttachParticipants.ShowLinkButton = False
            dvAttachParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WorkFlowParticipant
            dvAttachParticipants.ShowOnlyInitiator = True
            dvAttachParticipants.ShowDynamicIndexUser = False

            dvAttachRefDoc.ConnectionString = connectionString
            dvAttachRefDoc.UserID = strUserId
            dvAttachRefDoc.AllowDelete = False
            dvAttachRefDoc.ShowLinkButton = False
            dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.None

            ' The admin test short-circuits the query. Otherwise the user counts as manager when
            ' their ID is one of the comma-separated IDs of the manager list of an uncompleted
            ' instance. Single quotes in the ID are doubled for the SQL literal.
            If blnIsAdmin OrElse objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & WFInstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0 Then
                IsManager = True
            Else
                IsManager = False
            End If

            ' The tag of the focused node in the main explorer tree decides whether the bottom
            ' action panel is enabled. "WFLOWATM" and any tag not listed leave pnlBottom as it is.
            ' FocusedNode must not be Nothing here.
            Select Case objMain.trvExplorer.FocusedNode.Tag.ToString
                Case "WFLOWATM" ' All topics.

                Case "WFLOWPBM" ' Processes by me
                    pnlBottom.Enabled = False

                Case "WFLOWMW" ' Tasks assigned to me 
                    If IsManager = True Then
                        pnlBottom.Enabled = True
                    Else
                        pnlBottom.Enabled = False
                    End If
            End Select

            ' Managers can remove participants, add them through the edit link and change the due
            ' date in the editor. Everyone else sees the due date as a read-only label.
            If IsManager Then
                dvAttachParticipants.AllowDelete = True
                dvAttachParticipants.ShowLinkButton = True
                dvAttachParticipants.AddLinkCaption = My.Resources.AppEdit
                dtDueDt.Visible = True
                Me.lblDueDt.Visible = False
            Else
                dtDueDt.Visible = False
                Me.lblDueDt.Visible = True
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the arguments and initialises the lists and manager flag but does not load instance
    ''' data; the Load handler does that through WFProcessLoad. Outside bottom-panel mode the
    ''' profile group is hidden and the form narrows by its width plus 5 pixels: a 900-pixel form
    ''' with a 250-pixel group becomes 645 pixels wide.
    ''' </summary>
    Public Sub New(ByVal WFInstanceID As Integer, ByVal TransID As String, Optional ByVal blnforWFNode As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.blnforWFNode = blnforWFNode
        Me.TransID = TransID
        Me.WFInstanceID = WFInstanceID

        InitializeWFProcess()

        If blnforWFNode = True Then
            SetControl()
        Else
            grpProfile.Visible = False
            Me.Width = Me.Width - grpProfile.Width - 5
        End If

        ' Keeps the profile control's scaling in step with the main form.
        ProfProp.ScaleFactor = objMain.scaleFactor
    End Sub

    ''' <summary>
    ''' Shared by the Load handler and LoadFromBottomPanel. Because title is captured only while it
    ''' is Nothing, a second call reuses the original caption and does not re-format a caption
    ''' already filled with a step name.
    ''' </summary>
    Private Sub WFProcessLoad()
        Try
            MainModule.LoadApplicationIcon(Me)
            If title Is Nothing Then title = Me.Text
            FormLoad()

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless the profile group is visible, which is only in bottom-panel mode.
    ''' Otherwise it clears the profile control, loads the file's profile data, and returns the
    ''' control to read-only with save, cancel and the profile picker hidden. Errors are logged as a
    ''' fixed message without the exception.
    ''' </summary>
    Private Sub ShowProfile(ByVal FileID As String)
        Try
            If grpProfile.Visible = False Then
                Exit Sub
            End If
            ProfProp.clear_lkpProfile(strUserId, connectionString)
            ProfProp.GetLookupData(FileID, True, False)

            ProfProp.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfProp.Show_lkpProfile = False 'Hide the Control
            If ProfProp.dtProp.Rows.Count > 0 Then
                ' Doubling "&" makes the caption show a literal ampersand instead of a mnemonic
                ' underline: "R&D" is displayed from "R&&D".
                grpProfile.Text = Replace(ProfProp.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLog("Error in loading profile property")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the participant list from objCurInstanceDetails.NextParticipant, a comma-separated
    ''' list of prefixed IDs. If the instance is locked by a user, only that user is shown.
    ''' Otherwise each ID is resolved by its prefix. An empty NextParticipant leaves the list empty.
    ''' </summary>
    Private Sub FillCurrentParticipants()
        Dim strParticipants, strCurrentUserID As String

        Try
            strParticipants = ""
            dvAttachParticipants.ClearAttachment()

            If objCurInstanceDetails.NextParticipant <> "" Then
                strCurrentUserID = objDB.cmdExecuteScalar("SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False)
                ' A scalar result of "-1" or a blank value is treated as no lock holder, so the
                ' full next-participant list is shown.
                If strCurrentUserID = "-1" Or strCurrentUserID.Trim = "" Then
                    ' UR IDs resolve to a user's full name and GR IDs to a group name. WR IDs go
                    ' through GetWFUserGroupName with the process and first file. PR IDs expand
                    ' through GetUserFromUserIndex into further IDs.
                    For Each strParticipantID As String In objCurInstanceDetails.NextParticipant.Split(",")
                        If strParticipantID.StartsWith("UR") Then
                            strParticipants = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & Replace(strParticipantID, "'", "''") & "'", False)

                        ElseIf strParticipantID.StartsWith("GR") Then
                            strParticipants = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(strParticipantID, "'", "''") & "'", False)

                        ElseIf strParticipantID.StartsWith("WR") Then
                            strParticipants = GetWFUserGroupName(strParticipantID, objCurInstanceDetails.ProcessID, FirstFile)

                        ElseIf strParticipantID.StartsWith("PR") Then

                            ' A PR entry is never listed itself. It is skipped when it resolves to
                            ' nothing; otherwise each resolved ID not found in the NextParticipant
                            ' text is added on its own.
                            strParticipants = GetUserFromUserIndex(strParticipantID, FirstFile)
                            If strParticipants = "" Then
                                Continue For
                            End If

                            For Each strUser As String In strParticipants.Split(",") ' If participants add from profile does not contains in next participant then 
                                If objCurInstanceDetails.NextParticipant.Contains(strUser) = False Then

                                    If strUser.StartsWith("UR") Then
                                        strParticipants = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & Replace(strUser, "'", "''") & "'", False)
                                    ElseIf strUser.StartsWith("GR") Then
                                        strParticipants = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Replace(strUser, "'", "''") & "'", False)
                                    End If

                                    dvAttachParticipants.AddListItem(strParticipants, strUser, "")
                                End If

                            Next
                            ' Skips the shared add below, because the PR entry's users were
                            ' already added one by one.
                            Continue For
                        End If

                        dvAttachParticipants.AddListItem(strParticipants, strParticipantID, "")
                    Next
                Else
                    ' While locked, the list shows only the lock holder, looked up by user ID.
                    strParticipants = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & Replace(strCurrentUserID, "'", "''") & "'", False)
                    dvAttachParticipants.AddListItem(strParticipants, strCurrentUserID, "")
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole form for WFInstanceID in a fixed order. FirstFile must be set before
    ''' FillCurrentParticipants, and objCurInstanceDetails before the participant, due-date and
    ''' previous-comment steps. Any exception is logged and leaves the later sections unfilled.
    ''' </summary>
    Private Sub FormLoad()
        Dim objWF As MelranexBL.MelranexWorkflow.Workflow
        Dim DocID As String
        Dim strDoc, strRefDoc As String
        Dim refDoc As String
        Dim i As Int16
        Try

            'Initialization

            If Not objWFInstance Is Nothing Then
                objWFInstance.Dispose()
            End If
            ' The step object is built from the instance's CurrentStep, and the workflow object
            ' from its WFID; the workflow object is disposed at the end.
            objWFInstance = New MelranexBL.MelranexWorkflow.WFInstance(WFInstanceID)

            If Not objWFSteps Is Nothing Then
                objWFSteps.Dispose()
            End If
            objWFSteps = New MelranexBL.MelranexWorkflow.WFSteps(objWFInstance.CurrentStep)

            objWF = New MelranexBL.MelranexWorkflow.Workflow(objWFInstance.WFID)


            ' title acts as a format string. "Process - {0}" with step "Review" gives "Process -
            ' Review", and a title without {0} is shown unchanged.
            Me.Text = String.Format(title, objWFSteps.STEPNAME)

            'WF Details

            objCurInstanceDetails = objWFInstance.InstanceDetails.Find(Function(m) m.ProcessID = objWFInstance.ProcessID)

            'Attach documents
            strDoc = ""
            ' Cleared before refilling so a reload does not duplicate items.
            dvAttachDocs.ClearAttachment()
            If objWFInstance.DocIDs <> "" Then
                ' DocIDs must hold at least ten characters. A shorter string makes Substring
                ' throw, and the outer handler then logs it and skips the rest of the load.
                FirstFile = objWFInstance.DocIDs.Substring(0, 10) 'Fl00000002
                For Each DocID In objWFInstance.DocIDs.Split(",")
                    ' IDs starting with "FL" are looked up as files in CONTAINER. Any other ID is
                    ' looked up as a folder in FOLDERSTRUCTURE. Both display the name returned by
                    ' NAMEPATH.
                    If DocID.StartsWith("FL") Then
                        strDoc = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & Replace(DocID, "'", "''") & "'", False)

                    Else
                        strDoc = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FOLDERID,'X') AS FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(DocID, "'", "''") & "'", False)
                    End If

                    dvAttachDocs.AddListItem(strDoc, DocID, "")
                Next
            End If

            ' With exactly one attached item the documents panel is hidden; with zero items or two
            ' or more it is shown.
            If dvAttachDocs.ItemCount = 1 Then
                pnlDocument.Visible = False
            Else
                pnlDocument.Visible = True
            End If

            ' The profile shown first belongs to the first attached document.
            If objWFInstance.DocIDs <> "" Then ShowProfile(objWFInstance.DocIDs.Substring(0, 10))

            ' References documents

            dvAttachRefDoc.ClearAttachment()

            ' The step's reference files are looked up one by one. An ID whose lookup returns "-1"
            ' is left out.
            If objWFSteps.REFDOCIDS <> "" Then

                For Each refDoc In objWFSteps.REFDOCIDS.Split(",")
                    strRefDoc = objDB.cmdExecuteScalar("SELECT DBO.NAMEPATH(FILEID,'X') AS FILENAME FROM CONTAINER WHERE FILEID='" & Replace(refDoc, "'", "''") & "'", False)
                    If Not strRefDoc = "-1" Then
                        dvAttachRefDoc.AddListItem(strRefDoc, refDoc, "REFDOC")
                    End If
                Next
            End If

            ' Files attached by earlier user actions, from every process detail, are also listed,
            ' tagged with their UserActionID. Names are split on "♠" and IDs on ",", and the i-th
            ' name is paired with the i-th ID. Both lists must have the same order and length, or
            ' the extra name makes the index throw.
            For Each WFInstDtl As MelranexBL.MelranexWorkflow.WFinstanceDetails In objWFInstance.InstanceDetails
                For Each WFUActn As MelranexBL.MelranexWorkflow.WFUserActions In WFInstDtl.UserActions
                    If Not WFUActn.AttachDocsID = "" Then
                        i = 0
                        For Each strAttachDocs As String In WFUActn.AttachDocsName_Log.Split("♠")
                            dvAttachRefDoc.AddListItem(strAttachDocs, WFUActn.AttachDocsID.Split(",")(i), WFUActn.UserActionID)
                            i = i + 1
                        Next
                    End If
                Next
            Next

            ' The trigger type is passed on to the participant list.
            If objWFInstance.TriggerType = MelranexBL.WFTriggerType.User Then
                dvAttachParticipants.IsTriggeredByUser = True
            Else
                dvAttachParticipants.IsTriggeredByUser = False
            End If


            'Current participants
            FillCurrentParticipants()

            'Due date
            dtDueDt.EditValue = objCurInstanceDetails.DueDate
            ' The minimum of today stops a manager from choosing a past due date. The label shows
            ' the stored date in short form.
            dtDueDt.Properties.MinValue = Date.Today.Date
            lblDueDt.Text = Convert.ToDateTime(objCurInstanceDetails.DueDate).ToShortDateString

            ' Repeats the visibility rule from InitializeWFProcess so it also holds after a
            ' reload. The "WFLOWPBM" node then overrides it for everyone, including managers, and
            ' hides the participant edit link.
            If IsManager = True Then

                dtDueDt.Visible = True
                lblDueDt.Visible = False
            Else
                dtDueDt.Visible = False
                lblDueDt.Visible = True
            End If
            If objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWPBM" Then
                dtDueDt.Visible = False
                lblDueDt.Visible = True
                dvAttachParticipants.ShowLinkButton = False
            End If

            'Previous comment
            FillPreviousComments()

            ' Runs last so the action controls match the step just loaded.
            PopulateNextAction()
            objWF.Dispose()
            objWF = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the comment that led to the current step. With no previous process, this is the
    ''' initiating step: it shows the instance's own comment, credited to the initiator for user
    ''' triggers or to a fixed system name otherwise. For later steps, each user action of the
    ''' previous process overwrites the text, so the last action's comment and author remain. The
    ''' label reads "Name on &lt;short date&gt; &lt;short time&gt;".
    ''' </summary>
    Private Sub FillPreviousComments()
        Dim strDt As String
        Dim objPrevWFInstDtl As MelranexBL.MelranexWorkflow.WFinstanceDetails
        Try

            strDt = "{0} on {1}"

            ' Both comparisons treat a previous process ID of 0 as no previous step.
            If objCurInstanceDetails.PrevProcessID = 0 Or objCurInstanceDetails.PrevProcessID = Nothing Then 'For Initiate task
                txtUserComments.Text = objWFInstance.Comments

                If objWFInstance.TriggerType = MelranexBL.WFTriggerType.User Then

                    lblPrevComments.Text = String.Format(strDt, objWFInstance.InitiatedBy_Log, objWFInstance.InitiateDate.Value.ToShortDateString & " " & objWFInstance.InitiateDate.Value.ToShortTimeString)

                    lblPrevComments.ToolTip = String.Format(strDt, objWFInstance.InitiatedBy_Log, objWFInstance.InitiateDate.Value.ToShortDateString & " " & objWFInstance.InitiateDate.Value.ToShortTimeString)
                Else
                    lblPrevComments.Text = String.Format(strDt, "Melranex System", objWFInstance.InitiateDate.Value.ToShortDateString & " " & objWFInstance.InitiateDate.Value.ToShortTimeString)

                    lblPrevComments.ToolTip = String.Format(strDt, "Melranex System", objWFInstance.InitiateDate.Value.ToShortDateString & " " & objWFInstance.InitiateDate.Value.ToShortTimeString)
                End If
            Else
                objPrevWFInstDtl = objWFInstance.InstanceDetails.Find(Function(m) m.ProcessID = objCurInstanceDetails.PrevProcessID)
                For Each WFinstUsrAct As MelranexBL.MelranexWorkflow.WFUserActions In objPrevWFInstDtl.UserActions
                    txtUserComments.Text = WFinstUsrAct.Comments

                    lblPrevComments.Text = String.Format(strDt, WFinstUsrAct.UserFullname, WFinstUsrAct.ActionDate.Value.ToShortDateString & " " & WFinstUsrAct.ActionDate.Value.ToShortTimeString)

                    lblPrevComments.ToolTip = String.Format(strDt, WFinstUsrAct.UserFullname, WFinstUsrAct.ActionDate.Value.ToShortDateString & " " & WFinstUsrAct.ActionDate.Value.ToShortTimeString)
                Next
                objPrevWFInstDtl.Dispose()
                objPrevWFInstDtl = Nothing
            End If

        Catch ex As Exception
            ' Unlike the other handlers, this one logs the exception text and shows it only when
            ' show_error is set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' More than four transitions are offered in a drop-down; four or fewer get one button each.
    ''' Five transitions give a five-row drop-down ordered by ORDERNO, and three give three buttons.
    ''' The transitions are also stored in wfTrans.
    ''' </summary>
    Public Sub PopulateNextAction()
        Try

            Dim nodeCnt As Int16 = objWFSteps.STEPTRANSITIONS.Count
            wfTrans = objWFSteps.STEPTRANSITIONS
            If nodeCnt > 4 Then
                Dim CtlArray As New ArrayList
                Dim ctrlItem As Control

                ' Buttons are collected first and removed afterwards, so the Controls collection
                ' is not changed while it is being enumerated.
                For Each ctrlItem In pnlBottom.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton)()
                    CtlArray.Add(ctrlItem)
                Next

                For i As Int16 = 0 To CtlArray.Count - 1
                    pnlBottom.Controls.Remove(CtlArray(i))
                Next

                ' Both columns are strings. TRANSID is the hidden value and ACTIONNAME is the
                ' displayed text, with no header row.
                Dim dt As New DataTable
                dt.Columns.Add("TRANSID")
                dt.Columns.Add("ACTIONNAME")

                For Each field In objWFSteps.STEPTRANSITIONS.OrderBy(Function(o) o.ORDERNO)
                    dt.Rows.Add(field.TRANSID, field.ACTIONNAME)
                Next

                cmbAction.Properties.DataSource = dt

                cmbAction.Properties.PopulateColumns()
                cmbAction.Properties.DisplayMember = "ACTIONNAME"
                cmbAction.Properties.ValueMember = "TRANSID"

                cmbAction.Properties.Columns("TRANSID").Visible = False
                cmbAction.Properties.ShowHeader = False
                ' Preselects the transition passed to the constructor; otherwise the user must
                ' pick one before submitting.
                If TransID IsNot Nothing Then
                    cmbAction.EditValue = TransID
                End If

                pnlDropDown.Visible = True

            Else
                pnlDropDown.Visible = False

                ' The queue keeps the ORDERNO order for AddActionButtons.
                Dim htActions As New Queue
                For Each field In objWFSteps.STEPTRANSITIONS.OrderBy(Function(o) o.ORDERNO)
                    htActions.Enqueue(field)
                Next

                AddActionButtons(htActions)

            End If


        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transitions of the step last shown by PopulateNextAction.
    ''' </summary>
    Private wfTrans As List(Of MelranexBL.MelranexWorkflow.WFStepTransitions)
    ''' <summary>
    ''' Sets up spell checking for the comments box, or turns it off completely, before loading the
    ''' instance.
    ''' </summary>
    Private Sub frmWFProcessEx_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            LoadApplicationIcon(Me)

            If blnIsSpellCheckEnabled Then
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                SpellChecker1.SetShowSpellCheckMenu(txtUserComments, False)
            End If

            WFProcessLoad()

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the buttons in the bottom panel with one 110 by 30 button per transition, in a
    ''' single row starting at (5, 10). Each button sits 120 pixels to the right of the last, so
    ''' four buttons start at x = 5, 125, 245 and 365.
    ''' </summary>
    Private Sub AddActionButtons(ByVal htActions As System.Collections.Queue)
        Try

            Dim CtlArray As New ArrayList
            Dim ctrlItem As Control

            For Each ctrlItem In pnlBottom.Controls.OfType(Of DevExpress.XtraEditors.SimpleButton)()
                CtlArray.Add(ctrlItem)
            Next

            For i As Int16 = 0 To CtlArray.Count - 1
                pnlBottom.Controls.Remove(CtlArray(i))
            Next

            Dim intGridWidth, intGridHeight, intHoffSet, intVOffset, xAxis, yAxis As Integer
            Dim btn As DevExpress.XtraEditors.SimpleButton
            intGridWidth = 110
            intHoffSet = 10
            intGridHeight = 30
            intVOffset = 10
            xAxis = 5
            yAxis = 10

            For Each field As MelranexBL.MelranexWorkflow.WFStepTransitions In htActions
                btn = New DevExpress.XtraEditors.SimpleButton

                ' The caption doubles "&" so it shows literally; the tooltip keeps the raw name,
                ' and long captions are cut with an ellipsis.
                btn.Text = field.ACTIONNAME.Replace("&", "&&")
                btn.ToolTip = field.ACTIONNAME
                btn.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
                btn.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Default

                ' The button's tag carries TRANSID for btnAction_Click.
                btn.Tag = field.TRANSID
                btn.Width = intGridWidth
                btn.Height = intGridHeight
                AddHandler btn.Click, AddressOf btnAction_Click
                pnlBottom.Controls.Add(btn)
                btn.Location = New Point(xAxis, yAxis)
                xAxis = xAxis + intGridWidth + intHoffSet
            Next

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' At least one participant must be listed, or the W29 warning is shown. The clicked button's
    ''' TRANSID goes to the user-action dialog. If that dialog returns OK and the form is not in
    ''' bottom-panel mode, this form closes with an OK result; in bottom-panel mode it stays open.
    ''' </summary>
    Private Sub btnAction_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objProcessUserAction As frmWFProcessUserAction
        Try

            If dvAttachParticipants.ItemCount = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("W29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Else
                objProcessUserAction = New frmWFProcessUserAction(WFInstanceID, CType(DirectCast(sender, DevExpress.XtraEditors.SimpleButton).Tag, String))
                If objProcessUserAction.ShowDialog(Me) = DialogResult.OK Then
                    If blnforWFNode = False Then
                        Me.Close()
                        Me.DialogResult = DialogResult.OK
                    End If
                End If
                objProcessUserAction.Dispose()
                objProcessUserAction = Nothing
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the action buttons, but the transition comes from the drop-down. An empty
    ''' selection shows the W5 warning and moves focus to the drop-down.
    ''' </summary>
    Private Sub btnDrodownSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDrodownSubmit.Click
        Dim objProcessUserAction As frmWFProcessUserAction
        Try

            If dvAttachParticipants.ItemCount = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("W29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If cmbAction.EditValue Is Nothing Or cmbAction.EditValue = "" Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("W5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cmbAction.Focus()
                    Exit Sub
                Else

                    objProcessUserAction = New frmWFProcessUserAction(WFInstanceID, cmbAction.EditValue)
                    If objProcessUserAction.ShowDialog(Me) = DialogResult.OK Then
                        If blnforWFNode = False Then
                            Me.Close()
                            Me.DialogResult = DialogResult.OK
                        End If
                    End If
                    objProcessUserAction.Dispose()
                    objProcessUserAction = Nothing
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' After a successful save the profile control goes back to read-only and the caption gets the
    ''' resource label prefix. If the save fails, the control stays editable.
    ''' </summary>
    Private Sub btnSaveProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveProfile.Click
        Try
            If ProfProp.save_Property(False) Then
                ProfProp.AllowEdit = False
                btnCancel.Visible = False
                btnSaveProfile.Visible = False
                ProfProp.Show_lkpProfile = False 'Hide the Control

                If ProfProp.dtProp.Rows.Count > 0 Then
                    grpProfile.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfProp.dtProp.Rows(0)("ProfileName"), "&", "&&")
                End If

            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Discards the pending profile edits and returns the control to the same read-only state as
    ''' after a save.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ProfProp.Cancel_prop()
            ProfProp.AllowEdit = False
            btnCancel.Visible = False
            btnSaveProfile.Visible = False
            ProfProp.Show_lkpProfile = False 'Hide the Control
            If ProfProp.dtProp.Rows.Count > 0 Then
                grpProfile.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfProp.dtProp.Rows(0)("PROFILENAME"), "&", "&&")
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the profile shown for the file the profile control reports.
    ''' </summary>
    Private Sub ProfProp_RefreshGrid(ByVal fid As String) Handles ProfProp.RefreshGrid
        Try
            ShowProfile(fid)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub cmdEditProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProfile.Click
        Try
            ProfProp.Open_profile_popup()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Serves both document lists and acts only when the selection differs from the file already in
    ''' the main viewer. "FL" IDs open in the viewer, "FD" IDs switch it to no preview, and other
    ''' prefixes do neither. The profile is reloaded for any changed selection.
    ''' </summary>
    Private Sub dvAttachDocs_DocumentSelectionChanged(ByVal e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachDocs.DocumentSelectionChanged, dvAttachRefDoc.DocumentSelectionChanged
        Try
            If Not e.AttachmentID = objMain.DvDocViewer.FileID Then
                If e.AttachmentID.StartsWith("FL") Then
                    objMain.ShowDocumentViewer(e.AttachmentID)

                ElseIf e.AttachmentID.StartsWith("FD") Then
                    objMain.DvDocViewer.SetNoPreview(False)

                End If
                ShowProfile(e.AttachmentID)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub lnkAllComments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkAllComments.Click
        Try
            Dim comments As frmWFComments

            ' Shows every comment of the instance in a modal dialog.
            comments = New frmWFComments(WFInstanceID)
            comments.ShowDialog(Me)

            comments.Dispose()
            comments = Nothing

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Raised when the participant list changes. If the list is now empty, it warns and rebuilds
    ''' the stored participants, so the list never stays empty. Otherwise it saves the IDs and names
    ''' for the current process, with the "♠"-joined names rejoined by commas. It then refreshes the
    ''' main view and refocuses the row for this instance by its INSTANCEID text.
    ''' </summary>
    Private Sub dvAttachParticipants_ItemAdded(ByVal e As EventArgs) Handles dvAttachParticipants.ItemAdded
        Try

            Dim objWFinstDtl As MelranexBL.MelranexWorkflow.WFinstanceDetails

            If dvAttachParticipants.ItemCount = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("W29"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                FillCurrentParticipants()
            Else

                objWFinstDtl = New MelranexBL.MelranexWorkflow.WFinstanceDetails()
                objWFinstDtl.UpdateCurrentParticipants(objCurInstanceDetails.ProcessID, dvAttachParticipants.GetItemList, dvAttachParticipants.GetItemnNameList.Replace("♠", ","))
                objWFinstDtl.Dispose()

                objWFinstDtl = Nothing

                DevExpress.XtraEditors.XtraMessageBox.Show(Message("W27"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                If objMain.gvActiveView.RowCount > 0 Then
                    objMain.gvActiveView.FocusedRowHandle = objMain.gvActiveView.LocateByDisplayText(0, objMain.gvActiveView.Columns("INSTANCEID"), WFInstanceID)
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the due date only when it differs from the cached value. It then updates the cache so
    ''' a later validation with the same date does nothing, and refreshes the main view onto this
    ''' instance's row.
    ''' </summary>
    Private Sub dtDueDt_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtDueDt.Validated

        Dim objWFinstDtl As MelranexBL.MelranexWorkflow.WFinstanceDetails
        Try
            If dtDueDt.DateTime <> objCurInstanceDetails.DueDate = True Then
                objWFinstDtl = New MelranexBL.MelranexWorkflow.WFinstanceDetails()
                objWFinstDtl.UpdateDueDate(objCurInstanceDetails.ProcessID, dtDueDt.DateTime)
                objCurInstanceDetails.DueDate = dtDueDt.DateTime
                objWFinstDtl.Dispose()
                objWFinstDtl = Nothing

                DevExpress.XtraEditors.XtraMessageBox.Show(Message("W28"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                If objMain.gvActiveView.RowCount > 0 Then
                    objMain.gvActiveView.FocusedRowHandle = objMain.gvActiveView.LocateByDisplayText(0, objMain.gvActiveView.Columns("INSTANCEID"), WFInstanceID)
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Locking records the current user as the holder, and unlocking clears both the flag and the
    ''' holder. Failures are only logged.
    ''' </summary>
    Private Sub LockUnLockProcess(ByVal blnLock As Boolean, ByVal InstanceID As Integer)
        Try
            If blnLock Then
                objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=1,INSTANCELOCKBY='" & Replace(strUserId, "'", "''") & "' WHERE INSTANCEID =" & InstanceID, Nothing, Nothing, Nothing, Nothing)
            Else
                objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=0, INSTANCELOCKBY=NULL WHERE INSTANCEID =" & InstanceID, Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Starts from allowed. A locked instance is refused unless the holder's user name matches the
    ''' current user or the user is an admin. An unlocked instance follows the step's
    ''' PREVENTDELEGATE. Because And binds before Or, the node test refuses everyone on "WFLOWPBM",
    ''' admins included, and non-managers on "WFLOWMW". On an exception the current result is
    ''' returned.
    ''' </summary>
    Private Function CanDelegateWFTask(ByVal InstanceID As Integer) As Boolean
        Dim blnResult As Boolean = True
        Dim WFins As MelranexBL.MelranexWorkflow.WFInstance
        Dim vwInstLock, blnIsManager As Boolean
        Dim strInstLock As String
        Dim strCurrentUser As String
        Try
            strInstLock = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & InstanceID, False)
            ' A result of "-1" counts as unlocked; any other value is converted to Boolean.
            If strInstLock = "-1" Then
                vwInstLock = False
            Else
                vwInstLock = Convert.ToBoolean(strInstLock)
            End If

            If vwInstLock Then
                strCurrentUser = CType(objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=(SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & InstanceID & ")", False), String)
                ' When no holder is found the name becomes empty, so a non-admin never matches it.
                If strCurrentUser = "-1" Then strCurrentUser = ""

                If strCurrentUser <> strUserName And Not blnIsAdmin Then
                    blnResult = False
                End If
            Else
                WFins = New MelranexBL.MelranexWorkflow.WFInstance(InstanceID)
                Dim wfSteps As New MelranexBL.MelranexWorkflow.WFSteps(WFins.CurrentStep)
                blnResult = Not wfSteps.PREVENTDELEGATE

            End If

            If blnIsAdmin OrElse objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & InstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0 Then
                blnIsManager = True
            Else
                blnIsManager = False
            End If

            If objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWPBM" Or objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWMW" And Not blnIsManager Then
                blnResult = False
            End If

            Return blnResult
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Return blnResult
        End Try
    End Function

    ''' <summary>
    ''' The main view is refreshed only when the delegate dialog returns OK. A refused check shows
    ''' the W48 warning.
    ''' </summary>
    Private Sub miDelegate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miDelegate.ItemClick
        Try
            If CanDelegateWFTask(WFInstanceID) Then
                Dim objDelegateForm As New frmWFDelegateTask(WFInstanceID)
                If objDelegateForm.ShowDialog(Me) = DialogResult.OK Then
                    objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                End If
                objDelegateForm.Dispose()
                objDelegateForm = Nothing
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("W48"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub miTakeOwnership_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miTakeOwnership.ItemClick
        Dim vwInstLock As Boolean
        Dim strInstLock As String
        Try
            strInstLock = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False)

            If strInstLock = "-1" Then
                vwInstLock = False
            Else
                vwInstLock = Convert.ToBoolean(strInstLock)
            End If
            ' Locked by another user and not admin gives a warning. Unlocked locks the instance to
            ' the current user. Locked for an admin or the lock holder releases the lock.
            If vwInstLock AndAlso Not blnIsAdmin AndAlso CType(objDB.cmdExecuteScalar("SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False), String) <> strUserId Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("W25"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ElseIf Not vwInstLock Then
                LockUnLockProcess(True, WFInstanceID)
                DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.WFTakeOSmsg, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else 'if user has teken ownership then from designer if owner is locked then surrender ownership will not work
                LockUnLockProcess(False, WFInstanceID)
                DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.WFTakeOSmsgSurrender, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub


    ''' <summary>
    ''' A PRIORITY of 1 becomes 0, and any other value, NULL included, becomes 1. The menu item is
    ''' enabled or disabled when the popup is prepared in PictureEdit1_MouseUp.
    ''' </summary>
    Private Sub miPriority_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miPriority.ItemClick
        Try
            objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET PRIORITY=CASE PRIORITY WHEN 1 THEN 0 ELSE 1 END WHERE INSTANCEID=" & WFInstanceID, Nothing, Nothing, Nothing, Nothing)
            objMain.mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only admins or managers of an uncompleted instance can cancel the workflow; anyone else gets
    ''' the A49 warning.
    ''' </summary>
    Private Sub miCancelWF_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miCancelWF.ItemClick
        Try
            If blnIsAdmin Or objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & WFInstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0 Then
                objMain.CancelWorkflow(WFInstanceID)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub miDocList_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miDocList.ItemClick
        Dim objWFDocList As frmWFDocsList
        Try
            If Not IsDBNull(WFInstanceID) Then
                ' Lists the instance's documents in a modal dialog.
                objWFDocList = New frmWFDocsList("", WFInstanceID)
                objWFDocList.ShowDialog()
                objWFDocList.Dispose()
                objWFDocList = Nothing
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miHistory_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miHistory.ItemClick
        Try

            Dim objWFHist As frmWorkflowHistory
            ' Shows the instance's history in a modal dialog.
            objWFHist = New frmWorkflowHistory(Nothing, Nothing, WFInstanceID)
            objWFHist.ShowDialog()
            objWFHist.Dispose()
            objWFHist = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miInfo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miInfo.ItemClick

    End Sub

    ''' <summary>
    ''' Prepares and shows the options popup at the mouse position. Priority is disabled on
    ''' "WFLOWPBM" and for non-managers on "WFLOWMW", and its caption follows the stored PRIORITY.
    ''' Take Ownership is enabled only when every transition occurs on completion and the instance
    ''' is unlocked. When the current user holds the lock, it becomes Surrender Ownership instead.
    ''' Ownership is disabled on "WFLOWPBM".
    ''' </summary>
    Private Sub PictureEdit1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureEdit1.MouseUp

        Dim blnIsManager As Boolean
        Dim WFins As MelranexBL.MelranexWorkflow.WFInstance
        Dim WfSTeps As MelranexBL.MelranexWorkflow.WFSteps
        Dim blnCanTakeOwnerShip As Boolean
        Dim strINSTLOCK, strStnUserID As String
        Dim blnLock As Boolean
        Try
            If blnIsAdmin OrElse objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & WFInstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0 Then
                blnIsManager = True
            Else
                blnIsManager = False
            End If

            If objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWPBM" Or objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWMW" And Not blnIsManager Then
                miPriority.Enabled = False
            Else
                miPriority.Enabled = True
            End If

            If objDB.cmdExecuteScalar("SELECT PRIORITY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False) = True Then
                miPriority.ImageIndex = 13
                miPriority.Caption = "Remove Priority"
            Else
                miPriority.ImageIndex = 14
                miPriority.Caption = "Mark as Priority"
            End If
            WFins = New MelranexBL.MelranexWorkflow.WFInstance(WFInstanceID)

            WfSTeps = New MelranexBL.MelranexWorkflow.WFSteps(WFins.CurrentStep)

            blnCanTakeOwnerShip = True
            ' Stops at the first transition that does not occur on completion. A step with no
            ' transitions keeps ownership allowed.
            For Each objTransition As MelranexBL.MelranexWorkflow.WFStepTransitions In WfSTeps.STEPTRANSITIONS
                If Not (objTransition.TRANSOCCURSWHEN = MelranexBL.TransOccursWhen.OnCompletion) Then
                    blnCanTakeOwnerShip = False
                    Exit For
                End If
            Next

            miTakeOwnership.Caption = My.Resources.WF_Takeownership
            strINSTLOCK = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False)
            If strINSTLOCK = "-1" Then
                blnLock = False
            Else
                blnLock = Convert.ToBoolean(strINSTLOCK)
            End If
            If blnCanTakeOwnerShip AndAlso Not blnLock Then
                miTakeOwnership.Enabled = True
            Else
                strStnUserID = objDB.cmdExecuteScalar("SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & WFInstanceID, False)
                ' A holder of "-1" means none, so the item is disabled. A step with two
                ' transitions, one not on completion, can still be surrendered by the user holding
                ' its lock.
                If Not strStnUserID = "-1" AndAlso strStnUserID = strUserId Then
                    miTakeOwnership.Enabled = True
                    miTakeOwnership.Caption = My.Resources.WF_SurrenderOwnership
                Else
                    miTakeOwnership.Enabled = False
                End If
            End If


            If objMain.trvExplorer.FocusedNode.Tag.ToString = "WFLOWPBM" Then
                miTakeOwnership.Enabled = False
            End If


            popupWFoptions.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Records which list opened the last context menu or was double-clicked, so the shared View,
    ''' Open With and Open Location items act on that list's focused item.
    ''' </summary>
    Public Enum LastContextMenuHolder
        dvAttachRefDoc
        dvAttachDocs
    End Enum
    ''' <summary>
    ''' Starts at dvAttachRefDoc, the enum's default value, until a list sets it.
    ''' </summary>
    Dim strLastContextMenuHolder As LastContextMenuHolder
    ''' <summary>
    ''' Opens the recorded list's focused item. The finally block restores the cursor even when
    ''' opening fails.
    ''' </summary>
    Private Sub miView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miView.ItemClick
        Try
            WaitCursor()

            If (strLastContextMenuHolder = LastContextMenuHolder.dvAttachDocs) Then
                FileOpenCommon(dvAttachDocs.GetFocusedItem.AttachmentID, dvAttachDocs.GetFocusedItem.AttachmentName, False, True)
            ElseIf (strLastContextMenuHolder = LastContextMenuHolder.dvAttachRefDoc) Then
                FileOpenCommon(dvAttachRefDoc.GetFocusedItem.AttachmentID, dvAttachRefDoc.GetFocusedItem.AttachmentName, False, True)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub


    ''' <summary>
    ''' Same as View, but passes the opposite pair of flags to FileOpenCommon.
    ''' </summary>
    Private Sub miOpenwith_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpenwith.ItemClick
        Try
            WaitCursor()

            If (strLastContextMenuHolder = LastContextMenuHolder.dvAttachDocs) Then
                FileOpenCommon(dvAttachDocs.GetFocusedItem.AttachmentID, dvAttachDocs.GetFocusedItem.AttachmentName, True, False)
            ElseIf (strLastContextMenuHolder = LastContextMenuHolder.dvAttachRefDoc) Then
                FileOpenCommon(dvAttachRefDoc.GetFocusedItem.AttachmentID, dvAttachRefDoc.GetFocusedItem.AttachmentName, True, False)
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub


    ''' <summary>
    ''' When OpenLocation returns True, the dialog result is set to Cancel, which closes the form
    ''' when it is shown modally.
    ''' </summary>
    Private Sub popupOpenLoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupOpenLoc.ItemClick
        Try
            If (strLastContextMenuHolder = LastContextMenuHolder.dvAttachDocs) Then

                If OpenLocation(dvAttachDocs.GetFocusedItem.AttachmentID) = True Then
                    Me.DialogResult = DialogResult.Cancel
                End If
            ElseIf (strLastContextMenuHolder = LastContextMenuHolder.dvAttachRefDoc) Then
                If OpenLocation(dvAttachRefDoc.GetFocusedItem.AttachmentID) = True Then
                    Me.DialogResult = DialogResult.Cancel
                End If

            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try


    End Sub
    ''' <summary>
    ''' Records the source list so the shared View handler opens this list's item.
    ''' </summary>
    Private Sub dvAttachRefDoc_DoubleClickItem(ByVal e As System.EventArgs) Handles dvAttachRefDoc.DoubleClickItem
        Try
            strLastContextMenuHolder = LastContextMenuHolder.dvAttachRefDoc
            miView_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub dvAttachDocs_DoubleClickItem(ByVal e As System.EventArgs) Handles dvAttachDocs.DoubleClickItem
        Try
            strLastContextMenuHolder = LastContextMenuHolder.dvAttachDocs
            miView_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the document actions that do not apply to this form, records the source list and shows
    ''' the menu. The documents list below hides the same items.
    ''' </summary>
    Private Sub dvAttachRefDoc_ShowItemContext(ByVal e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachRefDoc.ShowItemContext
        Try
            miCheckOut.Visibility = BarItemVisibility.Never
            miCheckIN.Visibility = BarItemVisibility.Never
            miUndoCheckOut.Visibility = BarItemVisibility.Never
            miProperty.Visibility = BarItemVisibility.Never
            miSignDoc.Visibility = BarItemVisibility.Never
            miEditInMelranex.Visibility = BarItemVisibility.Never
            miRefresh.Visibility = BarItemVisibility.Never
            strLastContextMenuHolder = LastContextMenuHolder.dvAttachRefDoc
            popupDoc.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub DvAttachDocs_ShowItemContext(ByVal e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachDocs.ShowItemContext
        Try
            miCheckOut.Visibility = BarItemVisibility.Never
            miCheckIN.Visibility = BarItemVisibility.Never
            miUndoCheckOut.Visibility = BarItemVisibility.Never
            miProperty.Visibility = BarItemVisibility.Never
            miSignDoc.Visibility = BarItemVisibility.Never
            miEditInMelranex.Visibility = BarItemVisibility.Never
            miRefresh.Visibility = BarItemVisibility.Never
            strLastContextMenuHolder = LastContextMenuHolder.dvAttachDocs
            popupDoc.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

End Class
