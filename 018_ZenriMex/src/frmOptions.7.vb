Imports System.IO
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Opening the options (the page asked for, the check-in/check-out page and the display
''' settings, the workflow options), storing them (OK and Apply), and the handlers of the pages'
''' controls: what each box turns on, the favourite task users, the e-mail alerts, the local
''' watch folders, the profiles and properties lists.
''' </summary>
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>The user's workflow alert and delegation options.</summary>
    Private objWFUserOption As MelranexBL.MelranexWorkflow.WFUserOptions

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            objWFUserOption = New MelranexBL.MelranexWorkflow.WFUserOptions(strUserId)
            blnload = True
            ' Start-up and display settings of the General page.
            cbxStartMelranex.Checked = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", False)?.GetValue(strDVTitleClient) IsNot Nothing
            chkPdfOpen.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.IsAllowPDFViewer, False))
            chkImageOpen.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.IsAllowImagesPDFViewer, False))
            chkSpellCheck.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.EnableSpellCheck, False))
            chkEvenRows.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.ResultGridRowEven, False))
            chkOddRows.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.ResultGridRowOdd, False))
            chkRowColor.Checked = chkEvenRows.Checked OrElse chkOddRows.Checked
            chkEvenRows.Enabled = chkRowColor.Checked
            chkOddRows.Enabled = chkRowColor.Checked
            popUpConThemes.Text = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.SkinName, strSkinName))
            ' The check-in/check-out page.
            txtChkFld.Text = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.CHECKOUTPATH, strCheckoutFilePath))
            strCheckoutPathChange = txtChkFld.Text
            chkOpenFile.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.CheckoutOpenFile, False))
            rbtnOpen.SelectedIndex = CInt(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.FileCheckoutMode, 0))
            rbtnOpen.Enabled = chkOpenFile.Checked
            chkInclFlder.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.CheckoutOpenSubFolder, False))
            chkShowDlg.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.ShowCheckoutPopup, True))
            chkpdfeditor.Checked = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.AllowSendToEditor, "1")) <> "0"
            chkDblClickCheckout.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.OpenWhileCheckout, False))
            txtExtension.Text = CStr(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.lockpdfonFileOpen, ""))
            rdoOption.SelectedIndex = If(txtExtension.Text = "", 0, 1)
            txtExtension.Enabled = rdoOption.SelectedIndex = 1
            chkNewVer.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.NewVersionSelect, False))
            chkKeepFilesChkOut.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.KeepCheckoutSelect, False))
            chkDelFilesChkFold.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.DeleteSelect, False))
            chkCheckinSub.Checked = CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.IncludeSubFoldersCheckin, False))
            ' The page asked for (its tree node's text), else the first.
            Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In trvOptions.Nodes
                If String.Equals(CStr(n(0)), DefaultTab, StringComparison.OrdinalIgnoreCase) Then node = n
            Next
            If node Is Nothing AndAlso trvOptions.Nodes.Count > 0 Then node = trvOptions.Nodes(0)
            If node IsNot Nothing Then
                trvOptions.FocusedNode = node
                trvOptions_Click(trvOptions, EventArgs.Empty)
            End If
            blnload = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#Region "Lists the pages fill"
    Private Sub Load_ProfileData()
        dsProfile = objDB.cmdDataset("SELECT PROFILEID,PROFILENAME,PROFILEDESC FROM PROFILE")
        gdProfile.DataSource = dsProfile.Tables(0)
        gvProfile.Columns("PROFILEID").Visible = False
        gvProfile.Columns("PROFILENAME").Caption = My.Resources.Profile_Text
        gvProfile.Columns("PROFILEDESC").Caption = My.Resources.Cap_Desc
    End Sub

    Private Sub Load_PropertyData()
        dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,PROPERTYFLAG FROM PROPERTIES")
        gdProperty.DataSource = dsProperty.Tables(0)
        gvProperty.Columns("PROPERTYID").Visible = False
        gvProperty.Columns("PROPERTYFLAG").Visible = False
        gvProperty.Columns("PROPERTYNAME").Caption = My.Resources.Cap_Name
        gvProperty.Columns("PROPERTYDESC").Caption = My.Resources.Cap_Desc
    End Sub

    ''' <summary>The user and group pictures of the delegation list.</summary>
    Private Sub FillIcon()
        If ImgUser.Images.Count = 0 Then
            ImgUser.AddImage(New Bitmap(16, 16))
            ImgUser.AddImage(New Bitmap(16, 16))
        End If
    End Sub

    ''' <summary>The user's scheduled e-mail alerts (USERALERTS): name, frequency, day and time.</summary>
    Private Sub FillAlertGrid()
        dsAlerts = objDB.cmdDataset("SELECT ALERTID, ALERTNAME, ALERTTYPE, ALERTDAY, ALERTTIME FROM USERALERTS WHERE USERID='" & Replace(strUserId, "'", "''") & "' ORDER BY ALERTNAME")
        gdAlert.DataSource = dsAlerts.Tables(0)
        gvAlert.Columns("ALERTID").Visible = False
        gvAlert.Columns("ALERTNAME").Caption = My.Resources.Cap_Name
        gvAlert.Columns("ALERTTYPE").Caption = My.Resources.Alert_Cap_Type
        gvAlert.Columns("ALERTDAY").Caption = My.Resources.Alert_Cap_Day
        gvAlert.Columns("ALERTTIME").Caption = My.Resources.Alert_Cap_Time
        gvAlert.Columns("ALERTTIME").DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        gvAlert.Columns("ALERTTIME").DisplayFormat.FormatString = "t"
        repcmbType.Items.Clear()
        repcmbType.Items.AddRange(New Object() {"Immediate", "Daily", "Weekly"})
        repcmbDay = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        repcmbDay.Items.AddRange(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames)
        repTime = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
        repTimeImmediate = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
        repTimeImmediate.ReadOnly = True
        gdAlert.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {repcmbType, repcmbDay, repTime, repTimeImmediate, repAlertname})
    End Sub

    ''' <summary>The schedule and delegation fields follow their boxes.</summary>
    Private Sub WorkflowAlertEnabledDisable()
        Dim blnAlerts As Boolean = chkUseEmailAlert.Checked OrElse chkUseNotification.Checked
        chkAlert.Enabled = chkUseEmailAlert.Checked
        cmbNotifyType.Enabled = chkAlert.Enabled AndAlso chkAlert.Checked
        cmbAlertTime.Enabled = cmbNotifyType.Enabled
        cmbDay.Enabled = cmbNotifyType.Enabled AndAlso cmbNotifyType.SelectedIndex = 1
        For Each chk As CheckEdit In {chkNewTaskToMe, chkTaskOverduetoMe, chkWFAssignedTomeCancelled, chkWFInitiatedCompleted, chkWFInitiatedAllEvents, chkWFManageCompleted, chkWFManageAllEvents}
            chk.Enabled = blnAlerts
        Next
        spinRemindBefore.Enabled = chkEnableReminder.Checked
        tmDue.Enabled = chkEnableReminder.Checked
        cmbUser.Enabled = ChkDelegate.Checked
        dtDlgFromDt.Enabled = ChkDelegate.Checked
        dtDlgTodt.Enabled = ChkDelegate.Checked
    End Sub

    ''' <summary>Windows XP's explorer has no drop folder view.</summary>
    Private Function IsXPOS() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major = 5
    End Function

    ''' <summary>Adobe Reader's "save to repository" add-in is switched on (its registry key).</summary>
    Private Function IsEnableSaveToMelranexAdobeReader() As Boolean
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False)
        Return key IsNot Nothing AndAlso CStr(key.GetValue("ADOBEREADERSAVE", "0")) = "1"
    End Function
#End Region

#Region "Storing"
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        If SaveOptions() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButton1.Click
        SaveOptions()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>Writes the settings of the pages that were opened.</summary>
    Private Function SaveOptions() As Boolean
        Try
            If txtChkFld.Text.Trim = "" Then
                XtraMessageBox.Show(Message("OP1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtChkFld.Focus()
                Return False
            End If
            ' General.
            objUserDefaults.SetTagCodeValue("13", If(chkSysIdle.Checked, CInt(spnIdleTime.Value), 0))
            objUserDefaults.SetTagCodeValue("126", If(chkEnableGridRefresh.Checked, CInt(spnGridRefreshtime.Value), 0))
            objUserDefaults.SetTagCodeValue("20", chklogout_Exit.Checked)
            objUserDefaults.SetTagCodeValue("131", chkEnableFindPanel.Checked)
            objUserDefaults.SetTagCodeValue("123", cmbSortColumn.SelectedIndex)
            objUserDefaults.SetTagCodeValue("127", rdgDefaultEmailApp.SelectedIndex)
            objUserDefaults.SetTagCodeValue("130", spnFileSizeLimit.Value)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.IsAllowPDFViewer, chkPdfOpen.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.IsAllowImagesPDFViewer, chkImageOpen.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.EnableSpellCheck, chkSpellCheck.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ResultGridRowEven, chkRowColor.Checked AndAlso chkEvenRows.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ResultGridRowOdd, chkRowColor.Checked AndAlso chkOddRows.Checked)
            If popUpConThemes.Text <> "" Then objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.SkinName, popUpConThemes.Text)
            Dim run As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            If cbxStartMelranex.Checked Then
                run.SetValue(strDVTitleClient, Application.ExecutablePath)
            ElseIf run.GetValue(strDVTitleClient) IsNot Nothing Then
                run.DeleteValue(strDVTitleClient)
            End If
            ' Tasks.
            If blnTaskFill Then
                objUserDefaults.SetTagCodeValue("62", Not cbxPopUpReminders.Checked)
                objUserDefaults.SetTagCodeValue("63", Not cbxSysTrayNotification.Checked)
                objUserDefaults.SetTagCodeValue("64", CInt(spinMarkDone.Value))
                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET TASKEMAILALERT=@A WHERE USERID=@U", New ArrayList From {"A", "U"},
                                         New ArrayList From {If(chkTaskEmailAlert.Checked, "T", "F") & If(chkTaskEmailAlertOwn.Checked, "T", "F"), strUserId}, Nothing, Nothing)
            End If
            ' Check-in and check-out.
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.CHECKOUTPATH, txtChkFld.Text.Trim)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.CheckoutOpenFile, chkOpenFile.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.FileCheckoutMode, rbtnOpen.SelectedIndex)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.CheckoutOpenSubFolder, chkInclFlder.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.ShowCheckoutPopup, chkShowDlg.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.AllowSendToEditor, If(chkpdfeditor.Checked, "1", "0"))
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.OpenWhileCheckout, If(chkDblClickCheckout.Checked, 1, 0))
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.lockpdfonFileOpen, If(rdoOption.SelectedIndex = 1, txtExtension.Text.Trim, ""))
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.NewVersionSelect, chkNewVer.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.KeepCheckoutSelect, chkKeepFilesChkOut.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.DeleteSelect, chkDelFilesChkFold.Checked)
            objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.IncludeSubFoldersCheckin, chkCheckinSub.Checked)
            ' Others.
            If blnOthers Then
                objUserDefaults.SetTagCodeValue("19", chknotfyexit.Checked)
                objUserDefaults.SetTagCodeValue("112", If(chkDVRLOpenLocation.Checked, "T", "F") & If(chkDVRLOpenDoc.Checked, "T", "F"))
                Dim nodes As New Hashtable
                For i As Integer = 0 To chklstLeftPanelNode.ItemCount - 1
                    nodes(CStr(chklstLeftPanelNode.Items(i).Value)) = chklstLeftPanelNode.Items(i).CheckState = CheckState.Checked
                Next
                objUserDefaults.SetTagCodeValue("301", nodes)
            End If
            If btntemplocation.Text.Trim <> "" Then objUserDefaults.SetTagCodeValue("14", btntemplocation.Text.Trim)
            ' Import.
            If blnImport Then
                objUserDefaults.SetTagCodeValue("103", chkDropfolder.Checked)
                objUserDefaults.SetTagCodeValue("129", CInt(spnTopIndex.Value))
                objUserDefaults.SetTagCodeValue("128", CInt(spnRecent.Value))
                objUserDefaults.SetTagCodeValue("59", chkImportDeleteSource.Checked)
                objUserDefaults.SetTagCodeValue("60", chkImportKeepSysDate.Checked)
                objUserDefaults.SetTagCodeValue("106", rdDefaultImportBehaviour.SelectedIndex)
            End If
            ' Alerts.
            If blnAlert Then
                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET GENERALNOTIFICATION=@N, GENERALEMAILALERT=@E WHERE USERID=@U", New ArrayList From {"N", "E", "U"},
                                         New ArrayList From {If(chkGenAlertNotification.Checked, 1, 0), If(chkGenAlertEmail.Checked, 1, 0), strUserId}, Nothing, Nothing)
                objUserDefaults.SetTagCodeValue("18", spnPopupWaitDelay.EditValue)
                SaveAlerts()
            End If
            ' Workflow.
            If blnWorkflow Then
                objWFUserOption.NewTaskToMe = chkNewTaskToMe.Checked
                objWFUserOption.TaskOverdueToMe = chkTaskOverduetoMe.Checked
                objWFUserOption.WFAssignedToMeCancelled = chkWFAssignedTomeCancelled.Checked
                objWFUserOption.WFInitiatedCompleted = chkWFInitiatedCompleted.Checked
                objWFUserOption.WFInitiatedAllEvents = chkWFInitiatedAllEvents.Checked
                objWFUserOption.WFManageCompleted = chkWFManageCompleted.Checked
                objWFUserOption.WFManageAllEvents = chkWFManageAllEvents.Checked
                objWFUserOption.UseEmailAlert = chkUseEmailAlert.Checked
                objWFUserOption.UseNotification = chkUseNotification.Checked
                objWFUserOption.FrequencyType = If(chkAlert.Checked, cmbNotifyType.SelectedIndex + 1, CInt(MelranexBL.WFFrequencyType.Immediate))
                objWFUserOption.FrequencyDay = Math.Max(cmbDay.SelectedIndex, 0)
                objWFUserOption.FrequencyTime = If(Convert.ToString(cmbAlertTime.EditValue) = "", "", CDate(cmbAlertTime.EditValue).ToString("HH:mm"))
                objWFUserOption.EnableReminder = chkEnableReminder.Checked
                objWFUserOption.RemindBefore = CInt(spinRemindBefore.EditValue)
                objWFUserOption.ReminderTime = If(Convert.ToString(tmDue.EditValue) = "", "", CDate(tmDue.EditValue).ToString("HH:mm"))
                objWFUserOption.DelegatedTo = If(ChkDelegate.Checked, CStr(cmbUser.EditValue), "")
                objWFUserOption.DlgFromDate = If(ChkDelegate.Checked AndAlso dtDlgFromDt.EditValue IsNot Nothing, dtDlgFromDt.Text, Nothing)
                objWFUserOption.DlgToDate = If(ChkDelegate.Checked AndAlso dtDlgTodt.EditValue IsNot Nothing, dtDlgTodt.Text, Nothing)
                objWFUserOption.Save()
            End If
            ' Integrations.
            If blnIntegrations Then
                objUserDefaults.SetTagCodeValue("137", cmbDocApp.SelectedIndex)
                objUserDefaults.SetTagCodeValue("138", executablePath.Text)
                Registry.CurrentUser.CreateSubKey("SOFTWARE\MELRANEX\DVSB").SetValue("ADOBEREADERSAVE", If(chkEnableAdobeR.Checked, "1", "0"))
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>The alerts grid back into USERALERTS.</summary>
    Private Sub SaveAlerts()
        gvAlert.CloseEditor()
        objDB.cmdExecuteNonQuery("DELETE FROM USERALERTS WHERE USERID=@U", New ArrayList From {"U"}, New ArrayList From {strUserId}, Nothing, Nothing)
        For Each r As DataRow In dsAlerts.Tables(0).Rows
            If r.RowState = DataRowState.Deleted OrElse r("ALERTNAME").ToString.Trim = "" Then Continue For
            objDB.cmdExecuteNonQuery("INSERT INTO USERALERTS (USERID, ALERTNAME, ALERTTYPE, ALERTDAY, ALERTTIME) VALUES (@U, @N, @T, @D, @TM)",
                                     New ArrayList From {"U", "N", "T", "D", "TM"},
                                     New ArrayList From {strUserId, r("ALERTNAME"), r("ALERTTYPE"), r("ALERTDAY"), r("ALERTTIME")}, Nothing, Nothing)
        Next
    End Sub
#End Region

#Region "Boxes that turn other fields on"
    Private Sub chkSysIdle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSysIdle.CheckedChanged
        spnIdleTime.Enabled = chkSysIdle.Checked
    End Sub

    Private Sub chkEnableGridRefresh_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkEnableGridRefresh.CheckedChanged
        spnGridRefreshtime.Enabled = chkEnableGridRefresh.Checked
    End Sub

    Private Sub chkRowColor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRowColor.CheckedChanged, chkEvenRows.CheckedChanged, chkOddRows.CheckedChanged
        chkEvenRows.Enabled = chkRowColor.Checked
        chkOddRows.Enabled = chkRowColor.Checked
    End Sub

    Private Sub chkOpenFile_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkOpenFile.CheckedChanged, rbtnOpen.SelectedIndexChanged
        rbtnOpen.Enabled = chkOpenFile.Checked
    End Sub

    Private Sub rdoOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoOption.SelectedIndexChanged
        ' Index 1 checks out only the extensions typed.
        txtExtension.Enabled = rdoOption.SelectedIndex = 1
    End Sub

    Private Sub chkDblClickCheckout_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDblClickCheckout.CheckedChanged
        If chkDblClickCheckout.Checked Then chkShowDlg.Enabled = True
    End Sub

    ''' <summary>Keeping the checked-in files and deleting them exclude each other.</summary>
    Private Sub chkKeepFilesChkOut_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkKeepFilesChkOut.CheckedChanged, chkDelFilesChkFold.CheckedChanged
        If sender Is chkKeepFilesChkOut AndAlso chkKeepFilesChkOut.Checked Then chkDelFilesChkFold.Checked = False
        If sender Is chkDelFilesChkFold AndAlso chkDelFilesChkFold.Checked Then chkKeepFilesChkOut.Checked = False
    End Sub

    Private Sub chkDropfolder_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDropfolder.CheckedChanged
        If blnCallEvent Then cmbDropLoc.Enabled = chkDropfolder.Checked
    End Sub

    ''' <summary>At least one of the two actions of a repository link stays on.</summary>
    Private Sub chkDVRLOpen_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDVRLOpenDoc.CheckedChanged, chkDVRLOpenLocation.CheckedChanged
        If lockcheck Then Exit Sub
        If Not chkDVRLOpenDoc.Checked AndAlso Not chkDVRLOpenLocation.Checked Then
            lockcheck = True
            CType(sender, CheckEdit).Checked = True
            lockcheck = False
        End If
    End Sub

    Private Sub chkEnableAdobeR_EditValueChanging(ByVal sender As Object, ByVal e As ChangingEventArgs) Handles chkEnableAdobeR.EditValueChanging
        If Not lockcheck Then blnAddinChange = True
    End Sub

    Private Sub chkOffice_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkExcel.CheckStateChanged, chkWord.CheckStateChanged, chkOutlook.CheckStateChanged, chkPowerpoint.CheckStateChanged, chkIntegrateMSOffice.CheckStateChanged
        If Not FormLoadAddins Then blnAddinChange = True
    End Sub

    ''' <summary>The Office add-ins can be chosen one by one only while integration is on.</summary>
    Private Sub chkIntegrateMSOffice_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIntegrateMSOffice.CheckedChanged
        For Each chk As CheckEdit In {chkExcel, chkWord, chkOutlook, chkPowerpoint}
            chk.Enabled = chkIntegrateMSOffice.Checked
        Next
    End Sub

    Private Sub chklogout_Exit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chklogout_Exit.CheckedChanged, chknotfyexit.CheckedChanged, chkTaskEmailAlert.CheckedChanged
        If Not blnload Then blnGeneral = True
    End Sub

    Private Sub cmbDocApp_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDocApp.SelectedIndexChanged
        ' The last choice is "another program", whose path is given.
        executablePath.Enabled = cmbDocApp.SelectedIndex = cmbDocApp.Properties.Items.Count - 1
    End Sub

    Private Sub WorkflowAlert_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles chkAlert.CheckedChanged, chkUseEmailAlert.CheckedChanged, chkUseNotification.CheckedChanged, chkEnableReminder.CheckedChanged, ChkDelegate.CheckedChanged, cmbNotifyType.SelectedIndexChanged
        WorkflowAlertEnabledDisable()
    End Sub

    Private Sub trvOptions_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles trvOptions.KeyUp
        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then trvOptions_Click(sender, EventArgs.Empty)
    End Sub
#End Region

#Region "Folders and programs"
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using dlg As New FolderBrowserDialog With {.Description = My.Resources.App_FolderBrowserDesc, .SelectedPath = txtChkFld.Text}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtChkFld.Text = dlg.SelectedPath & "\"
        End Using
    End Sub

    Private Sub btntemplocation_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles btntemplocation.ButtonClick
        Using dlg As New FolderBrowserDialog With {.Description = My.Resources.App_FolderBrowserDesc, .SelectedPath = btntemplocation.Text}
            If dlg.ShowDialog(Me) = DialogResult.OK Then btntemplocation.Text = dlg.SelectedPath & "\"
        End Using
    End Sub

    Private Sub executablePath_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles executablePath.ButtonClick
        Using dlg As New System.Windows.Forms.OpenFileDialog With {.Filter = "Programs (*.exe)|*.exe"}
            If dlg.ShowDialog(Me) = DialogResult.OK Then executablePath.Text = dlg.FileName
        End Using
    End Sub

    ''' <summary>Empties the temporary folder (after asking).</summary>
    Private Sub btnClearTemp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClearTemp.Click
        Try
            Dim strTemp As String = btntemplocation.Text.Trim
            If strTemp = "" OrElse Not Directory.Exists(strTemp) Then Exit Sub
            If XtraMessageBox.Show(Message("A14") & " " & strTemp, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            For Each f As String In Directory.GetFiles(strTemp)
                Try
                    File.Delete(f)
                Catch
                    ' A file still open stays.
                End Try
            Next
            For Each d As String In Directory.GetDirectories(strTemp)
                Try
                    Directory.Delete(d, True)
                Catch
                End Try
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Registers the repository's link protocol for the user (opens "melranex:" links).</summary>
    Private Sub btnUpdateProtocol_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdateProtocol.Click
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Classes\melranex")
        key.SetValue("", "URL:" & strDVTitleClient)
        key.SetValue("URL Protocol", "")
        key.CreateSubKey("shell\open\command").SetValue("", """" & Application.ExecutablePath & """ ""%1""")
        XtraMessageBox.Show(My.Resources.Options_ProtocolRegistered, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>The repository's virtual printer is installed with the program, not from here.</summary>
    Private Sub btnReinstall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReinstall.Click
        XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>The audit trail of the user's own actions.</summary>
    Private Sub btnQuery_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuery.Click
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT EVENTTIME, EVENTID, FILEID, REMARKS FROM AUDITEVENT WHERE USERID='" & Replace(strUserId, "'", "''") & "' ORDER BY EVENTTIME DESC")
            Using frm As New XtraForm With {.Text = strDVTitleClient & " - " & lblAuditTrail.Text, .Size = New Size(700, 450), .StartPosition = FormStartPosition.CenterParent}
                Dim gd As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill, .DataSource = dt}
                frm.Controls.Add(gd)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Favourite task users"
    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        MoveMembers(lbUsers, lbMembers, True)
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRemove.Click
        MoveMembers(lbMembers, lbUsers, False)
    End Sub

    ''' <summary>Moves the selected names between the lists and stores the favourites (TASKMEMBER).</summary>
    Private Sub MoveMembers(ByVal fromList As ListBoxControl, ByVal toList As ListBoxControl, ByVal blnAdd As Boolean)
        Try
            Dim items As New ArrayList
            For Each idx As Integer In fromList.SelectedIndices
                items.Add(fromList.Items(idx))
            Next
            For Each item As Object In items
                Dim strId As String = CStr(userid(username.IndexOf(item)))
                If blnAdd Then
                    objDB.cmdExecuteNonQuery("INSERT INTO TASKMEMBER (OWNERID, MEMBERID) VALUES (@O, @M)", New ArrayList From {"O", "M"}, New ArrayList From {strUserId, strId}, Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("DELETE FROM TASKMEMBER WHERE OWNERID=@O AND MEMBERID=@M", New ArrayList From {"O", "M"}, New ArrayList From {strUserId, strId}, Nothing, Nothing)
                End If
                fromList.Items.Remove(item)
                toList.Items.Add(item)
            Next
            blnFavoriteChanged = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Profiles and properties, users"
    Private Sub cmdAddProf_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddProf.Click
        Try
            frmobjProfile = New frmAddProfile(0, "")
            frmobjProfile.Text = strDVTitleClient & " - " & My.Resources.Profile_Hint
            frmobjProfile.ShowDialog()
            frmobjProfile.Dispose()
            Load_ProfileData()
            Load_PropertyData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub gdProfile_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gdProfile.DoubleClick
        If cmdEditProf.Enabled Then cmdEditProf_Click(sender, e)
    End Sub

    Private Sub gdProperty_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles gdProperty.DoubleClick
        If cmdEditProp.Enabled Then cmdEditProp_Click(sender, e)
    End Sub

    ''' <summary>A right-click focuses the row under the pointer, for the edit and delete buttons.</summary>
    Private Sub gdProfile_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdProfile.MouseUp, gdProperty.MouseUp
        Dim view As GridView = If(sender Is gdProfile, gvProfile, gvProperty)
        Dim hit As ViewInfo.GridHitInfo = view.CalcHitInfo(e.Location)
        If hit.InRow Then view.FocusedRowHandle = hit.RowHandle
    End Sub

    ''' <summary>Users are added and changed in the users and groups console.</summary>
    Private Sub cmdAddUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddUser.Click, cmdEditUser.Click
        Dim frm As New FrmUsersAndGroups
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub
#End Region

#Region "Local watch folders"
    Private Sub cmdAddLWF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddLWF.Click
        Dim frm As New frmLocalWFSetting("")
        If frm.ShowDialog(Me) = DialogResult.OK Then getwatchfolderdata()
        frm.Dispose()
    End Sub

    Private Sub cmdEditLWF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditLWF.Click
        If gvCollectFolder.FocusedRowHandle < 0 Then Exit Sub
        Dim frm As New frmLocalWFSetting(CStr(gvCollectFolder.GetRowCellValue(gvCollectFolder.FocusedRowHandle, "WFID")))
        If frm.ShowDialog(Me) = DialogResult.OK Then getwatchfolderdata()
        frm.Dispose()
    End Sub

    Private Sub cmdDeleteLWF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDeleteLWF.Click
        If gvCollectFolder.FocusedRowHandle < 0 Then Exit Sub
        If XtraMessageBox.Show(Message("A14") & " " & CStr(gvCollectFolder.GetRowCellValue(gvCollectFolder.FocusedRowHandle, "FOLDERNAME")), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        objDB.cmdExecuteNonQuery("DELETE FROM WATCHFOLDER WHERE WFID=@ID", New ArrayList From {"ID"}, New ArrayList From {gvCollectFolder.GetRowCellValue(gvCollectFolder.FocusedRowHandle, "WFID")}, Nothing, Nothing)
        getwatchfolderdata()
    End Sub
#End Region

#Region "E-mail alerts"
    Private Sub cmdAddNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAddNew.Click
        Dim r As DataRow = dsAlerts.Tables(0).NewRow
        r("ALERTTYPE") = "Immediate"
        dsAlerts.Tables(0).Rows.Add(r)
        gvAlert.OptionsBehavior.Editable = True
        gvAlert.FocusedRowHandle = gvAlert.RowCount - 1
        blnEdit = True
        cmbEdit.Enabled = True
        cmdDelete.Enabled = True
    End Sub

    ''' <summary>Edit turns the grid editable; a second click (now "OK") ends the edit.</summary>
    Private Sub cmbEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmbEdit.Click
        If Not blnEdit Then
            blnEdit = True
            intEditRow = gvAlert.FocusedRowHandle
            gvAlert.OptionsBehavior.Editable = True
            cmbEdit.Text = My.Resources.ButtonCaptionOK
        Else
            gvAlert.CloseEditor()
            blnEdit = False
            gvAlert.OptionsBehavior.Editable = False
            cmbEdit.Text = My.Resources.ButtonCaptionEdit
        End If
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        If gvAlert.FocusedRowHandle < 0 Then Exit Sub
        gvAlert.DeleteRow(gvAlert.FocusedRowHandle)
        cmbEdit.Enabled = dsAlerts.Tables(0).Select().Length > 0
        cmdDelete.Enabled = cmbEdit.Enabled
    End Sub

    ''' <summary>Each column of the alerts grid edits with its own editor; an immediate alert has no time.</summary>
    Private Sub gvAlert_CustomRowCellEdit(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles gvAlert.CustomRowCellEdit, gvAlert.CustomRowCellEditForEditing
        Select Case e.Column.FieldName
            Case "ALERTNAME" : e.RepositoryItem = repAlertname
            Case "ALERTTYPE" : e.RepositoryItem = repcmbType
            Case "ALERTDAY" : e.RepositoryItem = repcmbDay
            Case "ALERTTIME"
                e.RepositoryItem = If(CStr(gvAlert.GetRowCellValue(e.RowHandle, "ALERTTYPE")) = "Immediate", CType(repTimeImmediate, DevExpress.XtraEditors.Repository.RepositoryItem), repTime)
        End Select
    End Sub

    Private Sub gvAlert_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gvAlert.ShowingEditor
        ' Only the row being edited, and a day only for a weekly alert.
        e.Cancel = Not blnEdit OrElse (gvAlert.FocusedColumn.FieldName = "ALERTDAY" AndAlso CStr(gvAlert.GetFocusedRowCellValue("ALERTTYPE")) <> "Weekly")
    End Sub
#End Region

#Region "Skins"
    Private Sub gvThemes_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvThemes.CustomDrawCell
        If e.DisplayText = popUpConThemes.Text Then e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Bold)
    End Sub

    Private Sub gvThemes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gvThemes.KeyDown
        If e.KeyCode = Keys.Enter Then popUpConThemes.ClosePopup()
    End Sub

    Private Sub gvThemes_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvThemes.MouseDown
        Dim hit As ViewInfo.GridHitInfo = gvThemes.CalcHitInfo(e.Location)
        If hit.InRow Then
            gvThemes.FocusedRowHandle = hit.RowHandle
            popUpConThemes.ClosePopup()
        End If
    End Sub

    ''' <summary>The skin picked becomes the field's text and is stored on OK.</summary>
    Private Sub popUpConThemes_Closed(ByVal sender As Object, ByVal e As ClosedEventArgs) Handles popUpConThemes.Closed
        If gvThemes.FocusedRowHandle >= 0 Then popUpConThemes.Text = CStr(gvThemes.GetFocusedRowCellValue(gvThemes.Columns(0)))
    End Sub
#End Region

End Class
