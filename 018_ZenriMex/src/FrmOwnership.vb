' A dialog for reassigning the owner of a file folder. The constructor records the folder and its
' current owner id, and Load uses that id to decide whether the override box starts checked.
' Checking the box fills the user lookup. OK sends the choices to the UPDATEOWNER stored procedure
' through the shared parameter and value lists, then exposes the resulting owner id and display
' name in public fields for the caller to read after DialogResult.OK.
Imports DVCommon

Public Class FrmOwnership
    Dim strFolderId As String
    Public strOwnershipId, strOwnershipName As String
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("APPLYTOFILEFOLDERS")
            ' IIf returns an Object, so the flag is sent as the integer 1 or 0, not as a Boolean.
            arrValue.Add(IIf(ChkSubsetting.CheckState = CheckState.Checked, 1, 0))
            arrParam.Add("FILEFOLDERID")
            arrValue.Add(strFolderId)
            arrParam.Add("NEWUID")
            ' If no user is selected, an empty string is sent as the new owner instead of Nothing.
            If LkpOveruser.EditValue Is Nothing Then
                arrValue.Add("")
            Else
                arrValue.Add(LkpOveruser.EditValue)
            End If
            arrParam.Add("CURUID")
            arrValue.Add(strUserId)


            arrParam.Add("OWNERSETTING")
            arrValue.Add(IIf(chkOverride.CheckState = CheckState.Checked, 1, 0))

            arrParam.Add("STATE")
            arrValue.Add(1)


            objDB.storeProcedureNonQuery("UPDATEOWNER", arrParam, arrValue)
            ' The public fields are filled only after the update call succeeds; an exception skips
            ' them and leaves the dialog open.
            If chkOverride.CheckState = CheckState.Checked Then
                strOwnershipId = CStr(LkpOveruser.EditValue)
                strOwnershipName = LkpOveruser.Properties.GetDisplayText(LkpOveruser.EditValue)
            Else
                strOwnershipId = ""
                strOwnershipName = My.Resources.OwnershipOverride
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub filluserData()
        Try
            Dim dstUsers As DataSet = New DataSet
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("PARTYPE")
            arrValue.Add("L")
            ' The "L" value for PARTYPE selects which user list the stored procedure returns.
            dstUsers = objDB.storeProcedureDataset("USERLIST", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)

            LkpOveruser.Properties.DataSource = dstUsers.Tables(0)
            LkpOveruser.Properties.DisplayMember = dstUsers.Tables(0).Columns("USERNAME").ColumnName
            LkpOveruser.Properties.ValueMember = dstUsers.Tables(0).Columns("USERID").ColumnName
            LkpOveruser.Properties.PopulateColumns()
            ' With the column after it, this hides every column except index 1, so a result of
            ' USERID, USERNAME and EMAIL shows only USERNAME.
            LkpOveruser.Properties.Columns(0).Visible = False
            For t As Integer = 2 To LkpOveruser.Properties.Columns.Count - 1
                LkpOveruser.Properties.Columns(t).Visible = False
            Next
            LkpOveruser.Properties.ShowHeader = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub FrmOwnership_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Passing Nothing as the owner id means no override; any other value, even an empty
            ' string, checks the box.
            If strOwnershipId Is Nothing Then
                chkOverride.Checked = False
            Else
                ' If this changes the check state, CheckedChanged fires and fills the lookup
                ' before EditValue is assigned below.
                chkOverride.Checked = True
            End If
            If chkOverride.Checked Then
                LkpOveruser.EditValue = strOwnershipId
            Else
                LkpOveruser.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' The ids are stored before InitializeComponent, so they are already set when Load runs.
    ''' </summary>
    Public Sub New(ByVal strFId As String, ByVal strOShipId As String)
        strFolderId = strFId
        strOwnershipId = strOShipId
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub chkOverride_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        If chkOverride.Checked Then
            LkpOveruser.Enabled = True
            filluserData()
        Else
            LkpOveruser.Enabled = False
            ' Turning the override off forces the apply-to-subfolders option back on.
            ChkSubsetting.CheckState = CheckState.Checked
        End If

    End Sub
End Class
