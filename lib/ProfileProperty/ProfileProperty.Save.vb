Imports System.Globalization
Imports System.Text

Partial Public Class ProfileProperty

    ''' <summary>
    ''' Checks that every required property has a value; with blnShowMessage the user is told
    ''' (A73) and the first empty one gets the focus.
    ''' </summary>
    Public Function checkrequiredField(Optional ByVal blnShowMessage As Boolean = True) As Boolean
        Try
            gvProfile.CloseEditor()
            gvProfile.UpdateCurrentRow()
            If dtProp Is Nothing OrElse Not dtProp.Columns.Contains("REQUIREDFIELD") Then Return True
            For i As Integer = 0 To dtProp.Rows.Count - 1
                Dim dr As DataRow = dtProp.Rows(i)
                If dr.RowState = DataRowState.Deleted Then Continue For
                If CBoolValue(dr("REQUIREDFIELD")) AndAlso dr("PROPERTYVALUE").ToString.Trim = "" Then
                    If blnShowMessage Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(ModMain.Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Dim handle As Integer = gvProfile.LocateByValue("KEY", dr("KEY"))
                        If handle >= 0 Then
                            gvProfile.FocusedRowHandle = handle
                            gvProfile.FocusedColumn = gvProfile.Columns("PROPERTYVALUE")
                        End If
                    End If
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>Numeric and date properties must hold a number or a date (PP1, PP2).</summary>
    Private Function ValidValues() As Boolean
        For Each dr As DataRow In dtProp.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            Dim strValue As String = dr("PROPERTYVALUE").ToString.Trim
            If strValue = "" Then Continue For
            Select Case dr("DATATYPE").ToString.Trim.ToUpperInvariant
                Case "NUMERIC"
                    If Not IsNumeric(strValue) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ModMain.Message("PP1"), dr("PROPERTYNAME")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                Case "DATE"
                    If Not IsDate(strValue) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(ModMain.Message("PP2"), dr("PROPERTYNAME")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
            End Select
        Next
        Return True
    End Function

    ''' <summary>The value a property is stored with: dates as MM/dd/yyyy, the rest trimmed.</summary>
    Private Shared Function StoredValue(ByVal dr As DataRow) As String
        Dim strValue As String = dr("PROPERTYVALUE").ToString.Trim
        If strValue <> "" AndAlso dr("DATATYPE").ToString.Trim.Equals("Date", StringComparison.OrdinalIgnoreCase) AndAlso IsDate(strValue) Then
            strValue = String_to_Date(strValue)
        End If
        Return strValue
    End Function

    ''' <summary>The grid's values as PROPERTYID/PROPERTYVALUE rows (one per value).</summary>
    Private Function GridValues() As DataTable
        Dim dt As New DataTable("PROPERTIES")
        dt.Columns.Add("PROPERTYID", GetType(String))
        dt.Columns.Add("PROPERTYVALUE", GetType(String))
        If dtProp Is Nothing OrElse Not dtProp.Columns.Contains("PROPERTYID") Then Return dt
        For Each dr As DataRow In dtProp.Rows
            If dr.RowState = DataRowState.Deleted Then Continue For
            dt.Rows.Add(dr("PROPERTYID").ToString, StoredValue(dr))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Saves the chosen profile and the grid's values for the object GetLookupData loaded (the
    ''' file's FILEPROPERTIES or the folder's FOLDERPROPERTIES, and its PROFID), in one transaction.
    ''' Then the host gets the audit text (AuditTrailProfileProperty), the values
    ''' (SavePropertyColumns) and, with blnRefresh, RefreshGrid. Returns False when a required value
    ''' is missing, a value is not valid or the save failed.
    ''' </summary>
    Public Function save_Property(Optional ByVal blnRefresh As Boolean = True) As Boolean
        Try
            If String.IsNullOrEmpty(strFlFldrId) Then Return False
            gvProfile.CloseEditor()
            gvProfile.UpdateCurrentRow()
            If Not checkrequiredField(True) Then Return False
            If Not ValidValues() Then Return False

            Dim blnFolder As Boolean = strFlFldrId.StartsWith("FD", StringComparison.OrdinalIgnoreCase)
            Dim strTable As String = If(blnFolder, "FOLDERPROPERTIES", "FILEPROPERTIES")
            Dim strKey As String = If(blnFolder, "FOLDERID", "FILEID")
            Dim strOldProfile As String = ObjectProfile(strFlFldrId)
            Dim dtOld As DataTable = DB.Table("SELECT PROPERTYID, PROPERTYVALUE FROM " & strTable & " WHERE " & strKey & "=@ID", "@ID", strFlFldrId)
            Dim dtNew As DataTable = GridValues()
            Dim strProfile As String = ProfileId

            DB.BeginTran()
            Try
                If blnFolder Then
                    DB.Execute("UPDATE FOLDERSTRUCTURE SET PROFID=@PROFID, FOLDERMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FOLDERID=@ID", "@PROFID", If(strProfile = "", Nothing, strProfile), "@ID", strFlFldrId)
                Else
                    DB.Execute("UPDATE CONTAINER SET PROFID=@PROFID, FILEMODIFIEDDATE=CURRENT_TIMESTAMP WHERE FILEID=@ID", "@PROFID", If(strProfile = "", Nothing, strProfile), "@ID", strFlFldrId)
                End If
                DB.Execute("DELETE FROM " & strTable & " WHERE " & strKey & "=@ID", "@ID", strFlFldrId)
                For Each dr As DataRow In dtNew.Rows
                    If dr("PROPERTYVALUE").ToString = "" AndAlso Not AllowBlankValues Then Continue For
                    DB.Execute("INSERT INTO " & strTable & " (" & strKey & ", PROPERTYID, PROPERTYVALUE) VALUES (@ID, @PROPERTYID, @PROPERTYVALUE)",
                               "@ID", strFlFldrId, "@PROPERTYID", dr("PROPERTYID"), "@PROPERTYVALUE", dr("PROPERTYVALUE"))
                Next
                DB.CommitTran()
            Catch
                DB.RollbackTran()
                Throw
            End Try

            Dim strAudit As String = AuditText(strOldProfile, strProfile, dtOld, dtNew)
            If strAudit <> "" Then RaiseEvent AuditTrailProfileProperty(New Audit_Event_Args(strFlFldrId, strAudit))
            RaiseEvent SavePropertyColumns(strFlFldrId, dtNew)
            dtProp.AcceptChanges()
            If blnRefresh Then RaiseEvent RefreshGrid(strFlFldrId)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>What changed, for the audit trail: "Profile: A -> B" and "Index: old -> new" lines.</summary>
    Private Function AuditText(ByVal strOldProfile As String, ByVal strNewProfile As String, ByVal dtOld As DataTable, ByVal dtNew As DataTable) As String
        Dim sb As New StringBuilder
        If strOldProfile <> strNewProfile Then
            sb.AppendLine("Profile: " & ProfileName(strOldProfile) & " -> " & ProfileName(strNewProfile))
        End If
        Dim names As New Dictionary(Of String, String)
        For Each dr As DataRow In dtProp.Rows
            If dr.RowState <> DataRowState.Deleted Then names(dr("PROPERTYID").ToString) = dr("PROPERTYNAME").ToString
        Next
        For Each strId As String In names.Keys
            Dim oldValues As String = JoinValues(dtOld, strId)
            Dim newValues As String = JoinValues(dtNew, strId)
            If oldValues <> newValues Then sb.AppendLine(names(strId) & ": " & oldValues & " -> " & newValues)
        Next
        Return sb.ToString.TrimEnd
    End Function

    Private Shared Function JoinValues(ByVal dt As DataTable, ByVal strId As String) As String
        Dim values As New List(Of String)
        For Each dr As DataRow In dt.Select("PROPERTYID='" & strId.Replace("'", "''") & "'")
            If dr("PROPERTYVALUE").ToString <> "" Then values.Add(dr("PROPERTYVALUE").ToString)
        Next
        Return String.Join(", ", values)
    End Function

    Private Function ProfileName(ByVal strProfileId As String) As String
        If strProfileId = "" Then Return ""
        Dim value As Object = DB.Value("SELECT PROFILENAME FROM PROFILE WHERE PROFILEID=@ID", "@ID", strProfileId)
        Return If(value Is Nothing, strProfileId, value.ToString)
    End Function

    ''' <summary>Drops unsaved changes: the object's saved profile and values are shown again, read-only.</summary>
    Public Sub Cancel_prop()
        Try
            gvProfile.CloseEditor()
            If blnFillpropVal AndAlso strFlFldrId <> "" Then
                SelectProfile(ObjectProfile(strFlFldrId))
                If ProfileId <> "" Then FillObjectValues(strFlFldrId)
            Else
                dtProp.RejectChanges()
                gdProfile.RefreshDataSource()
            End If
            AllowEdit = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Marks in FILEDETAILS (HASRIGHTS) whether the user may add documents to each document's
    ''' target folder (FOLDERPATH).
    ''' </summary>
    Public Sub CheckRights_All()
        Try
            If dsFl_Prof Is Nothing Then Exit Sub
            Dim cache As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
            For Each dr As DataRow In dsFl_Prof.Tables("FILEDETAILS").Rows
                Dim strFolder As String = IO.Path.GetFileName(dr("FOLDERPATH").ToString.TrimEnd("\"c))
                If strFolder = "" Then
                    dr("HASRIGHTS") = True
                    Continue For
                End If
                If Not cache.ContainsKey(strFolder) Then cache(strFolder) = CanAddTo(strFolder)
                dr("HASRIGHTS") = cache(strFolder)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Whether the user may add documents to a folder: administrators (group GR0001) always, others
    ''' when the FILEFOLDERRIGHT procedure grants the write right (4) on it.
    ''' </summary>
    Private Function CanAddTo(ByVal strFolderId As String) As Boolean
        Dim strUser As String = CurrentUser()
        If DB.Value("SELECT USERID FROM USERGROUP WHERE USERID=@UID AND GROUPID='GR0001'", "@UID", strUser) IsNot Nothing Then Return True
        Dim names As New ArrayList From {"FLFDID", "UID", "SETEMPID", "RIGHTID"}
        Dim values As New ArrayList From {strFolderId, strUser, DBNull.Value, 4}
        Dim result As Object = DB.storeProcedureScalar("FILEFOLDERRIGHT", names, values, Nothing, Nothing, Nothing, Nothing)
        Return result IsNot Nothing AndAlso Not IsDBNull(result) AndAlso IsNumeric(result) AndAlso CInt(result) <> 0
    End Function

    ''' <summary>
    ''' Opens the shown object's profile in a window of its own for editing; a save there makes
    ''' this control's host reload it (RefreshGrid).
    ''' </summary>
    Public Sub Open_profile_popup()
        Try
            If strFlFldrId = "" Then Exit Sub
            Using frm As New DevExpress.XtraEditors.XtraForm
                Dim prof As New ProfileProperty
                Dim pnlButtons As New DevExpress.XtraEditors.PanelControl
                Dim btnSave As New DevExpress.XtraEditors.SimpleButton
                Dim btnClose As New DevExpress.XtraEditors.SimpleButton
                frm.Text = strDVTitleClient
                frm.StartPosition = FormStartPosition.CenterParent
                frm.Size = New Size(420, 360)
                pnlButtons.Dock = DockStyle.Bottom
                pnlButtons.Height = 34
                btnSave.Text = "Save"
                btnSave.Dock = DockStyle.Right
                btnClose.Text = "Close"
                btnClose.Dock = DockStyle.Right
                btnClose.DialogResult = DialogResult.Cancel
                pnlButtons.Controls.Add(btnSave)
                pnlButtons.Controls.Add(btnClose)
                prof.Dock = DockStyle.Fill
                frm.Controls.Add(prof)
                frm.Controls.Add(pnlButtons)
                frm.CancelButton = btnClose
                prof.ScaleFactor = ScaleFactor
                prof.clear_lkpProfile(CurrentUser, ConString)
                prof.GetLookupData(strFlFldrId, True, False)
                prof.AllowEdit = True
                AddHandler prof.AuditTrailProfileProperty, Sub(e) RaiseEvent AuditTrailProfileProperty(e)
                AddHandler prof.SavePropertyColumns, Sub(fid, dt) RaiseEvent SavePropertyColumns(fid, dt)
                AddHandler btnSave.Click, Sub()
                                              If prof.save_Property(False) Then frm.DialogResult = DialogResult.OK
                                          End Sub
                If frm.ShowDialog(Me.FindForm) = DialogResult.OK Then RaiseEvent RefreshGrid(strFlFldrId)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
