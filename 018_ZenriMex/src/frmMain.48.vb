Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

''' <summary>
''' The main window's session, help, tool and administration commands: e-forms, help and about,
''' log out and exit, the tray menu (open, server, drop folder, alerts), options and the user's
''' profile, users, duplicates, the filing area, the audit query, the security report, the recycle
''' bin, the address book and the mail logs.
''' </summary>
Partial Public Class frmMain

    ''' <summary>The filing area (watch folders) while it is open.</summary>
    Private objFilingArea As frmWatchFolderFiling

#Region " E-forms "
    ''' <summary>The e-form button's menu: creating and editing e-forms is the administrator's.</summary>
    Private Sub PopupEForm_BeforePopup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupEForm.BeforePopup
        barCreateEditeForms.Enabled = blnIsAdmin
    End Sub

    ''' <summary>New > E-forms: the published e-forms (as GenerateEFormMenu lists them), each to fill in.</summary>
    Private Sub popupeForms_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles popupeForms.Popup
        Try
            GenerateEFormMenu()
            popupeForms.ItemLinks.Clear()
            For Each link As BarItemLink In barCreateEforms.ItemLinks
                RemoveHandler link.Item.ItemClick, AddressOf barCreateEforms_ItemClick
                AddHandler link.Item.ItemClick, AddressOf barCreateEforms_ItemClick
                popupeForms.AddItem(link.Item)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>An e-form of the menu (its tag the form's id): its page of the web portal, to fill in.</summary>
    Private Sub barCreateEforms_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles barCreateEforms.ItemClick
        Try
            Dim strFormId As String = CStr(If(e.Item Is Nothing, Nothing, e.Item.Tag) & "")
            If strFormId = "" Then Exit Sub
            Dim strHost As String = CStr(DbScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@P0", "WEBHOST") & "")
            If strHost = "" OrElse strHost = "-1" Then
                XtraMessageBox.Show(Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Process.Start(strHost.TrimEnd("/"c) & "/eform.aspx?formid=" & Uri.EscapeDataString(strFormId) & "&uid=" & Uri.EscapeDataString(strUserId))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Create/Edit E-forms: the list of e-forms with add, edit and delete (administrator).</summary>
    Private Sub barCreateEditeForms_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles barCreateEditeForms.ItemClick
        If Not blnIsAdmin Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Using frm As New frmShoweForms
            frm.ShowDialog(Me)
        End Using
        GenerateEFormMenu()
    End Sub

    ''' <summary>E-form Query: the e-forms there are, with their dates, version and whether published.</summary>
    Private Sub mnuEFormQuery_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuEFormQuery.ItemClick
        Try
            Dim dt As DataTable = objDB.storeProcedureDataTable("EFORM_GETEFORMLIST", New ArrayList From {"MODE", "FORMID"}, New ArrayList From {2, ""}, Nothing)
            If dt.Columns.Contains("FORMFIELDS") Then dt.Columns.Remove("FORMFIELDS")
            ShowTableWindow(mnuEFormQuery.Caption, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Help, about, web "
    Private Sub mnuAbout_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuAbout.ItemClick, popAbout.ItemClick
        about = New frmAbout
        about.ShowDialog(Me)
        about.Dispose()
    End Sub

    Private Sub mnuHelp_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuHelp.ItemClick, popHelp.ItemClick
        OpenWebPage("http://www.help.example/redir/sb/client.help.redir.htm")
    End Sub

    Private Sub mnuSupportOnline_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuSupportOnline.ItemClick
        OpenWebPage("http://www.vendor.example/redir/sb/support.redir.htm")
    End Sub

    Private Sub mnuMelranexonWeb_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuMelranexonWeb.ItemClick
        OpenWebPage("http://www.vendor.example/redir/sb/home.redir.htm")
    End Sub

    Private Sub mnuGiveFeedback_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuGiveFeedback.ItemClick
        OpenWebPage("http://www.vendor.example/redir/sb/feedback.redir.htm")
    End Sub

    Private Sub mnuReportBug_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuReportBug.ItemClick
        OpenWebPage("http://www.vendor.example/redir/sb/reportbug.redir.htm")
    End Sub

    ''' <summary>A page in the user's browser; where none can be started, the address on the clipboard.</summary>
    Private Sub OpenWebPage(ByVal strUrl As String)
        Try
            Process.Start(strUrl)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Clipboard.SetText(strUrl)
            XtraMessageBox.Show(strUrl, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region

#Region " Session and the tray menu "
    ''' <summary>
    ''' Log Out: the session ends (logged out in the database) and the login is asked again; the
    ''' same or another user then works in the window, filled again for that user. Giving up the
    ''' login closes the client.
    ''' </summary>
    Private Sub mnuLogOutIn_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuLogOutIn.ItemClick, tbtnLogout.ItemClick, popLogOut.ItemClick
        Try
            If Not LeaveWithCheckedOut() Then Exit Sub
            StartStopTimer(False)
            EndSession()
            Me.Hide()
            dvNotify.Visible = False
            TaskNotify.Visible = False
            Dim blnLogin As Boolean
            Using frm As New frmLogin
                blnLogin = frm.ShowDialog() = DialogResult.OK
            End Using
            If Not blnLogin Then
                blnLoggedOut = True
                Me.Close()
                Exit Sub
            End If
            ReloadForUser()
            Me.Show()
            Me.Activate()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The window filled again after a login: the tree by the new user's rights, one tab on the vault, menus, indicators and timers.</summary>
    Private Sub ReloadForUser()
        tcmain.TabPages.Clear()
        arrfoldersOpend.Clear()
        objtree = New clsTree(trvExplorer)
        objtree.FillTree()
        FillSaveSearchTree()
        BarstaticUser.Caption = strUserFullName
        dvNotify.Visible = True
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB").SetValue("DVHANDLE", Me.Handle.ToString)
        AddTabPage()
        AddTabPage()
        tcmain.SelectedTabPageIndex = 0
        trvExplorer.SetFocusedNode(Getnode("DV"))
        If trvExplorer.FocusedNode IsNot Nothing Then
            FillTabPage()
            MenuEnableDisable(CStr(trvExplorer.FocusedNode.Tag))
        End If
        GetTaskIndicators()
        GetWorkflowIndicators()
        CheckNotifyIcon()
        StartStopTimer(True)
    End Sub

    ''' <summary>Log Out has ended the session (and asked about checked-out documents) when the login is given up.</summary>
    Private blnLoggedOut As Boolean

    ''' <summary>
    ''' With documents still checked out to the user, and the reminder not turned off (the user
    ''' setting UPNotifyCheckedOut, which frmNotifyco keeps), the user is asked whether to go on:
    ''' False when he answers No.
    ''' </summary>
    Private Function LeaveWithCheckedOut() As Boolean
        If Not CBool(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UPNotifyCheckedOut, True)) OrElse
           CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER WHERE CHECKOUTFLG = 1 AND CHECKOUTBY = @P0", strUserId)) = 0 Then Return True
        Using frm As New frmNotifyco
            Return frm.ShowDialog(Me) = DialogResult.Yes
        End Using
    End Function

    ''' <summary>Exit: the client closes (the session ends as the window closes).</summary>
    Private Sub mnuExit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuExit.ItemClick, popExit.ItemClick
        Me.Close()
    End Sub

    ''' <summary>Open of the tray menu: the window comes back to the front.</summary>
    Private Sub popOpenConnect_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popOpenConnect.ItemClick
        If Not Me.Visible Then Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
        Me.Activate()
    End Sub

    ''' <summary>Server of the tray menu: the document server and the database the client works with.</summary>
    Private Sub popServerName_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popServerName.ItemClick
        XtraMessageBox.Show("Server: " & strServerName & vbNewLine & "Database: " & dbName & " (" & strDBServerName & ")" & vbNewLine & "User: " & strUserFullName,
                            strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Enable/Disable Drop Folder of the tray menu: the desktop drop target shown or hidden, and so kept for the next start.</summary>
    Private Sub popEnableDropfolder_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popEnableDropfolder.ItemClick, popDisableDropfolder.ItemClick
        Try
            Dim blnEnable As Boolean = e.Item Is popEnableDropfolder
            Dim dv As dvDropfolder = GetRegistryDropFolder()
            dv.EnableDropFolder = blnEnable
            SetRegistryDropFolder(dv)
            If frmdrop Is Nothing OrElse frmdrop.IsDisposed Then frmdrop = New frmDropFolder()
            If blnEnable Then
                frmdrop.Show()
                If frmdrop.dvFolder IsNot Nothing Then frmdrop.dvFolder.EnableDropFolder = True
            Else
                If frmdrop.dvFolder IsNot Nothing Then frmdrop.dvFolder.EnableDropFolder = False
                frmdrop.Hide()
            End If
            popEnableDropfolder.Enabled = Not blnEnable
            popDisableDropfolder.Enabled = blnEnable
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Alerts (the note count of the tool bar, View Alerts of the tray): the user's unread notices, then marked read.</summary>
    Private Sub mnuNoteCounts_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuNoteCounts.ItemClick, popViewAlerts.ItemClick
        Try
            Dim dt As DataTable = DbTable("SELECT E.EVENTDATE, U.USERNAME AS FROMUSER, E.EVENTTITLE, E.EVENTCONTENT, E.EVENTTYPE FROM EVENTNOTIFICATION E LEFT JOIN USERMASTER U ON U.USERID=E.FROMUSER " &
                                          "WHERE E.USERID=@P0 AND E.EVENTSTATUS IN ('U','N') ORDER BY E.EVENTDATE DESC", strUserId)
            popOpenConnect_ItemClick(sender, e)
            ShowTableWindow(If(e.Item.Caption <> "", e.Item.Caption, "Alerts"), dt)
            objDB.cmdExecuteNonQuery("UPDATE EVENTNOTIFICATION SET EVENTSTATUS='R' WHERE USERID=@P0 AND EVENTSTATUS IN ('U','N')", New ArrayList From {"@P0"}, New ArrayList From {strUserId})
            CheckNotifyIcon()
            GetTaskIndicators()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Tools "
    ''' <summary>Options: the user's options, on their first page; E-mail Alerts on the alerts page.</summary>
    Private Sub mnuOptions_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuOptions.ItemClick, popOption.ItemClick, mnuEmailAlerts.ItemClick
        Using frm As New frmOptions(If(e IsNot Nothing AndAlso e.Item Is mnuEmailAlerts, My.Resources.OptionNode7, ""))
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Edit Profile Index (administration): the profiles page of the options, where profiles and their index fields are made and changed.</summary>
    Private Sub tbtnEditProfIndx_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnEditProfIndx.ItemClick
        If Not Applicationright(APPRIGHT.CREATEPROFILEPROPERTY) Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Using frm As New frmOptions(My.Resources.OptionNode3)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>My Profile: the user's own details, password and signature.</summary>
    Private Sub mnuMyProfile_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuMyProfile.ItemClick
        Using frm As New frmUser
            frm.ShowDialog(Me)
        End Using
        BarstaticUser.Caption = strUserFullName
    End Sub

    ''' <summary>Change Password of the File menu: the signed-in user's own password.</summary>
    Private Sub mnuChangePassword_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuChangePassword.ItemClick
        Using frm As New frmChangePassword(strUserId)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Manage Users (administration): users and groups.</summary>
    Private Sub tbtnManageUsers_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnManageUsers.ItemClick
        If Not blnIsAdmin Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Using frm As New FrmUsersAndGroups
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Find Duplicates: documents of the same content under a place the user picks.</summary>
    Private Sub mnuFindDuplicates_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuFindDuplicates.ItemClick
        Using frm As New frmFindDuplicates
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Filing Area: the watch folders' files to file into the vault (one window, brought forward when open).</summary>
    Private Sub tbtnFillingArea_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnFillingArea.ItemClick
        If objFilingArea Is Nothing OrElse objFilingArea.IsDisposed Then
            objFilingArea = New frmWatchFolderFiling()
            objFilingArea.Show()
        Else
            If objFilingArea.WindowState = FormWindowState.Minimized Then objFilingArea.WindowState = FormWindowState.Normal
            objFilingArea.Activate()
        End If
    End Sub
#End Region

#Region " Audit query, security report "
    ''' <summary>Audit Query (administration): what was done to documents and folders in a date range, by whom, allowed or denied.</summary>
    Private Sub mnuAuditquery_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuAuditquery.ItemClick
        Try
            If Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strRange As String = AskDateRange()
            If strRange = "" Then Exit Sub
            Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Dim dtFrom As Date = Date.ParseExact(strRange.Split("♠"c)(0), "M/d/yyyy", ci)
            Dim dtTo As Date = Date.ParseExact(strRange.Split("♠"c)(1), "M/d/yyyy", ci).AddDays(1)
            Dim dt As DataTable = DbTable("SELECT A.EVENTTIME, U.USERNAME, A.FILEID, COALESCE(C.FILENAME, F.FOLDERNAME) AS FILENAME, A.EVENTID, A.REMARKS, A.ACCESS " &
                                          "FROM AUDITEVENT A LEFT JOIN USERMASTER U ON U.USERID=A.USERID LEFT JOIN CONTAINER C ON C.FILEID=A.FILEID LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID=A.FILEID " &
                                          "WHERE A.EVENTTIME>=@P0 AND A.EVENTTIME<@P1 ORDER BY A.EVENTTIME DESC", dtFrom, dtTo)
            dt.Columns.Add("EVENT", GetType(String)).SetOrdinal(4)
            dt.Columns.Add("ALLOWED", GetType(Boolean))
            For Each dr As DataRow In dt.Rows
                If Not IsDBNull(dr("EVENTID")) Then dr("EVENT") = [Enum].GetName(GetType(AuditEvent), CInt(dr("EVENTID")))
                dr("ALLOWED") = IsDBNull(dr("ACCESS")) OrElse CInt(dr("ACCESS")) = 0
            Next
            dt.Columns.Remove("EVENTID")
            dt.Columns.Remove("ACCESS")
            ShowTableWindow(mnuAuditquery.Caption, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Security Report (administration): for each cabinet and folder, each user's and group's rights on it (Y or N by right).</summary>
    Private Sub mnuSecurityReport_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuSecurityReport.ItemClick
        Try
            If Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim dtSec As DataTable = DbTable("SELECT F.FOLDERID, F.FOLDERNAME, S.USERID, COALESCE(U.USERNAME, G.GROUPNAME) AS NAME, S.URIGHTS FROM FOLDERSTRUCTURE F " &
                                             "JOIN SECURITY S ON S.SECURITYID=F.SECURITYID LEFT JOIN USERMASTER U ON U.USERID=S.USERID LEFT JOIN GROUPMASTER G ON G.GROUPID=S.USERID " &
                                             "WHERE F.FOLDERDELETEFLAG='N' ORDER BY F.FOLDERID, S.USERID")
            Dim rights() As String = {"LIST", "PREVIEW", "READ", "NEWFILE", "CREATEVERSION", "UNDOCHECKOUT", "OVERWRITEANDDELETE", "CHANGESECURITY", "CHANGEOWNER", "NEWFOLDER", "EXPORT", "SETAVAILABLEPROFILE"}
            Dim dt As New DataTable
            dt.Columns.Add("FOLDER")
            dt.Columns.Add("USER OR GROUP")
            For Each strRight As String In rights
                dt.Columns.Add(strRight)
            Next
            Dim htPath As New Hashtable
            For Each dr As DataRow In dtSec.Rows
                Dim strId As String = CStr(dr("FOLDERID")).Trim
                If Not htPath.ContainsKey(strId) Then
                    Dim strPath As String = GetPath(strId, "N")
                    htPath(strId) = If(strPath.Contains(">"), strPath.Split(">"c)(1), CStr(dr("FOLDERNAME") & ""))
                End If
                Dim drNew As DataRow = dt.NewRow
                drNew(0) = htPath(strId)
                drNew(1) = If(IsDBNull(dr("NAME")), CStr(dr("USERID")), CStr(dr("NAME")))
                Dim strRights As String = CStr(dr("URIGHTS") & "")
                For i As Integer = 0 To rights.Length - 1
                    drNew(2 + i) = If(i < strRights.Length, strRights.Substring(i, 1), "N")
                Next
                dt.Rows.Add(drNew)
            Next
            ShowTableWindow(mnuSecurityReport.Caption, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Recycle bin "
    ''' <summary>
    ''' Recycle Bin: the documents and folders the user deleted (every one for the administrator),
    ''' where they were and when; Restore puts the chosen ones back (a folder with what was deleted
    ''' with it).
    ''' </summary>
    Private Sub mnuRecyclebin_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuRecyclebin.ItemClick, tbtnRecycleBin.ItemClick
        Try
            Using frm As New XtraForm With {.Text = strDVTitleClient & " - " & mnuRecyclebin.Caption, .StartPosition = FormStartPosition.CenterParent, .Size = New Size(760, 440)}
                Dim grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
                Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
                grid.MainView = view
                view.OptionsBehavior.Editable = False
                view.OptionsSelection.MultiSelect = True
                Dim btnRestore As New SimpleButton With {.Text = "Restore", .Dock = DockStyle.Bottom}
                AddHandler btnRestore.Click, Sub()
                                                 Dim lst As New List(Of String)
                                                 For Each intRow As Integer In view.GetSelectedRows()
                                                     lst.Add(CStr(view.GetRowCellValue(intRow, "ID")))
                                                 Next
                                                 If RestoreItems(lst) > 0 Then
                                                     grid.DataSource = RecycleBinTable()
                                                     RefreshTree()
                                                     ' the tab shown is filled again, not reused as it was
                                                     EditHashTable(IO.Path.GetFileName(CStr(tcmain.SelectedTabPage.Tag)), True)
                                                     FillTabPage()
                                                 End If
                                             End Sub
                grid.DataSource = RecycleBinTable()
                view.PopulateColumns()
                frm.Controls.Add(grid)
                frm.Controls.Add(btnRestore)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>What the recycle bin shows: documents deleted on their own and the top folders deleted, with their place.</summary>
    Friend Function RecycleBinTable() As DataTable
        Dim strMine As String = If(blnIsAdmin, "", " AND EXISTS (SELECT 1 FROM AUDITEVENT A WHERE A.FILEID={0} AND A.EVENTID=" & CInt(AuditEvent.Delete) & " AND A.USERID=@P0)")
        Dim dt As DataTable = DbTable("SELECT C.FILEID AS ID, C.FILENAME AS NAME, C.FOLDERID AS PARENT, C.FILEMODIFIEDDATE AS DELETED FROM CONTAINER C WHERE C.FILEDELETEFLAG='Y' AND C.SELFDELETEFLAG='Y'" & String.Format(strMine, "C.FILEID") &
                                      " UNION ALL SELECT F.FOLDERID, F.FOLDERNAME, F.FOLDERHEADER, F.FOLDERMODIFIEDDATE FROM FOLDERSTRUCTURE F WHERE F.FOLDERDELETEFLAG='Y' AND (F.FOLDERHEADER IS NULL OR F.FOLDERHEADER IN (SELECT P.FOLDERID FROM FOLDERSTRUCTURE P WHERE P.FOLDERDELETEFLAG='N'))" & String.Format(strMine, "F.FOLDERID"),
                                      strUserId)
        dt.Columns.Add("LOCATION", GetType(String))
        For Each dr As DataRow In dt.Rows
            Dim strParent As String = CStr(dr("PARENT") & "").Trim
            Dim strPath As String = If(strParent = "", "", GetPath(strParent, "N"))
            dr("LOCATION") = If(strPath.Contains(">"), strPath.Split(">"c)(1), "")
        Next
        dt.Columns.Remove("PARENT")
        Return dt
    End Function

    ''' <summary>Puts documents and folders of the recycle bin back (RESTOREFILEFOLDER); a document whose folder is itself deleted waits for its folder. The count put back.</summary>
    Friend Function RestoreItems(ByVal lstIds As List(Of String)) As Integer
        Dim intCount As Integer = 0
        For Each strId As String In lstIds
            strId = If(strId, "").Trim
            If strId = "" Then Continue For
            If strId.StartsWith("FL") AndAlso CInt(DbScalar("SELECT COUNT(*) FROM CONTAINER C JOIN FOLDERSTRUCTURE F ON F.FOLDERID=C.FOLDERID WHERE C.FILEID=@P0 AND F.FOLDERDELETEFLAG='Y'", strId)) > 0 Then
                XtraMessageBox.Show("The folder of " & CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId)) & " is in the recycle bin too: restore the folder first.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Continue For
            End If
            objDB.storeProcedureNonQuery("RESTOREFILEFOLDER", New ArrayList From {"FLFDID", "USERID"}, New ArrayList From {strId, strUserId})
            AddEvent(strId, AuditEvent.Restore, "", AuditAccess.Access)
            intCount += 1
        Next
        Return intCount
    End Function
#End Region

#Region " Address book and mail logs "
    ''' <summary>Add E-mail: a new address of the address book.</summary>
    Private Sub tbtnAddEmail_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnAddEmail.ItemClick
        Using frm As New FrmEmailCollection()
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Manage E-mails: the address book (add, edit, delete, export).</summary>
    Private Sub tbtnManageEmails_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnManageEmails.ItemClick
        Using frm As New frmListEmailCollection
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>E-mail Log: the mails the server sent (GETEMAILLOG); the failure log (administration) the ones that failed, with the error.</summary>
    Private Sub tbtnEmailLog_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnEmailLog.ItemClick, tbtnEmailFailLog.ItemClick
        Try
            Dim blnFailed As Boolean = e.Item Is tbtnEmailFailLog
            If blnFailed AndAlso Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim dt As DataTable = objDB.storeProcedureDataTable("GETEMAILLOG", New ArrayList, New ArrayList, Nothing)
            Dim dtShow As DataTable = dt.Clone
            For Each dr As DataRow In dt.Rows
                Dim blnSent As Boolean = Not IsDBNull(dr("STATUS")) AndAlso CBool(dr("STATUS"))
                If blnSent <> blnFailed Then dtShow.ImportRow(dr)
            Next
            For Each strCol As String In New String() {"SENTDATE", "EMAILBODY", "STATUS"}
                If dtShow.Columns.Contains(strCol) Then dtShow.Columns.Remove(strCol)
            Next
            If Not blnFailed Then dtShow.Columns.Remove("ERRORMESSAGE")
            ShowTableWindow(e.Item.Caption, dtShow)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>E-mail Sender (administration, where e-mail capture is licensed): the mailboxes whose mails the server files into the vault.</summary>
    Private Sub btbnEmailSender_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btbnEmailSender.ItemClick
        Try
            If Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim dt As DataTable = objDB.storeProcedureDataTable("GET_EMAILCAPTURELIST", New ArrayList, New ArrayList, Nothing)
            If dt.Columns.Contains("OAUTH2DATA") Then dt.Columns.Remove("OAUTH2DATA")
            ShowTableWindow(btbnEmailSender.Caption, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
