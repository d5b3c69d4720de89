' Dialog for creating or editing a shared space: it collects who the item is shared with, a set of
' access rights and an optional expiry date, then saves them through a SharedSpace object. The
' constructor fixes the mode and IDs, Load fills the controls from the stored record in edit mode,
' and cmdOk_Click validates the inputs before saving. The blnFirst flag stays True until Load
' finishes, so rights loaded from the record are not changed by the check-cascade handler. On
' success the dialog closes with DialogResult.OK; if an error is logged, it stays open.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MelranexBL.MelranexSharedSpaceLink
Imports DVCommon.ModMain
Public Class frmSharedSpace
    Private strmode, filefolderID As String
    ''' <summary>
    ''' Chosen once by the constructor; it controls whether Load reads a stored record and is passed
    ''' to SaveSharedSpace.
    ''' </summary>
    Private mode As SharedSpaceSaveMode
    Private sharedSpaceID As String

    ''' <summary>
    ''' Sets up the recipient picker before any data is loaded. ssid matters only in edit mode,
    ''' where Load and the save use it to identify the record.
    ''' </summary>
    Public Sub New(ByVal m As frmSharedSpace.SharedSpaceSaveMode, ByVal ffID As String, Optional ByVal ssid As String = "")
        InitializeComponent()
        dvSharedWith.ConnectionString = connectionString
        dvSharedWith.UserID = strUserId
        dvSharedWith.AllowDelete = True
        dvSharedWith.ShowLinkButton = True
        dvSharedWith.UserControlMode = dvAttachment.dvAttachment.BrowseMode.User
        dvSharedWith.ShowOnlyInitiator = True
        dvSharedWith.ShowWorkflowUser = False
        mode = m
        'remove shared space identifier from filefolderid
        If mode = frmSharedSpace.SharedSpaceSaveMode.NewMode Then
            filefolderID = ffID.Replace("FD99999998♠", "")
        Else
            ' In edit mode the callers pass no file folder ID, so it stays empty; that empty value
            ' is used for PR lookups, and an edit does not save it.
            filefolderID = ""
        End If
        sharedSpaceID = ssid
    End Sub
    ''' <summary>
    ''' True during Load, so ckhDocRights_ItemCheck ignores the state changes made while filling in
    ''' stored rights.
    ''' </summary>
    Dim blnFirst As Boolean = True
    Private Sub frmSharedSpace_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & My.Resources.frmAudit_Events_Items40
            If mode = frmSharedSpace.SharedSpaceSaveMode.NewMode Then 'set default checks for new shared space
                ' Checking the box fires chkExpiry_CheckedChanged, which sets the default date to
                ' today plus 30 days.
                Me.chkExpiry.Checked = True
            ElseIf mode = frmSharedSpace.SharedSpaceSaveMode.EditMode Then
                Dim objSharedSpace As New SharedSpace(sharedSpaceID)
                If objSharedSpace.SHAREDWITH <> "" Then
                    ' SHAREDWITH is a comma-separated list of IDs. The prefix of each ID picks the
                    ' lookup used for its display name.
                    For Each item As String In (objSharedSpace.SHAREDWITH.Split(",").ToList)
                        Dim userName As String
                        If item.StartsWith("UR") Then  'mean a user
                            ' Single quotes in the ID are doubled so the value stays inside the
                            ' SQL string literal.
                            userName = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & item.Replace("'", "''") & "'", False)
                        ElseIf item.StartsWith("GR") Then 'mean a group
                            userName = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & item.Replace("'", "''") & "'", False)
                        ElseIf item.StartsWith("WR") Then 'mean a workflow group
                            userName = GetWFUserGroupName(item, -1, "")
                        ElseIf item.StartsWith("PR") Then
                            ' A PR entry expands into a comma-separated list of user or group IDs
                            ' for the current file folder. An empty result drops the entry, and
                            ' each expanded ID becomes its own list item instead of the PR ID.
                            userName = GetUserFromUserIndex(item, filefolderID)
                            If userName = "" Then
                                Continue For
                            Else
                                For Each Usr As String In (userName.Split(",").ToList)
                                    If Usr.StartsWith("UR") Then  'mean a user
                                        userName = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & Usr.Replace("'", "''") & "'", False)
                                    ElseIf Usr.StartsWith("GR") Then 'mean a group
                                        userName = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & Usr.Replace("'", "''") & "'", False)
                                    End If
                                    dvSharedWith.AddListItem(userName, Usr, "")
                                Next
                                Continue For
                            End If
                        End If
                        ' The display name and the original ID are stored together, so GetItemList
                        ' can rebuild the ID list when saving.
                        dvSharedWith.AddListItem(userName, item, "")
                    Next
                End If
                ' ACCESSRIGHTS holds one character per rights item, in order. "YYN" checks the
                ' first two items and leaves the third unchecked.
                For i As Integer = 0 To CType(objSharedSpace.ACCESSRIGHTS.Length - 1, Integer)
                    ckhDocRights.Items.Item(i).CheckState = IIf(objSharedSpace.ACCESSRIGHTS(i).ToString = "Y", CheckState.Checked, CheckState.Unchecked)
                Next
                If objSharedSpace.isExpire Then
                    ' The box is checked before the date is set. Checking it fires CheckedChanged,
                    ' which writes the 30-day default, and the stored date then overwrites that
                    ' default.
                    Me.chkExpiry.Checked = True
                    Me.dtExpiry.EditValue = objSharedSpace.EXPIRYDATE
                Else
                    Me.chkExpiry.Checked = False
                    Me.dtExpiry.EditValue = ""
                End If
            End If
            blnFirst = False
        Catch ex As Exception
            WriteLogError(LogLocation.applevel, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rights build on each other. Unchecking item 1 also unchecks items 1 and 2, and checking item
    ''' 2 also checks items 0 and 1.
    ''' </summary>
    Private Sub ckhDocRights_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles ckhDocRights.ItemCheck
        If e.State = CheckState.Unchecked And Not blnFirst Then
            For i As Integer = e.Index To 2
                ckhDocRights.Items(i).CheckState = CheckState.Unchecked
            Next
        ElseIf e.State = CheckState.Checked And Not blnFirst Then
            For i As Integer = 0 To e.Index
                ckhDocRights.Items(i).CheckState = CheckState.Checked
            Next
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If Not validateSharedSpace() Then Exit Sub
            Dim objSS As New SharedSpace
            objSS.SHAREDSPACEID = sharedSpaceID
            objSS.FILEFOLDERID = filefolderID
            objSS.SHAREDWITH = dvSharedWith.GetItemList
            objSS.SHAREDBY = strUserId
            Dim strAccessRights As String = ""
            ' Rights are saved in the same one-character-per-item format that Load reads, so "Y"
            ' or "N" follows item order.
            For i As Integer = 0 To (ckhDocRights.Items.Count - 1)
                If ckhDocRights.Items(i).CheckState = CheckState.Checked Then
                    strAccessRights = strAccessRights & "Y"
                Else
                    strAccessRights = strAccessRights & "N"
                End If
            Next
            objSS.ACCESSRIGHTS = strAccessRights
            objSS.isExpire = chkExpiry.Checked
            ' The date part of the picker is saved even when expiry is off.
            objSS.EXPIRYDATE = dtExpiry.DateTime.Date
            objSS.SaveSharedSpace(mode, objSS)
            objSS.Dispose()
            ' The dialog closes with OK only when saving threw no exception.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLogError(LogLocation.applevel, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order and only the first failure is shown. At least one recipient
    ''' is required, the first right must be checked, and an active expiry date cannot be in the
    ''' past.
    ''' </summary>
    Private Function validateSharedSpace() As Boolean
        Try
            If dvSharedWith.GetItemList.ToString = "" Then
                XtraMessageBox.Show(Message("SS_1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            ElseIf ckhDocRights.Items.Item(0).CheckState = CheckState.Unchecked Then
                XtraMessageBox.Show(Message("SS_2"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Return False
            ElseIf chkExpiry.Checked Then
                ' The picker is compared with today's date, so an expiry of today passes and
                ' yesterday fails.
                If Me.dtExpiry.DateTime < Now.Date Then
                    XtraMessageBox.Show(Message("A451"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.dtExpiry.Focus()
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.applevel, ex)
            Return False
        End Try
    End Function

    Private Sub chkExpiry_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkExpiry.CheckedChanged
        Try
            If chkExpiry.Checked Then
                Me.dtExpiry.Visible = True
                ' Each time the box is checked, the date resets to today plus 30 days, replacing
                ' any earlier choice.
                Me.dtExpiry.EditValue = DateAdd(DateInterval.Day, CDbl(30), Now.Date)
            Else
                Me.dtExpiry.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.applevel, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The numeric mode value given to SaveSharedSpace: 0 creates a record and 1 updates the one
    ''' named by SHAREDSPACEID.
    ''' </summary>
    Public Enum SharedSpaceSaveMode As Integer
        NewMode = 0
        EditMode = 1
    End Enum
End Class
