Imports ZenriMex
Imports FirebirdSql.Data.FirebirdClient

Namespace Global.ZenleRex
Partial Public Class frmNewCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

#End Region

#Region "Grid Save Functions"

    Private Sub gvRight_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvRight.FocusedRowChanged
        Dim drowSecurity As DataRow
        drowSecurity = gvRight.GetDataRow(gvRight.FocusedRowHandle)

        If drowSecurity Is Nothing OrElse drowSecurity.ItemArray.Length() = 0 Then Exit Sub

        Try
            If blnClickUser = False Then
                ' Columns 0 to 3 and the last column are not rights. Column i drives checklist
                ' item i - 4, so a 14-column row fills items 0 to 8.
                For i As Int16 = 4 To drowSecurity.ItemArray.Length() - 2
                    clboxRight.Items(i - 4).CheckState = IIf(drowSecurity(i) = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
            End If
            ' The DBNull test keeps a row with no user id from being compared with strUserId.
            If Not drowSecurity("UserId") Is DBNull.Value Then


                ' Rows for strUserId or for group "GR01" lock the security settings. Any other row
                ' unlocks them.
                If drowSecurity("UserId") = strUserId Then GoTo enablefalse
            End If
            If drowSecurity("GroupId") = "GR01" Then GoTo enablefalse

            grpSecurity.Enabled = True
            Exit Sub

enablefalse:
            grpSecurity.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub gvRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvRight.Click

        Dim drowSecurity As DataRow
        drowSecurity = gvRight.GetDataRow(gvRight.FocusedRowHandle)

        Try
            blnClickUser = False
            If drowSecurity.ItemArray.Length() = 0 Then Exit Sub
            ' This uses the same column-to-item mapping as the focused-row handler, but here it
            ' runs even when blnClickUser is set.
            For i As Int16 = 4 To drowSecurity.ItemArray.Length() - 2
                clboxRight.Items(i - 4).CheckState = IIf(drowSecurity(i) = "Y", CheckState.Checked, CheckState.Unchecked)
            Next
            If Not drowSecurity("UserId") Is DBNull.Value Then


                If drowSecurity("UserId") = strUserId Then GoTo enablefalse
            End If
            If drowSecurity("GroupId") = "GR01" Then GoTo enablefalse

            grpSecurity.Enabled = True
            Exit Sub

enablefalse:
            grpSecurity.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try


    End Sub

    Private Sub tabctrlUG_SelectedPageChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlUG.SelectedPageChanged
        Try
            blnClickUser = False
            ' Tab 0 clears all nine rights items. Tab 1 hands over to groupClick.
            Select Case e.Page.TabIndex
                Case 0
                    For i As Int16 = 0 To 8
                        clboxRight.Items(i).CheckState = CheckState.Unchecked
                    Next
                Case 1
                    groupClick()
            End Select
            ' Add is offered only when the list on the current tab has a selection. A disabled
            ' rights list also switches off Add and Remove, and EnableDisableSetting runs on both
            ' paths.
            If (e.Page.TabIndex = 0 And ilbxUser.SelectedIndices.Count = 0) Or (e.Page.TabIndex = 1 And ilbxGroup.SelectedIndices.Count = 0) Then
                cmdAdd.Enabled = False
                EnableDisableSetting()
                Exit Sub
            Else
                cmdAdd.Enabled = True
                If clboxRight.Enabled = False Then
                    cmdAdd.Enabled = False
                    cmdRemove.Enabled = False
                End If
                EnableDisableSetting()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

#Region "Audit Trail"

    ''' <summary>
    ''' Builds 18 flags in a fixed order, "1" for checked and "0" for not, joined by "-" with no
    ''' trailing dash. The position is the only key to which event a flag stands for, so inserting,
    ''' removing or reordering a line changes the meaning of every string built this way. With only
    ''' Add and Audit checked, the result is "1-" followed by sixteen "0-" and a final "1", which is
    ''' 35 characters. On an exception the function returns Nothing.
    ''' </summary>
    Private Function getAuditflags() As String
        Dim strAudit As String
        Try

            If chkAdd.Checked = True Then strAudit = "1-" Else strAudit = "0-"
            If chkChangedOwner.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkCheckedin.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkCheckedout.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkCopy.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkMove.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkMoved2Trash.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkPerDeleted.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkProfile.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkRename.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkRestore.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkRoute.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkScanned.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkSecurity.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkVersion.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkView.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If chkSubsettings.Checked = True Then strAudit += "1-" Else strAudit += "0-"
            If ChkAudit.Checked = True Then strAudit += "1" Else strAudit += "0"
            Return strAudit

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

#End Region

#Region "Profile"

    ''' <summary>
    ''' The columns must exist before ProfileData can fill and tick rows, so the order of these two
    ''' calls matters.
    ''' </summary>
    Private Sub LoadProfile()
        Try
            CreateProfileTable()
            ProfileData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' dtProfile must already be a DataTable when this runs. The Add and Default check editors
    ''' store the strings "1" and "0", and a null value shows as unchecked.
    ''' </summary>
    Private Sub CreateProfileTable()

        Try
            Dim dtcolChk(5) As DataColumn
            dtcolChk(0) = New DataColumn("Add", Type.GetType("System.String"))
            dtcolChk(1) = New DataColumn("ProfileID", Type.GetType("System.String"))
            dtcolChk(2) = New DataColumn("Profile Name", Type.GetType("System.String"))
            dtcolChk(3) = New DataColumn("Description", Type.GetType("System.String"))
            dtcolChk(4) = New DataColumn("Default", Type.GetType("System.String"))

            dtProfile.Columns.AddRange(dtcolChk)
            gdProfile.DataSource = dtProfile
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("Add").ColumnEdit = rpiChkReq
            gvProfile.Columns("Default").VisibleIndex = 4

            'Create Repository of DefaultProfile 
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = DevExpress.XtraEditors.Controls.StyleIndeterminate.Unchecked
            rpiDefault.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("Default").ColumnEdit = rpiDefault
            ' ProfileID is hidden but kept in the table because saving and matching against
            ' FOLDERPROFILE read it.
            gvProfile.Columns("ProfileID").VisibleIndex = -1
            gvProfile.Columns("Profile Name").Caption = "Profile"
            gvProfile.Columns("Description").Caption = "Description"
            gvProfile.Columns("Add").Width = 40
            gvProfile.Columns("Profile Name").Width = 100
            gvProfile.Columns("Description").Width = 200
            gvProfile.Columns("Default").Width = 55

            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Default").OptionsColumn.AllowEdit = True
            gvProfile.Columns("Add").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns("Add").SortOrder = 0
            gvProfile.Columns("Default").SortOrder = 0
            gvProfile.OptionsCustomization.AllowGroup = False
            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False

            gvProfile.Columns("Profile Name").OptionsColumn.AllowFocus = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Profile Name").OptionsColumn.AllowMove = False
            gvProfile.Columns("Description").OptionsColumn.AllowEdit = False
            gvProfile.Columns("Add").OptionsColumn.AllowMove = False
            gvProfile.Columns("Default").OptionsColumn.AllowMove = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub ProfileData()
        Dim drReader As FbDataReader
        Try
            drReader = objDB.cmdExecuteReader("Select profileid,profilename,profiledesc from profile")
            While drReader.Read()
                drowProfile = dtProfile.NewRow
                ' Every row starts neither ticked nor default. Later steps set the ticks.
                drowProfile(0) = 0
                drowProfile(1) = drReader.Item("PROFILEID")
                drowProfile(2) = drReader.Item("PROFILENAME")
                drowProfile(3) = drReader.Item("PROFILEDESC")
                drowProfile(4) = 0
                dtProfile.Rows.Add(drowProfile)
            End While
            ' When blnFolder is False, every profile is ticked and the first row becomes the
            ' default.
            If blnFolder = False Then
                For intloop = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Add"), "1")
                Next
                gvProfile.SetRowCellValue(0, "Default", "1")
                Exit Sub
            End If
            ' Otherwise the ticks and the default are copied from the FOLDERPROFILE rows of
            ' StrParentId. Single quotes are doubled so the id stays inside the SQL literal.
            drReader.Close()
            drReader = objDB.cmdExecuteReader("Select FOLDERID,PROFILEID,DEFAULTPROFILE FROM FOLDERPROFILE WHERE FOLDERID ='" & Replace(StrParentId, "'", "''") & "'")
            While drReader.Read()
                For intloop = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("ProfileID")) = drReader("PROFILEID") Then
                        gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Add"), "1")

                        If drReader("DEFAULTPROFILE") = "1" Then gvProfile.SetRowCellValue(intloop, gvProfile.Columns("Default"), "1")
                    End If
                Next
            End While

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' This closes whichever reader was opened last and disposes objDB.fbCmd, even after an
            ' error.
            If drReader IsNot Nothing Then drReader.Close()
            objDB.fbCmd.Dispose()
        End Try
    End Sub

    Private Sub rpiChkReq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rpiChkReq.Click
        Dim i As Integer
        Dim intfocusrow As Integer
        Dim fldadd As Boolean
        Dim fldDefault As Boolean
        Try
            intfocusrow = gvProfile.FocusedRowHandle
            fldadd = False
            fldDefault = False

            ' fldadd is True when any row has Add set to "1".
            For i = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                    fldadd = True
                    Exit For
                End If

            Next
            ' Only the focused row is tested here, whatever i is.
            For i = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(intfocusrow, "Add") = "1" Then
                    fldDefault = True
                    Exit For
                End If
            Next

            ' When no row is ticked, the focused row is marked as default.
            If fldadd = False And fldDefault = False Then
                gvProfile.SetRowCellValue(intfocusrow, "Default", "1")
            End If

            ' When the focused row is both ticked and default, it loses both. The default then
            ' moves to the first row that is still ticked, if there is one.
            If fldadd = True And fldDefault = True Then
                If gvProfile.GetRowCellValue(intfocusrow, "Add") = "1" And gvProfile.GetRowCellValue(intfocusrow, "Default") = "1" Then
                    gvProfile.SetRowCellValue(intfocusrow, "Add", "0")
                    gvProfile.SetRowCellValue(intfocusrow, "Default", "0")
                    ' AcceptChanges commits each edit at once, so no row is left pending.
                    dtProfile.AcceptChanges()

                    For i = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                            gvProfile.SetRowCellValue(i, "Default", "1")
                            dtProfile.AcceptChanges()
                            Exit For
                        End If
                    Next
                End If

            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub Save_ProfileData(ByVal strFileID As String)
        Dim alParamField As ArrayList
        Dim alParamdata As ArrayList
        Dim i As Integer = 0
        Dim blnAdd As Boolean = True
        Try
            ' blnAdd stays True only when no row has Add set to "1".
            For i = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                    blnAdd = False
                    Exit For
                End If
            Next

            ' With nothing ticked, the folder is still linked to profile "PF0001" as its default.
            If blnAdd = True Then
                alParamField = New ArrayList
                alParamField.Add("FLID")
                alParamField.Add("PFID")
                alParamField.Add("DFID")
                alParamdata = New ArrayList
                alParamdata.Add(strFileID.Trim)
                alParamdata.Add("PF0001")
                alParamdata.Add("1")
                objDB.storeProcedureNonQuery("NEWFOLDERPROFILE", alParamField, alParamdata)
            Else
                ' One NEWFOLDERPROFILE call is made per ticked row. The values go in the order
                ' FLID, PFID, DFID, matching the field list.
                For intloop = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Add")) = True Then
                        alParamField = New ArrayList
                        alParamField.Add("FLID")
                        alParamField.Add("PFID")
                        alParamField.Add("DFID")
                        alParamdata = New ArrayList
                        alParamdata.Add(strFileID.Trim)

                        alParamdata.Add(gvProfile.GetRowCellValue(intloop, gvProfile.Columns("ProfileID")))
                        If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Default")) = True Then
                            alParamdata.Add("1")
                        Else
                            alParamdata.Add("0")
                        End If


                        objDB.storeProcedureNonQuery("NEWFOLDERPROFILE", alParamField, alParamdata)
                    End If
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns True as soon as any row is ticked in Add. It returns False when none are, or after
    ''' an exception.
    ''' </summary>
    Private Function CheckDefaultSelected() As Boolean
        Try
            For intloop = 0 To gvProfile.RowCount - 1

                If gvProfile.GetRowCellValue(intloop, gvProfile.Columns("Add")) = True Then
                    CheckDefaultSelected = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Only the space key toggles the focused row. intcutcount starts at 0.
    ''' </summary>
    Private Sub rpiChkReq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rpiChkReq.KeyUp
        Dim i As Int16, j As Int16, intcutcount As Int16
        If e.KeyCode = Keys.Space Then
            Try
                ' This loop only records whether any default exists. It stops at the first one, so
                ' intcutcount is 0 or 1.
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, "Default") = "1" Then
                        intcutcount = intcutcount + 1
                        Exit For

                    End If
                Next
                ' When a default already exists, ticking a row leaves the default where it is.
                ' Unticking a row clears both its flags.
                If intcutcount > 0 Then
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "0" Then

                        rpiDefault.Enabled = True
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "1")
                        dtProfile.AcceptChanges()
                    Else
                        intcutcount = 0
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                        gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "0")
                        dtProfile.AcceptChanges()
                        ' j ends on the last ticked row. If exactly one row is still ticked, it
                        ' becomes the default.
                        For i = 0 To gvProfile.RowCount - 1
                            If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                                intcutcount = intcutcount + 1
                                j = i
                            End If
                        Next
                        If intcutcount = 1 Then
                            gvProfile.SetRowCellValue(j, "Default", "1")
                            dtProfile.AcceptChanges()
                        End If

                    End If


                    Exit Sub
                End If

                ' When no default exists, a newly ticked row becomes the default.
                If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "Add") = "0" Then

                    rpiDefault.Enabled = True
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "1")
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "1")
                    dtProfile.AcceptChanges()

                Else
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Default", "0")
                    gvProfile.SetRowCellValue(gvProfile.FocusedRowHandle, "Add", "0")
                    dtProfile.AcceptChanges()
                End If
                ' intcutcount is still 0 here, so this counts the ticked rows from scratch. A
                ' single remaining ticked row is made the default.
                For i = 0 To gvProfile.RowCount - 1
                    If gvProfile.GetRowCellValue(i, "Add") = "1" Then
                        intcutcount = intcutcount + 1
                        j = i
                    End If
                Next
                If intcutcount = 1 Then
                    gvProfile.SetRowCellValue(j, "Default", "1")
                    dtProfile.AcceptChanges()
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)
                If Show_Error Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try

        End If

    End Sub

#End Region

End Class
End Namespace
