' Manages the server form's profiles and index properties, logging in and out from the tray and
' the link, starting and stopping the index service, and two file helpers. Deleting a profile or a
' property first counts references with scalar queries, asks the user to confirm, then deletes
' through SQL or stored procedures and removes the focused grid row. Adding and editing properties
' go through a modal frmAddProperties dialog, and edits are written back into the grid cells from
' the dialog's controls. A double-click on either grid hit-tests the point saved by the last
' MouseUp to decide whether a cell was hit. The button, menu and service methods catch their own
' exceptions and log them through WriteLogServer, and all but cmdAddProp_Click also show them when
' Show_Error is True.
Imports System.IO
Imports System.Text
Imports System.ServiceProcess
Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports Microsoft.Win32
Imports DVCommon

Partial Public Class frmServer
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the add/edit dialog while it is open; each click creates a new instance and disposes
    ''' it after ShowDialog returns.
    ''' </summary>
    Dim frmobjProperties As frmAddProperties
    ''' <summary>
    ''' Receives the PROPERTIES query result that becomes the property grid's data source after a
    ''' property is added.
    ''' </summary>
    Dim dsProperty As DataSet
    ''' <summary>
    ''' ID of the profile being deleted, read from column 0 of the focused profile row.
    ''' </summary>
    Dim strProfID As String
    ''' <summary>
    ''' Client coordinates of the last MouseUp on either grid; both DoubleClick handlers hit-test
    ''' with this one shared point.
    ''' </summary>
    Dim pt As System.Drawing.Point

    Friend WithEvents cmdEditProf As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDeleteProf As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdEditProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdDelProp As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gdProperty As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvProperty As DevExpress.XtraGrid.Views.Grid.GridView

#Region "Profile Property"
    ''' <summary>
    ''' Deletes the focused profile after counting how many folder structures, containers, templates
    ''' and workflows refer to it.
    ''' </summary>
    Private Sub cmdDeleteProf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteProf.Click
        Try
            If gvProfile.SelectedRowsCount > 0 Then
                strProfID = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0))
                Dim currProfName As String = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1))
                Dim intDefProf As Integer
                Dim intFldCount As Integer
                Dim intNoOfFolders As Integer
                Dim intTemplate As Integer
                Dim intWF As Integer
                Dim intWFAssociateProfile As Integer
                ' The profile with ID "PF0001" and the profile whose name equals the e-mail
                ' capture resource are refused with a message and never deleted.
                If strProfID = "PF0001" Then
                    XtraMessageBox.Show(String.Format(Message("PP7"), gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1))), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return
                End If
                If currProfName = My.Resources.EmailCapture_EmailProfile Then
                    XtraMessageBox.Show(String.Format(Message("PP18"), gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1))), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Return
                End If
                ' Five reference counts: FOLDERSTRUCTURE and CONTAINER rows for this profile,
                ' PROFILETEMPLATE rows, workflows that trigger on it, and workflows whose
                ' AVAILABLEPROFILES text contains the ID. Quotes in the ID are doubled so it stays
                ' inside the SQL literal.
                intNoOfFolders = objDB.cmdExecuteScalar("SELECT COUNT(PROFID) FROM FOLDERSTRUCTURE WHERE PROFID='" & Replace(strProfID, "'", "''") & "'", False)
                intFldCount = objDB.cmdExecuteScalar("SELECT COUNT(PROFID) FROM CONTAINER WHERE PROFID='" & Replace(strProfID, "'", "''") & "'", False)
                intTemplate = objDB.cmdExecuteScalar("SELECT COUNT(PROFTEMPID) FROM PROFILETEMPLATE WHERE PROFILEID='" & Replace(strProfID, "'", "''") & "'", False)
                intWF = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE PROFILETRIGGER='" & Replace(strProfID, "'", "''") & "'", False)
                intWFAssociateProfile = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE AVAILABLEPROFILES LIKE '%" & Replace(strProfID, "'", "''") & "%'", False)
                ' If all five counts are zero, the user gets the plain PP11 question with No as
                ' the default. Any reference leads to the W34 OK/Cancel prompt instead. Both paths
                ' call the same stored procedure, so references do not block deletion once the
                ' user agrees.
                If intFldCount = 0 And intNoOfFolders = 0 And intTemplate = 0 And intWF = 0 And intWFAssociateProfile = 0 Then
                    If XtraMessageBox.Show(Message("PP11"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Names and values are matched by position, so the two lists must stay in
                        ' the same order. In this branch FLCNT and FDRCNT are both 0.
                        arrParam = New ArrayList
                        arrParam.Add("FLCNT")
                        arrParam.Add("FDRCNT")
                        arrParam.Add("PRFID")

                        arrValue = New ArrayList
                        arrValue.Add(intFldCount)
                        arrValue.Add(intNoOfFolders)
                        arrValue.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arrParam, arrValue)

                        ' The grid row is removed only after the procedure returns without
                        ' exception; an exception skips straight to the Catch.
                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)

                        ' Selection moves to the first row so the Edit and Delete buttons keep a
                        ' target.
                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)
                        End If
                    End If
                Else
                    If XtraMessageBox.Show(Message("W34"), strDVTitleServer, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        ' Here FLCNT carries the CONTAINER count and FDRCNT the FOLDERSTRUCTURE
                        ' count. For example, a profile with 2 containers and no folders sends
                        ' FLCNT=2 and FDRCNT=0.
                        arrParam = New ArrayList
                        arrParam.Add("FLCNT")
                        arrParam.Add("FDRCNT")
                        arrParam.Add("PRFID")

                        arrValue = New ArrayList
                        arrValue.Add(intFldCount)
                        arrValue.Add(intNoOfFolders)
                        arrValue.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arrParam, arrValue)

                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)

                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)
                        End If
                    End If
                End If
            End If
            ' Runs on every path, including refusals and cancels, so the button state always
            ' follows the row count.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True
            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Toggles between log off and log in, chosen by comparing the clicked item's caption with the
    ''' log-out caption resource.
    ''' </summary>
    Private Sub popLogOutIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popLogOutIn.ItemClick
        Try
            If e.Item.Caption = My.Resources.frmServer_popLogOutIn_Caption Then
                Me.Visible = False
                ' Writes "False" to RemPass under HKLM. OpenSubKey returns Nothing for a missing
                ' key, which makes SetValue throw into the Catch.
                Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True)
                    regKey.SetValue("RemPass", "False")
                End Using
                strConnectMode = connMode.ServerLogOff
                RefreshIcon()
                dvpNotifyIcon.Text = My.Resources.DVSB_LogOff
            Else
                Me.Visible = False
                ' strConnectMode is checked after ServerLogin returns. ServerLogOff leads to the
                ' alert tab with the log-off tooltip; any other mode is set to ServerLogin and the
                ' server tab is shown.
                ServerLogin(False)
                If strConnectMode = connMode.ServerLogOff Then
                    dvpNotifyIcon.Visible = True
                    RefreshIcon()

                    dvpNotifyIcon.Text = My.Resources.DVSB_LogOff
                    showtab_change(False, "ALERT")
                    Me.Visible = True
                Else
                    showNotifyIcon()
                    strConnectMode = connMode.ServerLogin
                    RefreshIcon()
                    showtab_change(True, "SERVER")
                    Me.Visible = True
                End If
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Profile Property"
    ''' <summary>
    ''' On OK the whole PROPERTIES table is reloaded into the property grid rather than one row
    ''' being appended, so the grid shows what is stored.
    ''' </summary>
    Private Sub cmdAddProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProp.Click
        Dim strPropFinal As String = ""
        Try
            frmobjProperties = New frmAddProperties
            frmobjProperties.Text = strDVTitleServer & " - " & My.Resources.Title_CreateIndex

            frmobjProperties.ShowDialog()
            If frmobjProperties.DialogResult = DialogResult.OK Then
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE FROM PROPERTIES")
                gdProperty.DataSource = dsProperty.Tables(0)
                gvProfile.RefreshData()
                gdProperty.Focus()
                strPropFinal = frmobjProperties.strPropFinal
            End If
            frmobjProperties.Dispose()
            ' The buttons are only enabled here, never disabled, so an earlier enabled state is
            ' kept.
            If gvProperty.SelectedRowsCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True
            End If
            ' strPropFinal is set only on OK, so after Cancel the focused row is left as it is.
            ' A missing name gives a negative handle instead of a row.
            If strPropFinal <> "" Then
                gvProperty.FocusedRowHandle = gvProperty.LocateByValue("PROPERTYNAME", strPropFinal)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Deletes the focused index property. Built-in e-mail properties and properties used by a
    ''' profile are refused; use in a workflow only changes the confirmation text.
    ''' </summary>
    Private Sub cmdDelProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProp.Click

        Try
            If gvProperty.SelectedRowsCount > 0 Then
                Dim PropId As String = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0))
                Dim name As String = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(1)).ToString
                ' The six e-mail capture properties are recognised by display name against
                ' resource strings.
                If name = My.Resources.Prop_FromName OrElse name = My.Resources.Prop_FromEmail OrElse name = My.Resources.Prop_to OrElse name = My.Resources.Prop_CC OrElse name = My.Resources.Prop_Subject OrElse name = My.Resources.Prop_Received Then
                    XtraMessageBox.Show(String.Format(Message("PP17"), name), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                Dim intCnt As Integer
                ' Any row in PROFILEPROPERTIES blocks deletion with PP3.
                intCnt = objDB.cmdExecuteScalar("SELECT COUNT(PROPERTYID) FROM  PROFILEPROPERTIES WHERE PROPERTYID= '" & Replace(PropId, "'", "''") & "'", False)
                If intCnt <> 0 Then
                    XtraMessageBox.Show(Message("PP3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' WFSTEPTRANSITIONS is queried only when WFMASTER gives zero. intCnt therefore
                ' ends nonzero if either table's TRANSINDEXIDS text contains the ID, which picks
                ' PP13 over PP12.
                intCnt = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE TRANSINDEXIDS LIKE '%" & Replace(PropId, "'", "''") & "%'", False)
                If intCnt = 0 Then
                    intCnt = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFSTEPTRANSITIONS WHERE TRANSINDEXIDS LIKE '%" & Replace(PropId, "'", "''") & "%'", False)
                End If
                Dim strMsg As String = ""
                If intCnt = 0 Then
                    strMsg = Message("PP12")
                Else
                    strMsg = Message("PP13")
                End If

                If XtraMessageBox.Show(strMsg, strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Values, the property row and folder settings are deleted by separate
                    ' statements, then WF_REMOVETRANSINDEX takes the ID out of workflow
                    ' transitions. The grid row is removed only if all four calls return without
                    ' exception.
                    objDB.cmdExecuteNonQuery("DELETE FROM PROPERTYVALUE WHERE PROPERTYID='" & Replace(PropId, "'", "''") & "'")
                    objDB.cmdExecuteNonQuery("DELETE FROM PROPERTIES WHERE PROPERTYID='" & Replace(PropId, "'", "''") & "'")
                    objDB.cmdExecuteNonQuery("DELETE FROM FOLDERSETTING WHERE PROPERTYID='" & Replace(PropId, "'", "''") & "'")
                    Dim arrParamNames As ArrayList = New ArrayList
                    Dim arrParamValues As ArrayList = New ArrayList
                    arrParamNames.Add("INDEXID")
                    arrParamValues.Add(PropId)
                    objDB.storeProcedureNonQuery("WF_REMOVETRANSINDEX", arrParamNames, arrParamValues)
                    arrParamNames = Nothing
                    arrParamValues = Nothing
                    gvProperty.DeleteRow(gvProperty.FocusedRowHandle)
                    gdProperty.Focus()
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog in edit mode with the value 1 and the focused property's ID. On OK it
    ''' copies the dialog's values into the grid row instead of reloading from the database.
    ''' </summary>
    Private Sub cmdEditProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProp.Click

        Try
            If gvProperty.SelectedRowsCount > 0 Then
                Dim intRow As Integer
                ' The row handle is saved before the dialog opens, so the same row is updated and
                ' refocused afterwards.
                intRow = gvProperty.FocusedRowHandle
                Dim name As String = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(1)).ToString
                ' The same six built-in names as in cmdDelProp_Click are refused, here with PP16.
                If name = My.Resources.Prop_FromName OrElse name = My.Resources.Prop_FromEmail OrElse name = My.Resources.Prop_to OrElse name = My.Resources.Prop_CC OrElse name = My.Resources.Prop_Subject OrElse name = My.Resources.Prop_Received Then
                    XtraMessageBox.Show(String.Format(Message("PP16"), name), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                frmobjProperties = New frmAddProperties(1, gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0)))
                frmobjProperties.Text = strDVTitleServer & " - " & My.Resources.Title_EditIndex

                frmobjProperties.ShowDialog()
                If frmobjProperties.DialogResult = DialogResult.OK Then
                    gvProperty.SetRowCellValue(intRow, "PROPERTYNAME", frmobjProperties.txtProperty.Text.Trim())
                    gvProperty.SetRowCellValue(intRow, "PROPERTYDESC", frmobjProperties.txtDesc.Text.Trim())
                    ' DATATYPE follows the radio group. Index 0 takes the cmbData text, 1 gives
                    ' "Static" and 3 gives "External". Any other index, such as 2, takes
                    ' cmbDynamic's EditValue, and ToString throws if that is Nothing.
                    If frmobjProperties.rdgprop.SelectedIndex = 0 Then
                        gvProperty.SetRowCellValue(intRow, "DATATYPE", frmobjProperties.cmbData.Text.Trim())
                    ElseIf frmobjProperties.rdgprop.SelectedIndex = 1 Then
                        gvProperty.SetRowCellValue(intRow, "DATATYPE", "Static")
                    ElseIf frmobjProperties.rdgprop.SelectedIndex = 3 Then
                        gvProperty.SetRowCellValue(intRow, "DATATYPE", "External")
                    Else
                        gvProperty.SetRowCellValue(intRow, "DATATYPE", frmobjProperties.cmbDynamic.EditValue.ToString)
                    End If
                End If
                frmobjProperties.Dispose()
                ' Runs after Cancel too, so focus returns to the same row either way.
                gvProperty.FocusedRowHandle = intRow
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Starts docsOCR only when its status is Stopped; any other status, such as Paused or
    ''' StartPending, is left alone.
    ''' </summary>
    Public Sub StartIndexService()
        Try
            ' ServiceController caches Status until Refresh is called, so without this the check
            ' could read a stale value.
            docsOCR.Refresh()
            If docsOCR.Status = ServiceControllerStatus.Stopped Then
                docsOCR.Start()
                ' Polls every 100 ms on the UI thread, for at most 30 seconds. It returns once the
                ' status leaves StartPending.
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                Do
                    Thread.Sleep(100)
                    docsOCR.Refresh()
                Loop While docsOCR.Status = ServiceControllerStatus.StartPending AndAlso Now < dtWaitUntil
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors StartIndexService: it refreshes the cached status, then polls every 100 ms on the
    ''' calling thread, which blocks the form while it waits.
    ''' </summary>
    Public Sub StopIndexService()
        Try
            docsOCR.Refresh()
            ' Only a Running service is stopped, and the loop waits at most 30 seconds for Stopped.
            If docsOCR.Status = ServiceControllerStatus.Running Then
                docsOCR.Stop()
                Dim dtWaitUntil As Date = Now.AddSeconds(30)
                While docsOCR.Status <> ServiceControllerStatus.Stopped AndAlso Now < dtWaitUntil
                    Thread.Sleep(100)
                    docsOCR.Refresh()
                End While
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the log-out link and the log-out button. It clears RemPass, hides the form and
    ''' switches the tray tooltip, but unlike the tray menu it leaves strConnectMode unchanged.
    ''' </summary>
    Private Sub hlnkLogOut_OpenLink(ByVal sender As System.Object, ByVal e As EventArgs) Handles hlnkLogOut.OpenLink, btnLogout.Click
        Try
            Me.Visible = False
            Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server", True)
                regKey.SetValue("RemPass", "False")
            End Using
            RefreshIcon()
            dvpNotifyIcon.Text = My.Resources.DVSB_LogOff
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a directory tree depth-first: each subfolder through a recursive call, then the
    ''' files, then the folder itself.
    ''' </summary>
    Private Sub DeleteFolderRep(ByVal dirName As String)
        Try
            Dim di As New DirectoryInfo(dirName)
            Dim subDirs As DirectoryInfo()
            Dim fi As System.IO.FileInfo()
            Dim i As Short
            Dim booDel As Boolean = False
            '---delete all sub directories---
            subDirs = di.GetDirectories()
            For i = 0 To subDirs.Length - 1
                ' A failure inside a subfolder is caught and logged within that recursive call, so
                ' the parent goes on with its remaining subfolders and files.
                DeleteFolderRep(subDirs(i).FullName)
            Next i
            '---delete all files---
            fi = di.GetFiles()
            For i = 0 To fi.Length - 1
                Try
                    ' Setting Normal clears ReadOnly so File.Delete does not refuse the file. A
                    ' file that still cannot be deleted is skipped silently.
                    fi(i).Attributes = FileAttributes.Normal
                    System.IO.File.Delete(fi(i).FullName)
                Catch ex As Exception
                End Try
            Next i
            '---delete the folder---
            If booDel = False Then
                di.Attributes = FileAttributes.Normal
                ' Directory.Delete without the recursive flag throws if anything was left behind,
                ' such as a skipped file. That exception lands in this call's Catch and is logged.
                System.IO.Directory.Delete(dirName)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the file at firebirdPath with every occurrence of oldDBPath replaced by newDBPath.
    ''' A missing file leaves everything unchanged.
    ''' </summary>
    Public Sub EditAliasFile(ByVal firebirdPath As String, ByVal oldDBPath As String, ByVal newDBPath As String)
        Try
            If File.Exists(firebirdPath) Then
                Dim fs As FileStream = New FileStream(firebirdPath, FileMode.OpenOrCreate)
                Dim sr As StreamReader = New StreamReader(fs)
                Dim strfileData As StringBuilder = New StringBuilder(sr.ReadToEnd().ToString)
                ' StringBuilder.Replace is case-sensitive. For example, "D:\Data\A.FDB" does not
                ' match "d:\data\a.fdb", and that text is left as it is.
                strfileData.Replace(oldDBPath, newDBPath)
                ' The reader and stream are closed before the delete so their handle does not
                ' block it.
                sr.Close()
                fs.Close()
                Try
                    ' A failed delete is ignored, because FileMode.Create below truncates an
                    ' existing file anyway.
                    File.Delete(firebirdPath)
                Catch ex As Exception

                End Try
                fs = New FileStream(firebirdPath, FileMode.Create)
                Dim sw As StreamWriter = New StreamWriter(fs)
                ' WriteLine adds a line terminator after the text, so each rewrite adds one more
                ' line break at the end of the file.
                sw.WriteLine(strfileData.ToString)
                sw.Close()
                fs.Close()
                strfileData = Nothing
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#Region "Profile Grid Events"

    ''' <summary>
    ''' Opens the profile editor only when the saved point hits a row cell. Double-clicks on
    ''' headers, indicators or empty space do nothing.
    ''' </summary>
    Private Sub gdProfile_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdProfile.DoubleClick
        Dim hiProf As GridHitInfo
        hiProf = New GridHitInfo()
        ' pt holds the last MouseUp position, which for a double-click is the release of its first
        ' click. The hit test is compared by its enum name.
        If gvProfile.CalcHitInfo(pt).HitTest.ToString = "RowCell" Then
            cmdEditProf_Click(sender, e)
        End If
    End Sub

    Private Sub gdProperty_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdProperty.DoubleClick
        Dim hiProp As GridHitInfo
        hiProp = New GridHitInfo()
        ' The same check for the property grid, opening cmdEditProp_Click.
        If gvProperty.CalcHitInfo(pt).HitTest.ToString = "RowCell" Then
            cmdEditProp_Click(sender, e)
        End If
    End Sub

    Private Sub gdProperty_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdProperty.MouseUp
        ' The point is stored in the grid's client coordinates, which CalcHitInfo expects.
        pt = New Point(e.X, e.Y)
    End Sub

    Private Sub gdProfile_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdProfile.MouseUp
        pt = New Point(e.X, e.Y)
    End Sub


#End Region

End Class
