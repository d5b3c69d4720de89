' Responds to clicks in the options tree by switching the options tab control to the page named by
' the clicked node's Tag, updating the header label and icon, and filling that page's controls.
' Values come from objUserDefaults tag codes, the workflow option object objWFUserOption, and
' direct queries or stored procedures through objDB. The Workflow, Tasks, Others, Import, Alerts
' and Integrations pages are filled only on their first visit, guarded by form-level Boolean
' flags. General and Profiles reload on every click, and a few steps outside the guards also run
' on every visit. Any exception is written to the log and shown in a message box only when
' show_error is set.
Imports DevExpress.XtraEditors.Controls
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports DVCommon.ModMain

Imports System.DirectoryServices
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors
Imports ZenriMex.ZenriMexForm

Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'To avoid Re-fill the controls on reloading
#Region " REGION LOADING OF OPTIONS FORM "
    ''' <summary>
    ''' Dispatches on the focused node's Tag. If FocusedNode is Nothing, the first member access
    ''' throws, and the outer Catch logs the exception instead of switching pages.
    ''' </summary>
    Private Sub trvOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvOptions.Click
        Try
            ' A node whose first-column text is Nothing leaves the form unchanged.
            If Me.trvOptions.FocusedNode.GetDisplayText(0) Is Nothing Then Exit Sub
            Dim NodeTag As Object = Me.trvOptions.FocusedNode.Tag
            ' Tag is an Object compared against string literals, so a node whose Tag matches no
            ' case does nothing.
            Select Case NodeTag
                Case "WORKFLOW"
                    Me.lblSelectedBar.Text = Me.tpWorkflow.Text
                    ' Image index 8 and tab index 8 refer to the same page here, but later cases
                    ' do not keep image and tab indexes equal.
                    Me.lblIcon.Appearance.Image = imglstOption.Images(8)
                    Me.tcOptions.SelectedTabPageIndex = 8
                    Me.lblIcon.BringToFront()
                    ' FillIcon runs on every visit to this page, outside the one-time guard below.
                    FillIcon()

                    ' First visit only: the flag is raised before filling, so later clicks keep
                    ' whatever the user has changed on the page.
                    If blnWorkflow = False Then
                        blnWorkflow = True
                        ' FrequencyType is 1-based and the combo is 0-based, so a stored type of 2
                        ' selects index 1.
                        Me.cmbNotifyType.SelectedIndex = Convert.ToInt16(objWFUserOption.FrequencyType) - 1
                        ' FrequencyDay is used directly as a 0-based combo index.
                        cmbDay.SelectedIndex = objWFUserOption.FrequencyDay
                        cmbAlertTime.EditValue = objWFUserOption.FrequencyTime

                        ' Only the Immediate frequency clears the alert checkbox; every other
                        ' frequency checks it.
                        If objWFUserOption.FrequencyType = MelranexBL.WFFrequencyType.Immediate Then
                            chkAlert.Checked = False
                        Else
                            chkAlert.Checked = True

                        End If
                        chkNewTaskToMe.Checked = objWFUserOption.NewTaskToMe
                        chkTaskOverduetoMe.Checked = objWFUserOption.TaskOverdueToMe
                        chkWFAssignedTomeCancelled.Checked = objWFUserOption.WFAssignedToMeCancelled
                        chkWFInitiatedCompleted.Checked = objWFUserOption.WFInitiatedCompleted
                        chkWFInitiatedAllEvents.Checked = objWFUserOption.WFInitiatedAllEvents
                        chkWFManageCompleted.Checked = objWFUserOption.WFManageCompleted
                        chkWFManageAllEvents.Checked = objWFUserOption.WFManageAllEvents
                        chkUseEmailAlert.Checked = objWFUserOption.UseEmailAlert
                        chkUseNotification.Checked = objWFUserOption.UseNotification
                        cmbUser.Properties.SmallImages = ImgUser

                        Dim dtUser As New DataTable
                        Dim i As Integer
                        ' The UNION takes its column names from the first SELECT, so group rows
                        ' also arrive as ATTACHMENTID/ATTACHMENTNAME. ORDERKEY 1 for users and 2
                        ' for groups sorts all users before all groups, each group of rows by
                        ' name.
                        dtUser = objDB.cmdDataTable("SELECT USERID AS ATTACHMENTID, USERNAME + '-' + FULLNAME AS ATTACHMENTNAME,1 ORDERKEY FROM USERMASTER WHERE DELFLAG='1' AND READONLYUSER=0 AND ACTIVE='1' UNION SELECT GROUPID,GROUPNAME,2 ORDERKEY FROM GROUPMASTER WHERE READONLYGROUP=0 ORDER BY ORDERKEY ASC,ATTACHMENTNAME ASC")
                        cmbUser.Properties.Items.AddRange(New Object() {New ImageComboBoxItem("", "", -1)})
                        For i = 0 To dtUser.Rows.Count - 1
                            ' The signed-in user's own ID is skipped, so it never appears as a
                            ' delegation target.
                            If dtUser.Rows(i).Item("ATTACHMENTID").ToString <> strUserId Then
                                ' IDs starting with "UR" get image 0 and all others image 1. For
                                ' example, ID "UR12" shows image 0 and a group ID without that
                                ' prefix shows image 1.
                                cmbUser.Properties.Items.AddRange(New Object() {New ImageComboBoxItem(dtUser.Rows(i).Item("ATTACHMENTNAME"), dtUser.Rows(i).Item("ATTACHMENTID"), IIf(dtUser.Rows(i).Item("ATTACHMENTID").ToString.StartsWith("UR"), 0, 1))})
                            End If
                        Next
                        ' A DelegatedTo that is Nothing, empty or only spaces means no delegation,
                        ' so the user combo and both date pickers are cleared.
                        If objWFUserOption.DelegatedTo Is Nothing OrElse objWFUserOption.DelegatedTo.Trim = "" Then
                            ChkDelegate.Checked = False
                            cmbUser.EditValue = ""
                            dtDlgFromDt.EditValue = Nothing
                            dtDlgTodt.EditValue = Nothing
                        Else
                            ChkDelegate.Checked = True
                            cmbUser.EditValue = objWFUserOption.DelegatedTo
                            ' Each stored date goes in through Text, so the editor parses the
                            ' stored value. A Nothing date leaves that picker empty.
                            If objWFUserOption.DlgFromDate Is Nothing Then
                                dtDlgFromDt.EditValue = Nothing
                            Else
                                dtDlgFromDt.Text = objWFUserOption.DlgFromDate
                            End If

                            If objWFUserOption.DlgToDate Is Nothing Then
                                dtDlgTodt.EditValue = Nothing
                            Else
                                dtDlgTodt.Text = objWFUserOption.DlgToDate
                            End If
                        End If
                        '-----------Reminder-------------
                        chkEnableReminder.Checked = objWFUserOption.EnableReminder
                        ' Reminder settings load inside the same one-time block as the rest of the
                        ' workflow page.
                        spinRemindBefore.EditValue = objWFUserOption.RemindBefore
                        tmDue.EditValue = objWFUserOption.ReminderTime
                        ' Runs after every workflow control has been set, so enabled states match
                        ' the loaded values rather than designer defaults.
                        WorkflowAlertEnabledDisable()
                    End If

                    Exit Sub

                ' No guard here: each click reloads stored values, replacing unsaved edits on this
                ' page.
                Case "GENERAL"
                    Me.lblSelectedBar.Text = Me.tpGeneral.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(0)
                    Me.tcOptions.SelectedTabPageIndex = 0
                    cbxStartMelranex.Focus()

                    Me.lblIcon.BringToFront()
                    ' A positive value checks the box and enables the spinner; zero or less
                    ' unchecks and disables it. The spinner gets the raw value either way, e.g. 15
                    ' gives checked, enabled, 15, and 0 gives unchecked, disabled, 0.
                    Dim lngIdleTime As Integer = objUserDefaults.GetTagCodeValue("13", Nothing)
                    If lngIdleTime > 0 Then
                        Me.chkSysIdle.Checked = True
                        Me.spnIdleTime.Enabled = True
                    Else
                        Me.chkSysIdle.Checked = False
                        Me.spnIdleTime.Enabled = False
                    End If
                    Me.spnIdleTime.Value = lngIdleTime

                    ' Same rule as above for the grid-refresh checkbox and spinner.
                    Dim lngGridRefreshTime As Integer = objUserDefaults.GetTagCodeValue("126", Nothing)
                    If lngGridRefreshTime > 0 Then
                        Me.chkEnableGridRefresh.Checked = True
                        Me.spnGridRefreshtime.Enabled = True
                    Else
                        Me.chkEnableGridRefresh.Checked = False
                        Me.spnGridRefreshtime.Enabled = False
                    End If
                    Me.spnGridRefreshtime.Value = lngGridRefreshTime

                    chklogout_Exit.Checked = CBool(objUserDefaults.GetTagCodeValue("20")) ' 1 mark for close
                    chkEnableFindPanel.Checked = CBool(objUserDefaults.GetTagCodeValue("131"))
                    ' The stored value is used directly as a 0-based index into the sort-column
                    ' combo.
                    Me.cmbSortColumn.SelectedIndex = Convert.ToInt32(objUserDefaults.GetTagCodeValue("123"))
                    ' Only stored values 0 and 1 change the selection; any other value leaves the
                    ' radio group as it was.
                    If CInt(objUserDefaults.GetTagCodeValue("127")) = 0 Then
                        Me.rdgDefaultEmailApp.SelectedIndex = 0
                    ElseIf CInt(objUserDefaults.GetTagCodeValue("127")) = 1 Then
                        Me.rdgDefaultEmailApp.SelectedIndex = 1
                    End If

                    ' Read into a Decimal because the spinner's Value is Decimal.
                    Dim lngFileSize As Decimal
                    lngFileSize = objUserDefaults.GetTagCodeValue("130")
                    Me.spnFileSizeLimit.Value = lngFileSize

                Case "TASKS"
                    Me.lblSelectedBar.Text = Me.tpTask.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(1)
                    ' Tab index 2 goes with image index 1 here.
                    Me.tcOptions.SelectedTabPageIndex = 2

                    If blnTaskFill = False Then
                        blnTask = True

                        ' Both stored values are inverted, so a True value for code 62 or 63
                        ' leaves its checkbox unchecked.
                        Me.cbxPopUpReminders.Checked = Not CBool(objUserDefaults.GetTagCodeValue("62"))
                        Me.cbxSysTrayNotification.Checked = Not CBool(objUserDefaults.GetTagCodeValue("63"))
                        ' Single quotes in the user ID are doubled to keep the SQL literal intact.
                        Dim strTaskAlerts As String = objDB.cmdExecuteScalar("SELECT TASKEMAILALERT FROM USERMASTER WHERE USERID='" & Replace(strUserId, "'", "''") & "'", False)
                        ' The first two characters act as flags, each checked only when it is "T".
                        ' For example, "TF" checks the first box and unchecks the second.
                        Me.chkTaskEmailAlert.Checked = IIf(strTaskAlerts.Substring(0, 1) = "T", True, False)
                        Me.chkTaskEmailAlertOwn.Checked = IIf(strTaskAlerts.Substring(1, 1) = "T", True, False)


                        Me.spinMarkDone.Value = objUserDefaults.GetTagCodeValue("64")

                        ' Both stored procedures fill named tables in this one DataSet. arrParam
                        ' and arrValue are parallel lists of parameter names and values, rebuilt
                        ' before each call.
                        dsetTaskMember = New DataSet
                        MemberName = New ArrayList()
                        userid = New ArrayList()
                        username = New ArrayList()

                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("OWNERID")
                        arrValue.Add(strUserId)
                        ' Table "ALL USERS" is filled with OWNERID set to the current user;
                        ' "MEMBER USERS" below is filled with USERID.
                        objDB.storeProcedureDataset("GETALLUSERS", dsetTaskMember, arrParam, arrValue, "ALL USERS")

                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("USERID")
                        arrValue.Add(strUserId)
                        objDB.storeProcedureDataset("GETTASKMEMBER", dsetTaskMember, arrParam, arrValue, "MEMBER USERS")
                        ' The table rows are copied into ArrayLists so the membership test below
                        ' can use ArrayList.Contains.
                        Dim i, cnt As Integer
                        cnt = dsetTaskMember.Tables("ALL USERS").Rows.Count - 1
                        i = 0
                        While i <= cnt
                            userid.Add(dsetTaskMember.Tables("ALL USERS").Rows(i).Item("USERID"))
                            username.Add(dsetTaskMember.Tables("ALL USERS").Rows(i).Item("USERNAME"))
                            i = i + 1
                        End While


                        cnt = dsetTaskMember.Tables("MEMBER USERS").Rows.Count - 1
                        i = 0
                        While i <= cnt
                            MemberName.Add(dsetTaskMember.Tables("MEMBER USERS").Rows(i).Item("MEMBERNAME"))
                            i = i + 1
                        End While

                        ' Contains compares with Equals, so a USERNAME that equals a MEMBERNAME is
                        ' left out of the available list. For example, a user named "jsmith" who
                        ' is already a member appears only in lbMembers.
                        For Each item As Object In username
                            If Not MemberName.Contains(item) Then
                                lbUsers.Items.Add(item)
                            End If
                        Next
                        For Each item As Object In MemberName
                            lbMembers.Items.Add(item)
                        Next


                        blnTaskFill = True
                        cbxPopUpReminders.Focus()
                    End If
                ' Reloads on every click, and the six buttons are re-enabled or disabled each time
                ' from the current application right.
                Case "PROFILES"

                    Me.lblSelectedBar.Text = Me.tpProfileProp.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(2)
                    Me.tcOptions.SelectedTabPageIndex = 3
                    Call Load_ProfileData()
                    Call Load_PropertyData()
                    ' All six add, edit and delete buttons follow the single CREATEPROFILEPROPERTY
                    ' right together.
                    If Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) Then
                        Me.cmdAddProf.Enabled = True
                        Me.cmdEditProf.Enabled = True
                        Me.cmdDeleteProf.Enabled = True
                        Me.cmdAddProp.Enabled = True
                        Me.cmdEditProp.Enabled = True
                        Me.cmdDelProp.Enabled = True
                    Else
                        Me.cmdAddProf.Enabled = False
                        Me.cmdEditProf.Enabled = False
                        Me.cmdDeleteProf.Enabled = False
                        Me.cmdAddProp.Enabled = False
                        Me.cmdEditProp.Enabled = False
                        Me.cmdDelProp.Enabled = False

                    End If

                ' Only raises blnCheckout and switches the page; no controls are filled here.
                Case "CHECKIN/OUT"
                    blnCheckout = True
                    Me.lblSelectedBar.Text = My.Resources.Option_CheckInCheckOut
                    Me.lblIcon.Appearance.Image = imglstOption.Images(3)
                    Me.tcOptions.SelectedTabPageIndex = 4
                    txtChkFld.Focus()

                Case "OTHERS"
                    Me.lblSelectedBar.Text = Me.tpOthers.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(4)
                    Me.tcOptions.SelectedTabPageIndex = 5
                    Try
                        ' The checklist takes the group panel's colour unless that colour is
                        ' Transparent; any error here is swallowed so the rest of the page still
                        ' loads.
                        If Me.gpLeftPanelMode.BackColor <> Color.Transparent Then
                            Me.chklstLeftPanelNode.BackColor = Me.gpLeftPanelMode.BackColor
                        End If
                    Catch ex As Exception

                    End Try

                    ' Outside the blnOthers guard, so the temp location caption and
                    ' strTempPathChange are refreshed from the stored setting on every visit.
                    btntemplocation.Text = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.TempLocationClient, "Y")
                    strTempPathChange = btntemplocation.Text
                    If Not blnOthers Then
                        Me.chknotfyexit.Checked = CBool(objUserDefaults.GetTagCodeValue("19"))
                        '--------------------DOCVIEWER ---------------------
                        ' value= each character setting for the effect
                        ' first position = T - Open location.
                        ' second position = T - Open document 

                        Dim tmpString As String = CStr(objUserDefaults.GetTagCodeValue("112"))
                        ' lockcheck stays True only while the two doc viewer checkboxes are set
                        ' from code, and is lowered right after.
                        lockcheck = True
                        ' The first character drives Open location and the last character drives
                        ' Open document. "TF" checks only location, and a single "T" checks both.
                        If tmpString.StartsWith("T") Then

                            chkDVRLOpenLocation.Checked = True
                        Else

                            chkDVRLOpenLocation.Checked = False

                        End If

                        If tmpString.EndsWith("T") Then

                            chkDVRLOpenDoc.Checked = True
                        Else

                            chkDVRLOpenDoc.Checked = False
                        End If
                        lockcheck = False
                        '------------Doc viewer-------------- end
                        '------------Left Panel sequence------------------------
                        Me.chklstLeftPanelNode.Items.Clear()

                        ' The list is cleared and rebuilt in a fixed order: My Workspace,
                        ' Workflow, Documents, Shared Space. The Workflow and Shared Space entries
                        ' appear only when ShowWorkFlow is set.
                        Dim strText As String = "Documents"

                        Me.chklstLeftPanelNode.Items.Add("My Workspace")
                        If ShowWorkFlow Then
                            Me.chklstLeftPanelNode.Items.Add("Workflow")
                        End If

                        Me.chklstLeftPanelNode.Items.Add(strText)

                        If ShowWorkFlow Then
                            Me.chklstLeftPanelNode.Items.Add("Shared Space")
                        End If
                        ' SYS_FAV_ITEMS yields a Hashtable of node caption to Boolean. Only True entries
                        ' check an item. Keys with no matching item are ignored, and the freshly
                        ' added items start unchecked.
                        Dim SubInfo As Hashtable = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.SYS_FAV_ITEMS)
                        ' Each key is compared with the Value of every item, so the loop costs
                        ' keys times items and a key matching several items checks all of them.
                        For j As Int16 = 0 To SubInfo.Count - 1
                            For i As Int16 = 0 To Me.chklstLeftPanelNode.ItemCount - 1
                                If Me.chklstLeftPanelNode.Items(i).Value = SubInfo.Keys(j) Then
                                    If SubInfo(SubInfo.Keys(j).ToString) = True Then
                                        Me.chklstLeftPanelNode.Items(i).CheckState = CheckState.Checked


                                    End If

                                End If
                            Next
                        Next
                        ' Set only after the list is built and checked, so an exception above
                        ' leaves the page to be retried on the next click.
                        blnOthers = True
                    End If


                Case "IMPORT"

                    Me.lblSelectedBar.Text = Me.tpImport.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(5)
                    Me.tcOptions.SelectedTabPageIndex = 6
                    ' Resets the drop location to the first entry on every visit, before the
                    ' one-time guard.
                    cmbDropLoc.SelectedIndex = 0
                    If Not blnImport Then
                        blnImport = True
                        ' blnCallEvent is False only while chkDropfolder is set from code and is
                        ' restored right after.
                        blnCallEvent = False
                        ' On XP the drop-folder option is forced on and locked, with an
                        ' explanatory label; elsewhere it comes from code 103.
                        If IsXPOS() = True Then
                            chkDropfolder.Checked = True
                            chkDropfolder.Enabled = False
                            LabelControl1.Text = My.Resources.ExplorerOnXP
                        Else
                            chkDropfolder.Checked = CBool(objUserDefaults.GetTagCodeValue("103"))
                        End If
                        blnCallEvent = True

                        spnTopIndex.Value = objUserDefaults.GetTagCodeValue("129")
                        spnRecent.Value = objUserDefaults.GetTagCodeValue("128")

                        chkImportDeleteSource.Checked = CBool(objUserDefaults.GetTagCodeValue("59"))
                        chkImportKeepSysDate.Checked = CBool(objUserDefaults.GetTagCodeValue("60"))
                        ' As on the General page, only 0 and 1 change the selection.
                        If CInt(objUserDefaults.GetTagCodeValue("106")) = 0 Then
                            rdDefaultImportBehaviour.SelectedIndex = 0
                        ElseIf CInt(objUserDefaults.GetTagCodeValue("106")) = 1 Then
                            rdDefaultImportBehaviour.SelectedIndex = 1
                        End If

                    End If
                    ' Watch-folder data reloads on every visit, outside the guard.
                    getwatchfolderdata()
                Case "ALERTS"
                    Me.lblSelectedBar.Text = My.Resources.OptionNode7A
                    Me.lblIcon.Appearance.Image = imglstOption.Images(6)
                    Me.tcOptions.SelectedTabPageIndex = 7
                    If blnAlert = False Then
                        blnAlert = True

                        ' If the user row is missing, both general alert checkboxes keep their
                        ' current state. The table is disposed right after reading.
                        Dim DTInfo As DataTable = objDB.cmdDataTable("SELECT GENERALNOTIFICATION,GENERALEMAILALERT FROM USERMASTER WHERE USERID='" & Replace(strUserId, "'", "''") & "'")

                        If DTInfo.Rows.Count > 0 Then
                            chkGenAlertNotification.Checked = DTInfo.Rows(0).Item("GENERALNOTIFICATION")
                            chkGenAlertEmail.Checked = DTInfo.Rows(0).Item("GENERALEMAILALERT")
                        End If
                        DTInfo.Dispose()

                        ' The alert grid is filled before the popup delay is read.
                        FillAlertGrid()
                        spnPopupWaitDelay.EditValue = objUserDefaults.GetTagCodeValue("18")
                    End If
                    ' Runs on every visit, so Edit and Delete are enabled only while dsAlerts has
                    ' at least one row.
                    If dsAlerts.Tables(0).Rows.Count = 0 Then
                        Me.cmbEdit.Enabled = False
                        Me.cmdDelete.Enabled = False
                    Else
                        Me.cmbEdit.Enabled = True
                        Me.cmdDelete.Enabled = True
                    End If
                    ' Every visit leaves edit mode: captions are reset, intEditRow goes to -999,
                    ' blnEdit to False, and the grid becomes read-only.
                    Me.cmbEdit.Text = My.Resources.ButtonCaptionEdit
                    Me.cmdDelete.Text = My.Resources.ButtonCaptionDelete
                    intEditRow = -999
                    blnEdit = False
                    gvAlert.OptionsBehavior.Editable = False
                Case "INTEGRATIONS"
                    Me.lblSelectedBar.Text = Me.tpIntegrations.Text
                    Me.lblIcon.Appearance.Image = imglstOption.Images(10)
                    ' Tab index 9 goes with image index 10 here.
                    Me.tcOptions.SelectedTabPageIndex = 9
                    If blnIntegrations = False Then
                        blnIntegrations = True
                        ' lockcheck again brackets the checkbox set from code.
                        lockcheck = True
                        chkEnableAdobeR.Checked = IsEnableSaveToMelranexAdobeReader()
                        lockcheck = False

                        ' Code 137 is used directly as the document-application combo index, and
                        ' code 138 fills the executable path text.
                        cmbDocApp.SelectedIndex = CInt(objUserDefaults.GetTagCodeValue("137"))
                        Me.executablePath.Text = objUserDefaults.GetTagCodeValue("138")
                        ' The hotkey controls are filled only when ShowHotKey is set; otherwise
                        ' the whole group is hidden.
                        If ShowHotKey Then
                            ' tblBase is cleared and refilled with two rows: None with value 0 and
                            ' Ctrl with value 2. Column 0 is displayed and column 1, hidden, is
                            ' the lookup value.
                            dsKeyRegister.Tables("tblBase").Rows.Clear()
                            Dim drow = dsKeyRegister.Tables("tblBase").NewRow()
                            drow(0) = "None"
                            drow(1) = 0
                            dsKeyRegister.Tables("tblBase").Rows.Add(drow)
                            drow = dsKeyRegister.Tables("tblBase").NewRow()
                            drow(0) = "Ctrl"
                            drow(1) = 2
                            dsKeyRegister.Tables("tblBase").Rows.Add(drow)
                            Me.leBaseKey.Properties.DataSource = dsKeyRegister.Tables("tblBase")
                            Me.leBaseKey.Properties.Columns.Add(New LookUpColumnInfo(dsKeyRegister.Tables("tblBase").Columns(0).ToString))
                            Me.leBaseKey.Properties.Columns.Add(New LookUpColumnInfo(dsKeyRegister.Tables("tblBase").Columns(1).ToString))
                            Me.leBaseKey.Properties.DisplayMember = dsKeyRegister.Tables("tblBase").Columns(0).ColumnName
                            Me.leBaseKey.Properties.ValueMember = dsKeyRegister.Tables("tblBase").Columns(1).ColumnName
                            Me.leBaseKey.Properties.Columns(1).Visible = False
                            Me.leBaseKey.Properties.ShowHeader = False
                            Me.leBaseKey.Properties.ShowFooter = False
                            ' The key list offers None, F1 to F3 and F6 to F12.
                            cmbKey.Properties.Items.Add("None")
                            cmbKey.Properties.Items.Add("F1")
                            cmbKey.Properties.Items.Add("F2")
                            cmbKey.Properties.Items.Add("F3")
                            cmbKey.Properties.Items.Add("F6")
                            cmbKey.Properties.Items.Add("F7")
                            cmbKey.Properties.Items.Add("F8")
                            cmbKey.Properties.Items.Add("F9")
                            cmbKey.Properties.Items.Add("F10")
                            cmbKey.Properties.Items.Add("F11")
                            cmbKey.Properties.Items.Add("F12")

                            ' Any MOD_CONTROL other than 0 or 2 is shown as Ctrl. For example, a
                            ' value of 4 displays Ctrl (2), while 0 displays None.
                            If MOD_CONTROL <> 2 And MOD_CONTROL <> 0 Then
                                leBaseKey.EditValue = Convert.ToUInt32(2)
                            Else
                                leBaseKey.EditValue = MOD_CONTROL
                            End If

                            ' A HotKey that is not in the list falls back to F3.
                            If cmbKey.Properties.Items.Contains(HotKey) Then
                                cmbKey.SelectedItem = HotKey
                            Else
                                cmbKey.SelectedItem = "F3"
                            End If
                        Else
                            Me.grpSmartSearch.Visible = False


                        End If


                    End If

            End Select
        Catch ex As Exception
            ' The full exception text is always logged; a message box appears only when show_error
            ' is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
#End Region
End Class
