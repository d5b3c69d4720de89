' Lets the user choose another user or group and delegate a workflow task to it. The constructor
' stores the workflow instance ID, and Load fills the image combo box from a single query. Save
' reads the selection, finds the instance's process and calls DelegateTaskTo. It closes with OK
' only when that call returns True. Every handler logs exceptions instead of showing them.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

Public Class frmWFDelegateTask
    ''' <summary>
    ''' Set once by the constructor and read only when saving.
    ''' </summary>
    Dim WFInstanceID As Integer
    Public Sub New(ByVal InstanceID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        WFInstanceID = InstanceID
    End Sub


    Private Sub frmWFDelegateTask_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Call FillDelegateUser()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub FillDelegateUser()
        Try
            Me.cmbUser.Properties.Items.Clear()
            Me.cmbUser.Properties.SmallImages = ImgUser

            Dim dtSource As New DataTable
            ' Users get ORDERKEY 1 and groups get 2, so all users are listed before all groups,
            ' and each block is sorted by name. The group columns take the user aliases from the
            ' first SELECT.
            dtSource = objDB.cmdDataTable("SELECT USERID AS ATTACHMENTID,USERNAME + '-' + FULLNAME AS ATTACHMENTNAME,1 ORDERKEY " &
                                                   "FROM USERMASTER WHERE DELFLAG='1' AND READONLYUSER=0 AND ACTIVE='1' UNION " &
                                                   "SELECT GROUPID,GROUPNAME,2 ORDERKEY FROM GROUPMASTER WHERE READONLYGROUP=0 " &
                                                   "ORDER BY ORDERKEY ASC,ATTACHMENTNAME ASC")
            ' A blank first item carries the value "", which is the empty selection that save
            ' rejects.
            Me.cmbUser.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", "", -1)})

            For intRow = 0 To dtSource.Rows.Count - 1
                ' Skips the entry whose ID equals strUserId, the same ID that save passes as the
                ' delegator.
                If Not (dtSource.Rows(intRow)("ATTACHMENTID").ToString() = strUserId) Then
                    ' IDs starting with "UR" get image 0 and all others get image 1.
                    Me.cmbUser.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(dtSource.Rows(intRow)("ATTACHMENTNAME"), dtSource.Rows(intRow)("ATTACHMENTID"), IIf(dtSource.Rows(intRow)("ATTACHMENTID").ToString().StartsWith("UR"), 0, 1))})
                End If

            Next
            Me.cmbUser.Visible = True
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim objTasks As MelranexBL.MelranexWorkflow.WFUserActions
            Dim objWFInstance As MelranexBL.MelranexWorkflow.WFInstance

            If cmbUser.EditValue Is Nothing Or cmbUser.EditValue = "" Then
                XtraMessageBox.Show(Me, Message("W15"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            objTasks = New MelranexBL.MelranexWorkflow.WFUserActions
            objWFInstance = New MelranexBL.MelranexWorkflow.WFInstance(WFInstanceID)
            Dim objIdenityDetails As New MelranexBL.MelranexWorkflow.WFinstanceDetails
            ' Picks the first detail whose ProcessID equals the instance's own ProcessID; that
            ' ProcessID is the one DelegateTaskTo receives.
            objIdenityDetails = objWFInstance.InstanceDetails.Find(Function(m As MelranexBL.MelranexWorkflow.WFinstanceDetails) m.ProcessID = objWFInstance.ProcessID)
            If objTasks.DelegateTaskTo(objIdenityDetails.ProcessID, strUserId, cmbUser.EditValue) Then
                ' When the call returns False the dialog result is left unchanged, so the form
                ' stays open.
                Me.DialogResult = DialogResult.OK
            End If
            objIdenityDetails.Dispose()
            objWFInstance.Dispose()
            objTasks.Dispose()
            Exit Sub
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub
End Class
