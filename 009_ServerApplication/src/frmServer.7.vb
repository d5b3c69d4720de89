' Implements several actions on the server form's settings tabs: releasing the license key,
' managing watch-folder import definitions, the TIFF-to-PDF switch, concurrent and
' directory-backed user accounts, and copying an email-capture job. Most handlers follow the same
' path: check a grid selection or a registry value, confirm with a message box, call objDB with
' ad-hoc SQL or a stored procedure, then refresh the bound grid through GetServerWFdata,
' Load_Users or getEmailCapture. The user handlers share the dsUsers DataSet, whose "USER" table
' is filtered per tab and edited in place after dialogs return OK. Each handler catches its own
' exceptions and logs them, showing the full text only when the show-error flag is set.
Imports System.IO
Imports System.Security.Principal
Imports System.Security.Cryptography
Imports System.Management
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Data.Sql
Imports DevExpress.Data.Linq.Helpers
Imports DevExpress.Data.Linq
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm
    Friend WithEvents gcLicense As DevExpress.XtraGrid.GridControl

    ''' <summary>
    ''' Shared by the concurrent-user handlers: the add and delete handlers change rows of its
    ''' "USER" table, and the tab handler rebinds that table's DefaultView with a row filter, so the
    ''' table must be loaded before these handlers run.
    ''' </summary>
    Private dsUsers As DataSet


    ''' <summary>
    ''' Read by the directory-user add handler directly after it calls ADGETDATA; a False value
    ''' stops that handler before any dialog opens.
    ''' </summary>
    Public ADEnable As Boolean


    ''' <summary>
    ''' Asks for confirmation, sends the decrypted license key to the deactivation service, and then
    ''' clears the local license state. Which registry value holds the key depends on BASEKEY:
    ''' "NAME" selects DVSBKEY and any other value selects CONCKEY. The key is decrypted with CpuId.
    ''' The reply is read from a Status response header. Once a reply has been parsed, the local
    ''' keys are cleared and user types are reset, but the application only exits when the flag is
    ''' 1.
    ''' </summary>
    Private Sub cmdDeactlivateKey_Click(sender As Object, e As EventArgs) Handles cmdDeactlivateKey.Click


        If DevExpress.XtraEditors.XtraMessageBox.Show(Me, Message("LC21"), DVCommon.strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Try
            connWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New System.Drawing.Size(170, 50), Me)
            connWait.Show()
            Dim strKey As String
            ' This read-only open returns Nothing if the key is missing, and the chained GetValue
            ' then throws into the Catch, which shows LC4.
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("BASEKEY") = "NAME" Then
                strKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("DVSBKEY")
            Else
                strKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).GetValue("CONCKEY")
            End If
            Dim strDecryptedKey As String = DVCommon.DecryptString(strKey, CpuId, False)
            Dim CombKey As String = strDecryptedKey & "**" & GetMACAddress()

            Dim httpRequest As System.Net.HttpWebRequest
            Dim httpResonse As System.Net.HttpWebResponse
            ' The active_str parameter is the decrypted key, a "**" separator, and the machine's
            ' MAC address.
            httpRequest = DirectCast(System.Net.WebRequest.Create("https://activation.example/redir/ProductDeActivation.php?active_str=" & strDecryptedKey & "**" & GetMACAddress()), System.Net.HttpWebRequest)
            httpRequest.UseDefaultCredentials = True
            httpRequest.UserAgent = "Melranex"


            ' GetResponse throws for a non-success HTTP status. In that case control jumps to the
            ' Catch before any registry value or database row is changed.
            httpResonse = DirectCast(httpRequest.GetResponse(), System.Net.HttpWebResponse)

            ' Headers.ToString yields "Name: value" lines separated by CRLF, with trailing blank
            ' entries, so empty entries are skipped below.
            Dim header As String() = Split(httpResonse.Headers.ToString, vbCrLf)
            Dim strstat As String
            Dim i As Integer
            Dim strFlag As String
            For i = 0 To header.Length - 1
                If header(i) <> "" Then
                    ' The first six characters are compared with "STATUS" ignoring case, and the
                    ' flag is the single character at index 8. For "Status: 2", index 6 is ':',
                    ' index 7 is the space, and index 8 gives "2".
                    If StrComp(header(i).Substring(0, 6).ToUpper(Cl_En), "STATUS", CompareMethod.Text) = 0 Then
                        strFlag = header(i).Substring(8, 1)
                        Exit For
                    End If

                End If
            Next

            httpResonse.Close()
            httpRequest.Abort()
            httpRequest = Nothing


            ' Flags 1, 2 and 3 each close the wait dialog and show LC18, LC19 or LC20 respectively
            ' before the cleanup below.
            Select Case strFlag
                Case 1
                    connWait.Dispose()
                    XtraMessageBox.Show(Me, Message("LC18"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 2
                    connWait.Dispose()
                    XtraMessageBox.Show(Me, Message("LC19"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case 3
                    connWait.Dispose()
                    XtraMessageBox.Show(Me, Message("LC20"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select


            ' This cleanup runs after every parsed reply, not only after a successful one. Both
            ' key values are emptied, and CONCUSER is rewritten as "0" encrypted with the fixed
            ' key given here.
            DeleteAllRegistryofKeys()
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("DVSBKEY", "")
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("CONCKEY", "")
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("CONCUSER", DVCommon.EncryptString("0", "1m22vvv5"))

            gcLicense.DataSource = Nothing
            cmdDeactlivateKey.Enabled = False

            ' Resets UR0001 to USERTYPE 0 and clears DELFLAG on every USERTYPE 1 user.
            objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET USERTYPE=0 WHERE USERID='UR0001'", Nothing, Nothing, Nothing, Nothing)
            objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET DELFLAG = 0 WHERE USERTYPE=1", Nothing, Nothing, Nothing, Nothing)

            ' Here the flag is compared as the string "1", so the application exits only for that
            ' reply.
            If strFlag = "1" Then Application.Exit()

        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
            connWait.Dispose()
            XtraMessageBox.Show(Me, Message("LC4"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
            If DVCommon.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' A form may be disposed more than once, so this call does not conflict with the
            ' Dispose calls made in the branches and the Catch above.
            If connWait IsNot Nothing Then connWait.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Opens the watch-folder wizard in new mode and reloads the import grid only when the wizard
    ''' returns OK.
    ''' </summary>
    Private Sub btnNewAdvImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewAdvImp.Click
        Try
            Dim frmw As New frmWatchFolderWizard(True)
            If frmw.ShowDialog() = DialogResult.OK Then
                GetServerWFdata(True)
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
        End Try
    End Sub

    Friend WithEvents btnDelAdvImp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEditAdvImp As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' The wizard is opened for the WFID of the focused row, so when several rows are selected the
    ''' focus decides which definition is edited.
    ''' </summary>
    Private Sub btnEditAdvImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditAdvImp.Click
        Try
            If gvAdvancedImport.SelectedRowsCount > 0 Then
                Dim frmw As New frmWatchFolderWizard(CStr(gvAdvancedImport.GetRowCellValue(gvAdvancedImport.FocusedRowHandle, "WFID")), True)
                If frmw.ShowDialog() = DialogResult.OK Then
                    GetServerWFdata(True)
                End If

            End If
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes a watch folder only when no WATCHFILEFOLDERSTRUCTURE row with a non-null
    ''' FOLDERHEADER has its WFID. A scalar result of Nothing or "-1" counts as no such row; any
    ''' other result shows WF9 instead. After deleting from the database, the handler removes the
    ''' grid row locally instead of reloading, and disables the edit and delete buttons once the
    ''' grid is empty.
    ''' </summary>
    Private Sub btnDelAdvImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelAdvImp.Click
        Dim wfid As String = gvAdvancedImport.GetRowCellValue(gvAdvancedImport.FocusedRowHandle, "WFID")
        Try
            Dim strImportFolder As String = CStr(objDB.cmdExecuteScalar("SELECT WFID FROM WATCHFILEFOLDERSTRUCTURE WHERE WFID='" & Replace(wfid, "'", "''") & "' AND FOLDERHEADER IS NOT NULL", False))
            If strImportFolder Is Nothing OrElse strImportFolder = "-1" Then
                If DevExpress.XtraEditors.XtraMessageBox.Show(Message("WF2"), DVCommon.strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    WaitCursor()
                    objDB.cmdExecuteNonQuery("DELETE WATCHFOLDER WHERE WFID='" & Replace(wfid, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    gvAdvancedImport.DeleteRow(gvAdvancedImport.FocusedRowHandle)
                    If gvAdvancedImport.RowCount = 0 Then
                        btnDelAdvImp.Enabled = False
                        btnEditAdvImp.Enabled = False
                    End If

                    DefaultCursorSB()
                End If

            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("WF9"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The event args are cast to MouseEventArgs to get the click point. A double-click on a column
    ''' header or on the column panel is ignored, so only clicks on rows open the edit wizard.
    ''' </summary>
    Private Sub gvAdvancedImport_DoubleClick(sender As Object, e As EventArgs) Handles gvAdvancedImport.DoubleClick
        Try
            Dim st = New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo()
            st = gvAdvancedImport.CalcHitInfo(New System.Drawing.Point(CType(e, System.Windows.Forms.MouseEventArgs).X, CType(e, System.Windows.Forms.MouseEventArgs).Y))
            If st.HitTest.ToString.ToUpper(Cl_En) = "COLUMN" OrElse st.HitTest.ToString.ToUpper(Cl_En) = "COLUMNPANEL" Then Exit Sub
            btnEditAdvImp_Click(sender, e)
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
        End Try
    End Sub


    Friend WithEvents chkTifftoPdf As DevExpress.XtraEditors.CheckEdit

    ''' <summary>
    ''' Fires on every change of the check state, including changes made in code. The Boolean is
    ''' written as a string value named TifftoPdf.
    ''' </summary>
    Private Sub chkTifftoPdf_CheckedChanged(sender As Object, e As EventArgs) Handles chkTifftoPdf.CheckedChanged
        Try
            Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True).SetValue("TifftoPdf", chkTifftoPdf.Checked)
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adding a user is refused in trial mode or when CONCKEY is empty. A missing value also counts
    ''' as empty, because VB compares Nothing as equal to "".
    ''' </summary>
    Private Sub btnConcNew_Click(sender As Object, e As EventArgs) Handles btnConcNew.Click
        Dim frmNewUser As FrmDVnewuser
        Try

            If blnTrail OrElse Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("CONCKEY") = "" Then
                XtraMessageBox.Show(Me, String.Format(Message("UL11"), vbCrLf), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Dim tmpdr As DataRow

            ' The edit handler passes 2 together with a user ID, so the first argument selects new
            ' or edit mode in the dialog.
            frmNewUser = New FrmDVnewuser(1, "", 1)
            frmNewUser.DvUserControl1.blnTrail = blnTrail

            If frmNewUser.ShowDialog() = DialogResult.OK Then


                ' The new row is copied into dsUsers so the bound grid shows it straight away.
                tmpdr = dsUsers.Tables("USER").NewRow()
                tmpdr("USERID") = frmNewUser.DvUserControl1.UserID
                tmpdr("USERNAME") = frmNewUser.DvUserControl1.UserName
                tmpdr("FULLNAME") = frmNewUser.DvUserControl1.FullName
                tmpdr("EMAIL") = frmNewUser.DvUserControl1.Email
                tmpdr("AUTHENTICATION") = frmNewUser.DvUserControl1.Authentication
                tmpdr("GROUPS") = frmNewUser.DvUserControl1.Groups
                tmpdr("ACTIVE") = frmNewUser.DvUserControl1.Active
                tmpdr("READONLYUSER") = frmNewUser.DvUserControl1.ReadOnlyUser
                dsUsers.Tables("USER").Rows.Add(tmpdr)

            End If

            ' Load_Users runs here and again in the Finally, so the list is refreshed even if the
            ' dialog or the row copy throws.
            Load_Users(UserType.ConcurrentUser)
            frmNewUser.Close()


        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.show_error Then MessageBox.Show(ex.ToString)
        Finally
            Load_Users(UserType.ConcurrentUser)
            If frmNewUser IsNot Nothing Then frmNewUser.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the user dialog in edit mode for the focused USERID. On OK, the edited fields are
    ''' written back to the focused grid row; USERID and AUTHENTICATION are not written. The list is
    ''' then reloaded from the database.
    ''' </summary>
    Private Sub btnConcEdit_Click(sender As Object, e As EventArgs) Handles btnConcEdit.Click
        Try

            If gvConcUser.SelectedRowsCount > 0 Then

                Dim frmNewUser As FrmDVnewuser
                frmNewUser = New FrmDVnewuser(2, CStr(gvConcUser.GetFocusedRowCellValue("USERID")), 1)
                frmNewUser.DvUserControl1.blnTrail = blnTrail
                frmNewUser.Text = My.Resources.Title_EditUser

                If frmNewUser.ShowDialog() = DialogResult.OK Then
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("USERNAME"), frmNewUser.DvUserControl1.UserName)
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("FULLNAME"), frmNewUser.DvUserControl1.FullName)
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("EMAIL"), frmNewUser.DvUserControl1.Email)
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("GROUPS"), frmNewUser.DvUserControl1.Groups)
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("ACTIVE"), frmNewUser.DvUserControl1.Active)
                    gvConcUser.SetFocusedRowCellValue(gvConcUser.Columns("READONLYUSER"), frmNewUser.DvUserControl1.ReadOnlyUser)

                End If
                Load_Users(UserType.ConcurrentUser)
            End If


        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If DVCommon.show_error Then MessageBox.Show(ex.ToString)
        Finally
            Load_Users(UserType.ConcurrentUser)
        End Try
    End Sub
    ''' <summary>
    ''' Refuses to delete UR0001 or the signed-in user (strUserId), and asks for confirmation with
    ''' No as the default button. Deletion runs the DELUSER procedure and removes the row from
    ''' dsUsers. If the user's LOGIN is '1' on a computer other than this one, the handler ends that
    ''' host's sessions on this database and sets LOGIN back to '0'.
    ''' </summary>
    Private Sub btnConcDelete_Click(sender As Object, e As EventArgs) Handles btnConcDelete.Click
        Try

            If gvConcUser.SelectedRowsCount > 0 Then

                If StrComp(gvConcUser.GetFocusedRowCellValue(gvConcUser.Columns("USERID")), "UR0001") = 0 Then
                    XtraMessageBox.Show(Me, Message("GU16"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                ElseIf StrComp(gvConcUser.GetFocusedRowCellValue(gvConcUser.Columns("USERID")), strUserId) = 0 Then
                    XtraMessageBox.Show(Me, Message("Z11"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If


                If XtraMessageBox.Show(Message("GU2") & vbCrLf & Message("GU3"), DVCommon.strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Dim strUID As String
                    strUID = gvConcUser.GetFocusedRowCellValue("USERID")
                    arrParam = New ArrayList
                    arrValue = New ArrayList

                    arrParam.Add("UID")
                    arrValue.Add(strUID)
                    objDB.storeProcedureNonQuery("DELUSER", arrParam, arrValue)


                    ' Select(...)(0) throws when the row is absent from the table, and the outer
                    ' Catch logs it. AcceptChanges keeps the deletion from remaining pending in
                    ' the DataSet.
                    dsUsers.Tables("USER").Select("USERID = '" & Replace(strUID, "'", "''") & "'")(0).Delete()
                    dsUsers.AcceptChanges()
                    Dim strThisComp, strSysComp As String
                    If objDB.cmdExecuteScalar("SELECT LOGIN FROM USERMASTER WHERE USERID='" & Replace(strUID, "'", "''") & "'", False) = "1" Then
                        strSysComp = CStr(objDB.cmdExecuteScalar("SELECT COMPUTERNAME FROM USERMASTER WHERE USERID='" & Replace(strUID, "'", "''") & "'", False))

                        strThisComp = My.Computer.Name.ToString

                        Try
                            ' The computer names are compared ignoring case. When the user is
                            ' logged in on this same computer, nothing is killed and LOGIN stays
                            ' unchanged.
                            If String.Compare(strThisComp, strSysComp, True) <> 0 Then
                                ' Builds one "KILL n; " per process on DB_ID(DBName) whose
                                ' HOSTNAME matches, then runs the batch. For example, SPIDs 53 and
                                ' 61 give "KILL 53; KILL 61; ". Errors in this block are ignored,
                                ' so the count label below still updates.
                                objDB.cmdExecuteNonQuery("DECLARE @SQL VARCHAR(8000) SELECT @SQL=COALESCE(@SQL,'')+'KILL '+CAST(SPID AS VARCHAR(10))+ '; ' FROM SYS.SYSPROCESSES WHERE DBID=DB_ID('" & Replace(DBName, "'", "''") & "') AND HOSTNAME='" & Replace(strSysComp, "'", "''") & "' EXEC(@SQL)  ", Nothing, Nothing, Nothing, Nothing)
                                objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET LOGIN='0' WHERE USERID='" & Replace(strUID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            End If

                        Catch ex As Exception

                        End Try
                    End If
                    lblConcUserCntAns.Text = gvConcUser.RowCount


                End If

            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both grids bind the same DefaultView, so setting its RowFilter for one tab also changes what
    ''' the other grid shows. Tables("User") finds the same table as "USER" because DataSet table
    ''' lookup ignores case when the name is unique.
    ''' </summary>
    Private Sub tpConcAllUser_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tpConcAllUser.SelectedPageChanged
        Try

            Select Case e.Page.Tag
                Case "Users"

                    dsUsers.Tables("USER").DefaultView.RowFilter = "AUTHENTICATION = 'Melranex' OR AUTHENTICATION = 'Active Dir'"

                    gdConcUser.DataSource = dsUsers.Tables("User").DefaultView
                    lblConcUserCntAns.Text = gvConcUser.RowCount

                Case "AD Users"

                    dsUsers.Tables("USER").DefaultView.RowFilter = "AUTHENTICATION = 'Active Dir'"

                    gdConcADUser.DataSource = dsUsers.Tables("User").DefaultView
                    lblConcADUserCntAns.Text = gvConcADUser.RowCount

            End Select

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Friend WithEvents gvAdvancedImport As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdConcUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConcUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gdConcADUser As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvConcADUser As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblConcUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcADUserCntAns As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblConcADUserCnt As DevExpress.XtraEditors.LabelControl
    ''' <summary>
    ''' Uses the same trial and CONCKEY guard as the add handler. It then refreshes the directory
    ''' state through ADGETDATA, and opens the directory user dialog only when ADEnable is True.
    ''' </summary>
    Private Sub btnConcActAdd_Click(sender As Object, e As EventArgs) Handles btnConcActAdd.Click
        Try
            If blnTrail OrElse Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("CONCKEY") = "" Then
                XtraMessageBox.Show(Me, String.Format(Message("UL11"), vbCrLf), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ADGETDATA()
            If ADEnable = False Then
                XtraMessageBox.Show(Me, Message("GU27"), DVCommon.strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim frm As FrmADUser
            frm = New FrmADUser(1)
            If frm.ShowDialog() = DialogResult.OK Then
                Load_Users(UserType.ConcurrentUser)
            End If
            frm.Dispose()
        Catch ex As Exception
            WriteLogServer(ex.ToString)

            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub btnGetRootCA_Click(sender As Object, e As EventArgs)

        Exit Sub

    End Sub

    ''' <summary>
    ''' Creates a job from the focused email-capture row through EMAILCAPTURE_CREATEJOBBYID, then
    ''' reloads the list.
    ''' </summary>
    Private Sub btnCopyJob_Click(sender As Object, e As EventArgs) Handles btnCopyJob.Click
        Dim blnTran As Boolean
        Try
            If gvEmailCapture.SelectedRowsCount > 0 Then
                If XtraMessageBox.Show(Me, String.Format(Message("EM32"), My.Resources.Workflow), DVCommon.strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = vbYes Then
                    ' In a single-line If, the statement after the colon is part of the Then
                    ' branch, so blnTran is True only when this handler opened the transaction.
                    ' The commit and the rollback therefore only touch a transaction that this
                    ' handler started.
                    If objDB.blnTran = False Then objDB.BeginTran() : blnTran = True

                    Dim arrParam As New ArrayList
                    Dim arrValue As New ArrayList
                    arrParam.Add("EMAILCAPTUREID")
                    arrValue.Add(gvEmailCapture.GetFocusedRowCellValue("EMAILCAPTUREID"))
                    objDB.storeProcedureNonQuery("EMAILCAPTURE_CREATEJOBBYID", arrParam, arrValue)

                    If blnTran And objDB.blnTran Then objDB.CommitTran()

                    arrParam = Nothing
                    arrValue = Nothing
                    getEmailCapture()

                End If
            End If
        Catch ex As Exception
            WriteLogError(DVCommon.LogLocation.Server, ex)
            If blnTran And objDB.blnTran Then objDB.RollbackTran()
        Finally
            ' Runs on every path, including after a rollback.
            optimizeMemory()
        End Try
    End Sub
End Class
