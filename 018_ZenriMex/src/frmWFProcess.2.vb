' Drives the form for one workflow instance. The constructor or LoadFromBottomPanel sets
' WFInstanceID, TransID and blnforWFNode, and InitializeWFProcess then sets up the attachment
' controls and the manager rights. WFProcessLoad, run from the Load event or directly when the
' instance changes, fills the view and reads the instance lock. Two parts of WFINSTANCEMASTER are
' shared between users: INSTANCELOCK and INSTANCELOCKBY record who has taken ownership through the
' Take Ownership check box, and INSTANCEVIEWBY gathers the ids of users who have the instance
' open. Each method except the constructor logs its exceptions to file instead of raising them.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraTreeList
Imports MelranexBL
Imports DVCommon
Imports DevExpress.utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraSpellChecker
Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

    ''' <summary>
    ''' Holds attachment comment rows; its five columns are added on the first run of WFProcessLoad
    ''' only.
    ''' </summary>
    Dim dtComments As New DataTable
    ''' <summary>
    ''' True when the form shows an instance chosen from the bottom panel or a workflow node; the
    ''' constructor then applies the embedded layout of SetControl.
    ''' </summary>
    Dim blnforWFNode As Boolean = False

    Dim HitPoint As New Point
    Dim documents As New ArrayList
    Dim cellLocation As New System.Drawing.Point

#End Region

#Region "Methods"
    ''' <summary>
    ''' Switches the open form to another instance without rebuilding it, then reruns initialization
    ''' and loading for the new WFInstanceID.
    ''' </summary>
    Public Sub LoadFromBottomPanel(ByVal WFInstanceID As Integer)
        Try
            ' The previous instance loses this user's viewer mark and is let go, so FormLoad does
            ' not mark it again before loading the new one.
            ViewedBytoProcess(False)
            If objWFInstance IsNot Nothing Then objWFInstance.Dispose()
            objWFInstance = Nothing
            Me.WFInstanceID = WFInstanceID
            blnforWFNode = True
            ' Clearing TransID keeps the previous transaction's value out of the new load.
            TransID = Nothing
            ' SetControl is not rerun here, so the layout the constructor applied stays as it is.
            InitializeWFProcess()
            WFProcessLoad()
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Moves are relative to the current positions, so each call would shift the controls again;
    ''' only the constructor calls it, once.
    ''' </summary>
    Private Sub SetControl()
        Try
            pnlMain.Location = New Point(0, 0)
            pnlMain.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            chkTakeOwnership.Top = chkTakeOwnership.Top - 14
            btnSave.Location = btnCancel.Location
            btnSave.Top = btnSave.Top - 12
            btnSave.Left = btnSave.Left - 14
            btnCancel.Visible = False
            btnSave.Text = My.Resources.ButtonCaptionSubmit
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Configures the five attachment controls for the current user and WFInstanceID, then sets
    ''' IsManager, which decides saving, participant editing and the due date. WFInstanceID must be
    ''' set before this runs.
    ''' </summary>
    Private Sub InitializeWFProcess()
        Try
            'Attached Documents
            dvAttachDocs.ConnectionString = connectionString
            dvAttachDocs.UserID = strUserId
            dvAttachDocs.AllowDelete = False
            dvAttachDocs.ShowLinkButton = False
            dvAttachDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WFAttachments

            'Next Action Docs
            dvNextActionDocs.ConnectionString = connectionString
            dvNextActionDocs.UserID = strUserId
            ' Next Action is the only list here where the user may delete documents.
            dvNextActionDocs.AllowDelete = True
            dvNextActionDocs.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WFAttachments

            'Participant
            dvAttachParticipants.ConnectionString = connectionString
            dvAttachParticipants.UserID = strUserId
            dvAttachParticipants.AllowDelete = False
            dvAttachParticipants.ShowLinkButton = False
            dvAttachParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WFHistory
            dvAttachParticipants.ShowOnlyInitiator = True

            'NextStep Participant
            dvAttachNextParticipants.ConnectionString = connectionString
            dvAttachNextParticipants.UserID = strUserId
            dvAttachNextParticipants.AllowDelete = False
            dvAttachNextParticipants.ShowLinkButton = False
            dvAttachNextParticipants.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WFHistory
            dvAttachNextParticipants.ShowOnlyInitiator = True
            ' This is the only attachment control that is given the instance id here.
            dvAttachNextParticipants.InstanceID = WFInstanceID


            ' Reference Document
            dvAttachRefDoc.ConnectionString = connectionString
            dvAttachRefDoc.UserID = strUserId
            dvAttachRefDoc.AllowDelete = False
            dvAttachRefDoc.ShowLinkButton = False
            dvAttachRefDoc.UserControlMode = dvAttachment.dvAttachment.BrowseMode.WFRefDOC


            ' Admins are always managers. Otherwise the instance must be open (COMPLETED=0) and
            ' the user id must be a whole entry of the manager list. Wrapping the list in commas
            ' makes partial ids fail: for a list "12,5", the text ",12,5," matches "%,5,%" but not
            ' "%,2,%".
            If blnIsAdmin = True OrElse objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & WFInstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0 Then
                IsManager = True
            Else
                IsManager = False
            End If

            ' The tag of the node focused in the main explorer tree decides what Submit may do. An
            ' unknown tag leaves the buttons as they are. With no focused node, the exception also
            ' skips the manager block below.
            Select Case objMain.trvExplorer.FocusedNode.Tag.ToString()

                ' No change for this tag.
                Case "WFLOWATM"
                Case "WFLOWPBM"
                    btnSave.Enabled = False
                    chkTakeOwnership.Visible = False
                Case "WFLOWMW"
                    If IsManager Then
                        btnSave.Enabled = True
                    Else
                        btnSave.Enabled = False
                        chkTakeOwnership.Visible = False
                    End If
            End Select

            ' Managers may edit the participants and the due date.
            If IsManager Then
                dvAttachParticipants.AllowDelete = True
                dvAttachParticipants.ShowLinkButton = True
                dvAttachParticipants.AddLinkCaption = My.Resources.AppEdit
                dtDueDt.Enabled = True
            Else
                dtDueDt.Enabled = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Designer controls exist only after InitializeComponent, and InitializeWFProcess reads
    ''' WFInstanceID, so the fields are set between the two calls. The instance itself is loaded
    ''' later, by the Load event.
    ''' </summary>
    Sub New(ByVal WFInstanceID As Integer, ByVal TransID As String, Optional ByVal blnforWFNode As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()
        Me.blnforWFNode = blnforWFNode
        Me.TransID = TransID
        Me.WFInstanceID = WFInstanceID
        InitializeWFProcess()
        If blnforWFNode Then
            SetControl()
        End If
    End Sub
    ''' <summary>
    ''' Clears the lock and the entire viewer list of the loaded instance for all users.
    ''' LockUnLockProcess(False), by contrast, leaves INSTANCEVIEWBY alone.
    ''' </summary>
    Private Sub ResetInstance()
        Try
            Dim rvtResult As Integer
            rvtResult = objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=0, INSTANCELOCKBY=NULL,INSTANCEVIEWBY=NULL WHERE INSTANCEID =" & objWFInstance.InstanceID, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the lock without checking who holds it, so callers read INSTANCELOCK first. Unlocking
    ''' clears the holder, whoever it is.
    ''' </summary>
    Private Sub LockUnLockProcess(ByVal blnLock As Boolean)
        Try
            Dim rvtResult As Integer
            If blnLock Then
                rvtResult = objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=1,INSTANCELOCKBY='" & Replace(strUserId, "'", "''") & "' WHERE INSTANCEID =" & objWFInstance.InstanceID, Nothing, Nothing, Nothing, Nothing)
            Else
                rvtResult = objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCELOCK=0, INSTANCELOCKBY=NULL WHERE INSTANCEID =" & objWFInstance.InstanceID, Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing until an instance is loaded.
    ''' </summary>
    Private Sub ViewedBytoProcess(ByVal blnView As Boolean)
        Try
            If objWFInstance Is Nothing Then
                Exit Sub
            End If
            Dim rvtResult As Integer
            If blnView Then
                ' NULL counts as empty, and the id text is appended directly to the existing
                ' value.
                rvtResult = objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCEVIEWBY=ISNULL(INSTANCEVIEWBY,'') + '" & Replace(strUserId, "'", "''") & "' WHERE INSTANCEID =" & objWFInstance.InstanceID, Nothing, Nothing, Nothing, Nothing)
            Else
                ' REPLACE removes every occurrence of the id text from the column.
                rvtResult = objDB.cmdExecuteNonQuery("UPDATE WFINSTANCEMASTER SET INSTANCEVIEWBY=REPLACE(INSTANCEVIEWBY,'" & Replace(strUserId, "'", "''") & "','') WHERE INSTANCEID =" & objWFInstance.InstanceID, Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    Private Sub ShowProcessToolTip(ByVal strMsg As String)
        Try
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
#End Region

#Region "Event Procedures"
    ''' <summary>
    ''' Checking the box takes the instance lock unless another user holds it, and unchecking
    ''' releases it. Ownership and delegation exclude each other, so the delegate box is cleared and
    ''' disabled while the user owns the instance.
    ''' </summary>
    Private Sub chkTakeOwnership_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTakeOwnership.CheckedChanged
        Try
            If chkTakeOwnership.Checked = True Then
                Dim strLock As String
                Dim blnlock As Boolean
                Dim strLockBy As String
                strLock = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)
                ' A result of "-1" is treated as unlocked.
                If strLock = "-1" Then
                    blnlock = False
                Else
                    blnlock = Convert.ToBoolean(strLock)
                End If
                ' Admins pass even when the instance is locked, and the lock is rewritten with
                ' their id.
                If blnlock = True AndAlso blnIsAdmin = False Then
                    XtraMessageBox.Show(Me, Message("W25"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    strLockBy = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=(SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID & ")", False)
                    If strLockBy = "-1" Then
                        strLockBy = ""
                    End If
                    ShowProcessToolTip(String.Format(My.Resources.WFLockmsg, strLockBy))
                    ' Locking events keeps the reset from re-entering this handler, whose
                    ' unchecked branch would release the other user's lock.
                    chkTakeOwnership.Properties.LockEvents()
                    chkTakeOwnership.Checked = False
                    chkTakeOwnership.Properties.UnLockEvents()
                    chkTakeOwnership.Enabled = False
                    btnSave.Enabled = False
                Else
                    LockUnLockProcess(True)
                    ShowProcessToolTip(My.Resources.WFTakeOSmsg)
                    chkDelegate.Checked = False
                    chkDelegate.Enabled = False
                End If
            Else
                ' Releases the lock whoever holds it.
                LockUnLockProcess(False)
                ShowProcessToolTip(My.Resources.WFTakeOSmsgSurrender)
                chkDelegate.Enabled = True
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only the viewer mark is removed on closing; the ownership lock is left as it is.
    ''' </summary>
    Private Sub frmWFProcess_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ToolTipController3.HideHint()
            ViewedBytoProcess(False)
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on form Load and again on each LoadFromBottomPanel, so its setup steps must survive a
    ''' second run.
    ''' </summary>
    Private Sub WFProcessLoad()
        Try
            LoadApplicationIcon(Me)

            ' Keeps the first caption across repeated loads.
            If title Is Nothing Then title = Me.Text

            Me.txtStepInstructions.BackColor = Me.BackColor
            Me.lbDocuments.ImageList = objMain.imglstmain
            ' The guard is needed because a second run would add duplicate column names, which
            ' DataTable rejects.
            If dtComments.Columns.Count = 0 Then
                dtComments.Columns.Add("ATTACHDOCSID", System.Type.GetType("System.String"))
                dtComments.Columns.Add("ATTACHDOCSNAME", Type.GetType("System.String"))
                dtComments.Columns.Add("ACTIONBY", Type.GetType("System.String"))
                dtComments.Columns.Add("ACTIONDATE", Type.GetType("System.DateTime"))
                dtComments.Columns.Add("COMMENTS", Type.GetType("System.String"))
            End If
            FillDelegateUser()
            ' FormLoad must leave objWFInstance set. If it is Nothing, the next line throws, and
            ' the rest of the load is skipped and logged.
            FormLoad()

            'If trigger type is Manual then trigger next step for the documents under Next Action
            If objWFInstance.TriggerType = WFTriggerType.UserTrigger Then
                dvAttachNextParticipants.IsTriggeredByUser = True
            Else
                dvAttachNextParticipants.IsTriggeredByUser = False
            End If

            Dim strLock As String
            Dim blnlock As Boolean
            Dim strLockBy As String
            strLock = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)
            ' As in the ownership handler, "-1" counts as unlocked.
            If strLock = "-1" Then
                blnlock = False
            Else
                blnlock = Convert.ToBoolean(strLock)
            End If
            If blnlock = True Then
                strLockBy = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=(SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID & ")", False)
                If strLockBy = "-1" Then
                    strLockBy = ""
                End If
                ' The holder is matched by user name, not id. An empty name from a missing row
                ' leads to the read-only branch for non-admins.
                If Not strLockBy = strUserName And blnIsAdmin = False Then
                    ShowProcessToolTip(String.Format(My.Resources.WFLockmsg, strLockBy))
                    chkTakeOwnership.Properties.LockEvents()
                    chkTakeOwnership.Checked = False
                    chkTakeOwnership.Enabled = False
                    pnlNextAction.Enabled = False
                    dvAttachDocs.Enabled = False
                    chkTakeOwnership.Properties.UnLockEvents()
                    btnSave.Enabled = False
                Else
                    ' The holder or an admin sees the box checked without the handler firing, so
                    ' the lock is not written again. For an admin who does not hold the lock,
                    ' unchecking the box later releases another user's lock.
                    chkTakeOwnership.Properties.LockEvents()
                    chkTakeOwnership.Checked = True
                    chkDelegate.Checked = False
                    chkDelegate.Enabled = False
                    chkTakeOwnership.Properties.UnLockEvents()
                End If
            Else
                Dim strLastViewedBy As String
                strLastViewedBy = objDB.cmdExecuteScalar("SELECT DBO.GETUSERSFROMID(INSTANCEVIEWBY,6) FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)
                ' Other viewers are reported only when the list is non-empty and is not just this
                ' user's own name.
                If Not strLastViewedBy = "" And Not strLastViewedBy = strUserName Then
                    ShowProcessToolTip(String.Format(My.Resources.WFViewmsg, strLastViewedBy))
                End If
                ' The user is added as a viewer only while the instance is unlocked; a locked
                ' instance leaves INSTANCEVIEWBY unchanged.
                ViewedBytoProcess(True)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
    Private Sub frmWFProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            WFProcessLoad()
            ' Spell checking is attached only when it is enabled. Otherwise the checker is
            ' detached from its container, and its menu is hidden on the two text boxes.
            If blnIsSpellCheckEnabled Then
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
                SpellChecker1.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                SpellChecker1.SetShowSpellCheckMenu(txtComments, False)
                SpellChecker1.SetShowSpellCheckMenu(txtStepInstructions, False)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.FileOnly, ex)
        End Try
    End Sub
#End Region

End Class
