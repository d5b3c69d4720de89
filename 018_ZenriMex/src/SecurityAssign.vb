Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The rights users and groups hold on cabinets, folders and security templates, as the rights
''' grids show them: GUID (USERID or GROUPID), USER (the name) and the twelve rights of
''' MainModule.RIGHT in URIGHTS order, each "Y" or "N". AssignRights adds or edits rows through a
''' small dialog.
''' </summary>
Public Module SecurityAssign

    ''' <summary>Captions of the twelve rights, in URIGHTS order (RIGHT.LIST = 1 ... SETAVAILABLEPROFILE = 12).</summary>
    Public ReadOnly RightNames As String() = {"List", "Preview", "Read", "New File", "New Version", "Undo Checkout",
        "Overwrite/Delete", "Change Security", "Change Owner", "New Folder", "Export", "Set Profile"}

    ''' <summary>The empty rights table: GUID, USER, then one "Y"/"N" column per right.</summary>
    Public Function MakeSecurityTable() As DataTable
        Dim dt As New DataTable("FILERIGHT")
        dt.Columns.Add("GUID", GetType(String))
        dt.Columns.Add("USER", GetType(String))
        For Each strName As String In RightNames
            dt.Columns.Add(strName, GetType(String))
        Next
        Return dt
    End Function

    ''' <summary>The URIGHTS string of a rights row: the twelve Y/N cells joined.</summary>
    Public Function RightsOf(ByVal dr As DataRow) As String
        Dim sb As New System.Text.StringBuilder
        For j As Integer = 2 To 13
            sb.Append(If(dr(j).ToString = "Y", "Y", "N"))
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Hides GUID, names the user column colUSER (the forms draw its icon), shows each right as a
    ''' check box of "Y"/"N" and lets only the rights be edited.
    ''' </summary>
    Public Sub SecurityGridSetting(ByVal gv As GridView)
        If gv.Columns.Count = 0 Then gv.PopulateColumns()
        Dim rpiRight As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        rpiRight.ValueChecked = "Y"
        rpiRight.ValueUnchecked = "N"
        If gv.GridControl IsNot Nothing Then gv.GridControl.RepositoryItems.Add(rpiRight)
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            Select Case col.FieldName
                Case "GUID"
                    col.Visible = False
                Case "USER"
                    col.Name = "colUSER"
                    col.Caption = "User / Group"
                    col.OptionsColumn.AllowEdit = False
                    col.Width = 140
                Case Else
                    If Array.IndexOf(RightNames, col.FieldName) >= 0 Then
                        col.ColumnEdit = rpiRight
                        col.Width = 60
                    End If
            End Select
        Next
        gv.OptionsView.ShowGroupPanel = False
        gv.OptionsCustomization.AllowGroup = False
        gv.OptionsMenu.EnableColumnMenu = False
    End Sub

    ''' <summary>
    ''' Adds users or groups to dtRight with the rights ticked in the dialog, or, given editRow,
    ''' changes that row's rights. Users and groups already in the table are not offered again.
    ''' Returns True when the table changed.
    ''' </summary>
    Public Function AssignRights(ByVal owner As IWin32Window, ByVal dtRight As DataTable, Optional ByVal editRow As DataRow = Nothing) As Boolean
        Using frm As New frmSecurityAssign(dtRight, editRow)
            Return frm.ShowDialog(owner) = DialogResult.OK
        End Using
    End Function

    ''' <summary>The dialog of AssignRights: a list of users and groups and a check box per right.</summary>
    Private Class frmSecurityAssign
        Inherits XtraForm

        Private ReadOnly dtRight As DataTable
        Private ReadOnly editRow As DataRow
        Private ReadOnly lstUG As New CheckedListBoxControl
        Private ReadOnly chkRights(11) As CheckEdit
        Private ReadOnly dtNames As New DataTable

        Public Sub New(ByVal dtRight As DataTable, ByVal editRow As DataRow)
            Me.dtRight = dtRight
            Me.editRow = editRow
            Text = strDVTitleClient & " - " & If(editRow Is Nothing, "Add Users and Groups", "Edit Rights")
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(470, 330)
            lstUG.SetBounds(8, 8, 220, 280)
            Controls.Add(lstUG)
            For i As Integer = 0 To 11
                chkRights(i) = New CheckEdit
                chkRights(i).Text = RightNames(i)
                chkRights(i).SetBounds(240, 8 + i * 23, 220, 19)
                Controls.Add(chkRights(i))
            Next
            Dim cmdOk As New SimpleButton With {.Text = "&OK"}
            cmdOk.SetBounds(290, 296, 80, 25)
            AddHandler cmdOk.Click, AddressOf cmdOk_Click
            Dim cmdCancel As New SimpleButton With {.Text = "&Cancel", .DialogResult = DialogResult.Cancel}
            cmdCancel.SetBounds(380, 296, 80, 25)
            Controls.Add(cmdOk)
            Controls.Add(cmdCancel)
            AcceptButton = cmdOk
            CancelButton = cmdCancel
            FillNames()
        End Sub

        Private Sub FillNames()
            dtNames.Columns.Add("GUID", GetType(String))
            dtNames.Columns.Add("USER", GetType(String))
            If editRow IsNot Nothing Then
                dtNames.Rows.Add(editRow("GUID"), editRow("USER"))
                For i As Integer = 0 To 11
                    chkRights(i).Checked = editRow(i + 2).ToString = "Y"
                Next
            Else
                Dim taken As New List(Of String)
                For Each dr As DataRow In dtRight.Rows
                    If dr.RowState <> DataRowState.Deleted Then taken.Add(dr("GUID").ToString.Trim)
                Next
                For Each dr As DataRow In objDB.cmdDataTable("SELECT GROUPID,GROUPNAME FROM GROUPMASTER ORDER BY GROUPNAME").Rows
                    If Not taken.Contains(dr(0).ToString.Trim) Then dtNames.Rows.Add(dr(0).ToString.Trim, dr(1))
                Next
                For Each dr As DataRow In objDB.cmdDataTable("SELECT USERID,USERNAME FROM USERMASTER WHERE DELFLAG='1' ORDER BY USERNAME").Rows
                    If Not taken.Contains(dr(0).ToString.Trim) Then dtNames.Rows.Add(dr(0).ToString.Trim, dr(1))
                Next
                ' A newly added user or group can at least see the item.
                chkRights(MainModule.RIGHT.LIST - 1).Checked = True
            End If
            lstUG.DataSource = dtNames
            lstUG.DisplayMember = "USER"
            lstUG.ValueMember = "GUID"
            If editRow IsNot Nothing Then
                lstUG.SetItemChecked(0, True)
                lstUG.Enabled = False
            End If
        End Sub

        Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim rights(11) As String
                For i As Integer = 0 To 11
                    rights(i) = If(chkRights(i).Checked, "Y", "N")
                Next
                If editRow IsNot Nothing Then
                    For i As Integer = 0 To 11
                        editRow(i + 2) = rights(i)
                    Next
                Else
                    Dim blnAny As Boolean = False
                    For i As Integer = 0 To dtNames.Rows.Count - 1
                        If lstUG.GetItemChecked(i) Then
                            Dim dr As DataRow = dtRight.NewRow
                            dr("GUID") = dtNames.Rows(i)("GUID")
                            dr("USER") = dtNames.Rows(i)("USER")
                            For j As Integer = 0 To 11
                                dr(j + 2) = rights(j)
                            Next
                            dtRight.Rows.Add(dr)
                            blnAny = True
                        End If
                    Next
                    If Not blnAny Then
                        XtraMessageBox.Show(Me, Message("A260") & " user or group.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
                DialogResult = DialogResult.OK
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then MsgBox(ex.ToString)
            End Try
        End Sub
    End Class
End Module
