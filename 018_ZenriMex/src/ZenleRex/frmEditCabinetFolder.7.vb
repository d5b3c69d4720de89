' Keeps a checked list of nine rights (clboxRight) consistent and saves the form's changes.
' Checking a right checks and locks every lower one, and unchecking it clears it and every higher
' one up to index 7. The list is filled from the focused row of the rights grid gvRight, from a
' group's stored Y/N string, or cleared on the user tab. When the user edits it while a grid row
' is the target, the flags are written back into that row and blnSecurity is set. The flags
' blnClickUser and blnclbxRight, together with the grid's EnableAppearanceFocusedRow option,
' decide which of these sources the list follows. CmdApply_Click checks the name, then saves each
' changed section inside one transaction, in a fixed order.
Imports ZenriMex
#Region "Imports"

Imports System.IO
Imports System.IO.Path
Imports System.EventArgs
Imports System.ComponentModel
Imports FirebirdSql.Data.FirebirdClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

#End Region

Namespace Global.ZenleRex
Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"

    'Validation flags

#End Region

#Region "Designer(form)"

#End Region

#Region "Events"

    ''' <summary>
    ''' Treats items 0 to 8 as a ladder, where a checked item locks the ones below it. For example,
    ''' checking index 4 checks and disables items 0 to 3. Unchecking index 4 clears and re-enables
    ''' items 4 to 7 and re-enables items 0 to 3.
    ''' </summary>
    Private Sub clboxRight_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clboxRight.ItemCheck

        'Declare variables
        Dim i As Int16 'for loop counter
        Try

            ' Index 8 is checked, locked and released over items 0 to 7. Unlike the other indices,
            ' unchecking it does not uncheck anything; it only re-enables items 0 to 7, and only
            ' if item 7 was disabled.
            If e.Index = 8 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 7
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If Not clboxRight.Items(7).Enabled Then
                        For i = 0 To 7
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                End If

                ' When blnOwnerChange is off, a checked item 7 stays editable even after index 8
                ' has locked it.
                If Not blnOwnerChange Then
                    If clboxRight.Items(7).CheckState = CheckState.Checked Then
                        clboxRight.Items(7).Enabled = True 'to allow user to change this for other user
                    End If
                End If

            ElseIf e.Index = 7 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 6
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    ' The test always holds inside this Else. It clears only item 7 itself, so
                    ' item 8 is left as it was.
                    If e.State <> CheckState.Checked Then
                        clboxRight.Items(7).CheckState = CheckState.Unchecked
                        clboxRight.Items(7).Enabled = True
                        If Not clboxRight.Items(6).Enabled Then
                            For i = 0 To 6
                                clboxRight.Items(i).Enabled = True
                            Next
                        End If
                    End If
                End If

            ElseIf e.Index = 6 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 5
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 6 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    ' Items below the unchecked one are re-enabled only if the item just below was
                    ' locked. If it was already enabled, nothing was locked by this item.
                    If Not clboxRight.Items(5).Enabled Then
                        For i = 0 To 5
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                End If
            ElseIf e.Index = 5 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 4
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 5 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    If Not clboxRight.Items(4).Enabled Then
                        For i = 0 To 4
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                End If

            ElseIf e.Index = 4 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 3
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 4 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    If Not clboxRight.Items(3).Enabled Then
                        For i = 0 To 3
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                End If
            ElseIf e.Index = 3 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 2
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 3 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    If Not clboxRight.Items(2).Enabled Then
                        For i = 0 To 2
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                End If
            ElseIf e.Index = 2 Then
                If e.State = CheckState.Checked Then
                    For i = 0 To 1
                        clboxRight.Items(i).CheckState = CheckState.Checked
                        clboxRight.Items(i).Enabled = False
                    Next
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 2 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    If Not clboxRight.Items(1).Enabled Then
                        For i = 0 To 1
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If

                End If
            ElseIf e.Index = 1 Then
                If e.State = CheckState.Checked Then
                    clboxRight.Items(0).CheckState = CheckState.Checked
                    clboxRight.Items(0).Enabled = False
                Else
                    If e.State <> CheckState.Checked Then
                        For i = 1 To 7
                            clboxRight.Items(i).CheckState = CheckState.Unchecked
                            clboxRight.Items(i).Enabled = True
                        Next
                    End If
                    If Not clboxRight.Items(0).Enabled Then
                        clboxRight.Items(0).Enabled = True
                    End If
                End If
            ElseIf e.Index = 0 Then
                ' Only unchecking is handled for index 0. It clears and unlocks the whole list,
                ' item 8 included, so index 0 acts as a reset for every right.
                If e.State <> CheckState.Checked Then
                    For i = 0 To 8
                        clboxRight.Items(i).CheckState = CheckState.Unchecked
                        clboxRight.Items(i).Enabled = True
                    Next

                End If
            End If
            ' The focused row is written back only when a grid row is the target and the user
            ' entered the list while that held. Item i goes to column i + 4, so item 0 goes to
            ' column 4 and item 8 to column 12. Setting blnSecurity makes CmdApply_Click call
            ' UpdateSecurity.
            If gvRight.OptionsSelection.EnableAppearanceFocusedRow And blnclbxRight Then
                Dim rowitem As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
                For i = 0 To 8
                    rowitem(i + 4) = IIf(clboxRight.Items(i).CheckState = CheckState.Checked, "Y", "N")
                Next
                gdRight.DataSource = dsFileright.Tables(0)
                gdRight.Refresh()
                CmdApply.Enabled = True
                blnSecurity = True
            End If
            ' Runs after every change so that the dependent controls match the new check states.
            EnableDisableSetting()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Focusing the grid turns on row mode. Each list is set to index 0 and then to -1, which
    ''' leaves neither the user list nor the group list with a selection.
    ''' </summary>
    Private Sub gvRight_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gvRight.GotFocus
        Try
            blnClickUser = False
            gvRight.OptionsSelection.EnableAppearanceFocusedRow = True
            ilbxUser.SelectedIndex = 0
            ilbxUser.SelectedIndex = -1
            ilbxGroup.SelectedIndex = 0
            ilbxGroup.SelectedIndex = -1

        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' blnClickUser is set only when the user list has entries. It stops gvRight_FocusedRowChanged
    ''' from loading row flags over the list.
    ''' </summary>
    Private Sub ilbxUser_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ilbxUser.GotFocus
        Try
            If ilbxUser.ItemCount > 0 Then
                blnClickUser = True
            Else
                blnClickUser = False
            End If
            clboxRight.Items(0).CheckState = CheckState.Unchecked
            ' Turning off focused-row appearance makes clboxRight_ItemCheck stop writing check
            ' changes into the grid.
            gvRight.OptionsSelection.EnableAppearanceFocusedRow = False
            ' When blnRight is set, the security group cannot be edited.
            If blnRight Then
                grpSecurity.Enabled = False
            Else
                grpSecurity.Enabled = True
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' blnclbxRight is set only when the list is entered while a grid row is the target.
    ''' clboxRight_LostFocus clears it again, so grid write-back is limited to the time the list has
    ''' focus.
    ''' </summary>
    Private Sub clboxRight_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles clboxRight.Enter
        Try
            If gvRight.OptionsSelection.EnableAppearanceFocusedRow Then
                blnclbxRight = True
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    Private Sub clboxRight_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles clboxRight.LostFocus
        Try
            blnclbxRight = False
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    Private Sub ilbxGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            groupClick()
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A missing or empty row is ignored. The handler leaves before Try, so nothing is logged for
    ''' it.
    ''' </summary>
    Private Sub gvRight_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvRight.FocusedRowChanged
        Dim rowitem As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
        If rowitem Is Nothing OrElse rowitem.ItemArray.Length = 0 Then
            Exit Sub
        End If
        Try
            With rowitem
                ' While a user is being picked from ilbxUser, the grid row must not overwrite the
                ' list.
                If Not blnClickUser Then
                    Dim i As Int16
                    ' Loads columns 4 through the second-to-last column into items 0 onward. With
                    ' 14 columns this is columns 4 to 12 into items 0 to 8, and the last column is
                    ' skipped.
                    For i = 4 To .ItemArray.Length - 2 'first coloumn is for serial no. and column for useid
                        clboxRight.Items(i - 4).CheckState = IIf(.Item(i) = "Y", CheckState.Checked, CheckState.Unchecked)
                    Next
                End If
                EnableDisableSetting() 'enable disable controls for validation
            End With
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works like FocusedRowChanged, but it first clears blnClickUser, so a click always loads the
    ''' row. A click with no focused row throws inside Try and is logged.
    ''' </summary>
    Private Sub gvRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gvRight.Click
        Dim rowitem As DataRow = gvRight.GetDataRow(gvRight.FocusedRowHandle)
        Try
            blnClickUser = False 'for right popup 
            With rowitem
                Dim i As Int16
                For i = 4 To .ItemArray.Length - 2 'first coloumn is for serial no. & last column for user id
                    clboxRight.Items(i - 4).CheckState = IIf(.Item(i) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
                EnableDisableSetting() 'enable disable controls fro validation
            End With
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The page's TabIndex is used to choose the source: 0 clears every right and 1 loads the
    ''' selected group's rights.
    ''' </summary>
    Private Sub tabctrlUG_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlUG.SelectedPageChanged
        Try
            Select Case e.Page.TabIndex
                Case 0
                    Dim i As Int16
                    For i = 0 To 8
                        clboxRight.Items(i).CheckState = CheckState.Unchecked
                    Next
                Case 1
                    groupClick()
            End Select
            ' With nothing selected on the current tab, Add is disabled and the handler returns
            ' early. In that case EnableDisableSetting is not called and focused-row appearance is
            ' left as it was.
            If ((e.Page.TabIndex = 0) And ilbxUser.SelectedIndices.Count = 0) Or ((e.Page.TabIndex = 1) And ilbxGroup.SelectedIndices.Count = 0) Then
                cmdAdd.Enabled = False
                blnClickUser = False
                Exit Sub
            Else
                If blnRight Then
                    grpSecurity.Enabled = False
                    cmdAdd.Enabled = False
                Else
                    grpSecurity.Enabled = True
                    cmdAdd.Enabled = True
                End If
            End If
            EnableDisableSetting() 'enable disable controls for validation
            gvRight.OptionsSelection.EnableAppearanceFocusedRow = False
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads the selected group's record. Column 3 holds one Y or N per right, and character i sets
    ''' item i. For example, "YYNNNNNNN" checks items 0 and 1. A string shorter than nine characters
    ''' makes Substring throw; the exception is caught and logged.
    ''' </summary>
    Private Sub groupClick()
        Dim drRight As FbDataReader
        Try
            ' Single quotes in the group id are doubled before it is placed inside the quoted SQL
            ' literal.
            drRight = objDB.cmdExecuteReader("select * from groupmaster where groupid='" & Convert.ToString(ilbxGroup.SelectedValue).Replace("'", "''") & "'")
            If drRight.Read() Then
                Dim i As Int16
                For i = 0 To 8
                    clboxRight.Items(i).CheckState = CheckState.Unchecked
                    clboxRight.Items(i).CheckState = IIf(drRight.Item(3).ToString.Substring(i, 1) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
            End If
        Catch exp As Exception
            WriteLog(exp.ToString)
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        Finally
            ' drRight is not yet assigned if cmdExecuteReader throws, so the Nothing check guards
            ' the Close. The shared command on objDB is disposed in every case.
            If drRight IsNot Nothing Then drRight.Close()
            objDB.fbCmd.Dispose()
        End Try
    End Sub

#End Region

#Region "Buttons"
    ''' <summary>
    ''' Runs in order: validate the path and name, open a transaction if none is open, apply each
    ''' changed section subject to rights, commit or roll back, then refresh the profile display.
    ''' Every Exit Sub inside Try still passes through Finally, which restores the cursor.
    ''' </summary>
    Private Sub CmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdApply.Click
        Dim bTran As Boolean
        Dim wait As WaitDialogForm
        Dim blnRightStatus As Boolean = True
        Try
            Dim blnStatus As Boolean
            ' The new path is lblLoc.Text up to its last backslash, plus "\" and the new name. For
            ' example, "Root\Docs\Old" and the name "New" give "Root\Docs\New". If the path is
            ' longer than 250 characters, saving stops. A label with no backslash makes Substring
            ' throw, which the catch block logs.
            If (lblLoc.Text.Substring(0, lblLoc.Text.LastIndexOf("\")) + "\" + txtName.Text).Length > 250 Then
                XtraMessageBox.Show(objMain, Message("A99"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The item must still exist. The message shown depends on whether drwr is "DR".
            If Not IsFileFolderExist(strFileFolderID) Then
                If drwr = "DR" Then
                    XtraMessageBox.Show(Message("A168"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show(Message("A105"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Exit Sub
            Else
                ' Any of the characters \ / : * ? < > | or a double quote rejects the name.
                If Checkstring(txtName.Text.Trim, "\/:*?<>|" & Chr(34)) Then
                    XtraMessageBox.Show(Message("A62") & vbCrLf & "\/:*?<>| ", strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Focus()
                    blnClose = True  ' Form disposal flag handling during lost focus event of txtName
                    Exit Sub
                ElseIf txtName.Text.Trim = "" Or txtName.Text.Trim.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A98"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Text = drObj.Item("Name")
                    blnClose = True  ' Form disposal flag handling during lost focus event of txtName
                    Exit Sub
                ElseIf txtName.Text.Trim.Length > 150 Then
                    XtraMessageBox.Show(Message("A86"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtName.Text = txtName.Text.ToString.Substring(0, 150)
                End If
                ' All trailing dots are removed, so "Report.." becomes "Report".
                If txtName.Text.Trim.EndsWith(".") Then
                    txtName.Text = Trim(txtName.Text.TrimEnd("."))
                End If
                ' bTran records that this method opened the transaction. Only then does it commit
                ' or roll back here, and an outer transaction is left to its owner.
                If Not objDB.blnTran Then
                    objDB.BeginTran()
                    bTran = True
                End If
                '********** Create Wait Dialog *********
                wait = New WaitDialogForm("", Message("A212"), New System.Drawing.Size(430, 80))
                blnStatus = True
                ' Sections are applied in the order General, Profile, Security, Audit trail,
                ' Column chooser. Each runs only if its flag is set and every earlier section
                ' returned True.
                If blnGeneral Or blnProfile Or blnSecurity Or blnAudittrail Or blnColoumnChoser Then
                    If blnGeneral Then
                        ' General may be saved with write right or by the version owner. A failed
                        ' UpdateGeneral rolls back and exits at once.
                        If FileFolderRight(Me.strFileFolderID, RIGHT.FWRITE, Nothing) OrElse strVersionOwner.Trim = strUserId.Trim Then
                            blnStatus = UpdateGeneral()
                            If Not blnStatus Then
                                If bTran Then objDB.RollbackTran()
                                blnClose = True ' Form disposal flag handling during lost focus event of txtName
                                '**** Close Wait dialog
                                wait.Close()
                                Exit Sub
                            End If
                        Else
                            ' Missing rights are collected in blnRightStatus so that one A49
                            ' message is shown after all sections, instead of one per section.
                            blnRightStatus = False
                        End If
                    End If
                    If blnProfile And blnStatus = True Then
                        ' An id starting with "FD" needs change-profile right, and one starting
                        ' with "FL" needs write right. Without it the profile is skipped without
                        ' setting blnRightStatus, so no message is shown.
                        If (FileFolderRight(Me.strFileFolderID.ToString, RIGHT.FCHANGEPROFILE, Nothing) AndAlso Me.strFileFolderID.StartsWith("FD")) OrElse (FileFolderRight(Me.strFileFolderID.ToString, RIGHT.FWRITE, Nothing) AndAlso Me.strFileFolderID.StartsWith("FL")) Then
                            blnStatus = UpdateProfile()
                        End If
                    End If
                    If blnSecurity And blnStatus = True Then
                        blnStatus = UpdateSecurity()
                    End If
                    If blnAudittrail And blnStatus = True Then
                        If FileFolderRight(strFileFolderID, RIGHT.FWRITE, Nothing) Then
                            blnStatus = UpdateAudittrail()
                        Else
                            blnRightStatus = False
                        End If
                    End If
                    If blnColoumnChoser And blnStatus = True Then
                        ' The result of UpdateColoumnChoser is not checked, so it cannot stop the
                        ' save.
                        UpdateColoumnChoser()
                    End If
                End If
                If Not blnRightStatus Then
                    blnRightStatus = True
                    XtraMessageBox.Show(Message("A49"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                ' The transaction outcome is decided by blnRollback, not by blnStatus. A section
                ' that returns False after General still reaches CommitTran unless blnRollback is
                ' set.
                If bTran Then
                    If blnRollback Then
                        objDB.RollbackTran()
                    Else
                        objDB.CommitTran()
                    End If
                End If
                ' For an id starting with "FL", the profile is reshown unless lblVersion.Tag is
                ' "1" or the form was opened from the viewer.
                If strFileFolderID.Substring(0, 2) = "FL" Then
                    If lblVersion.Tag <> "1" Then
                        If Not blnfromviewer Then ShowProfile(strFileFolderID, drObj.Item("Path"), True)
                    End If
                End If
                If blnfromviewer Then
                    ' From the viewer, the profile is refreshed only when the main grid's focused
                    ' row ID is still this item.
                    If Convert.ToString(objMain.gvActiveView.GetFocusedRowCellValue(objMain.gvActiveView.Columns("ID"))) = strFileFolderID Then
                        ShowProfile(strFileFolderID, drObj.Item("Path"), True)
                    End If
                End If
                CmdApply.Enabled = False
                ' Clearing blnClose after a successful save lets txtName's lost-focus handling
                ' close the form normally.
                blnClose = False  ' Form disposal flag handling during lost focus event of txtName
                '**** Close Wait dialog
                wait.Close()
                Me.Focus()
            End If
        Catch exp As Exception
            ' The rollback runs only when this method opened the transaction. The wait dialog may
            ' not exist yet if the error came before it was created, hence the Nothing check.
            If bTran Then
                objDB.RollbackTran()
            End If
            WriteLog(exp.ToString)
            ' Close Wait dialog
            If Not wait Is Nothing Then
                wait.Close()
            End If
            If Show_Error Then
                MessageBox.Show(exp.ToString)
            End If
        Finally
            DefaultCursorSB()
        End Try
    End Sub

#End Region

End Class
End Namespace
