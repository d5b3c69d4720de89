Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Takes a workflow action: the step's transition picked in the workflow task window (an action
''' button or the action list), with the user's comments. The action is recorded for the task's
''' current pass and the run moves on as the transition says (WFUserActions.SaveUserAction); a
''' transition that asks for the user's password has it typed again first. Written from its
''' callers (frmWFProcessEx: New(instance id, transition id), OK when the action was taken).
''' </summary>
Public Class frmWFProcessUserAction
    Inherits XtraForm

    Private ReadOnly intInstanceID As Integer
    Private ReadOnly strTransID As String
    Private objInstance As MelranexBL.MelranexWorkflow.WFInstance
    Private objTrans As MelranexBL.MelranexWorkflow.WFStepTransitions
    Private ReadOnly lblAction As New LabelControl
    Private ReadOnly lblNext As New LabelControl
    Private ReadOnly lblComments As New LabelControl
    Friend ReadOnly txtComments As New MemoEdit
    Friend ReadOnly btnOK As New SimpleButton
    Private ReadOnly btnCancel As New SimpleButton

    Public Sub New(ByVal InstanceID As Object, ByVal TransID As String)
        intInstanceID = Convert.ToInt32(InstanceID)
        strTransID = If(TransID, "")
        Text = strDVTitleClient
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 230)
        lblAction.SetBounds(12, 12, 376, 16)
        lblNext.SetBounds(12, 34, 376, 16)
        lblComments.SetBounds(12, 60, 376, 16)
        lblComments.Text = "Comments:"
        txtComments.SetBounds(12, 78, 376, 100)
        txtComments.Properties.MaxLength = 4000
        btnOK.Text = "OK"
        btnOK.SetBounds(232, 194, 75, 24)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.SetBounds(313, 194, 75, 24)
        Controls.AddRange(New Control() {lblAction, lblNext, lblComments, txtComments, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
        AddHandler Load, AddressOf frmWFProcessUserAction_Load
        AddHandler btnOK.Click, AddressOf btnOK_Click
    End Sub

    Private Sub frmWFProcessUserAction_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            objInstance = New MelranexBL.MelranexWorkflow.WFInstance(intInstanceID)
            Dim objStep As New MelranexBL.MelranexWorkflow.WFSteps(objInstance.CurrentStep)
            objTrans = objStep.STEPTRANSITIONS.Find(Function(t) t.TRANSID = strTransID)
            If objTrans Is Nothing Then
                XtraMessageBox.Show(Me, Message("W5"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnOK.Enabled = False
                Exit Sub
            End If
            Text = strDVTitleClient & " - " & objTrans.ACTIONNAME
            lblAction.Text = "Action: " & objTrans.ACTIONNAME & "   (" & objInstance.WFname_Log & ", " & objInstance.CurrentStepName & ")"
            If objTrans.MOVESTOSTEP = "" Then
                lblNext.Text = "The workflow is complete after this action."
            Else
                Dim objNext As New MelranexBL.MelranexWorkflow.WFSteps(objTrans.MOVESTOSTEP)
                lblNext.Text = "Next step: " & objNext.STEPNAME
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The user's password, for a transition that asks for it (W-prefixed messages as the task window's).</summary>
    Private Function PasswordConfirmed() As Boolean
        Dim strTyped As String = XtraInputBox.Show("Password:", strDVTitleClient, "")
        If strTyped Is Nothing Then Return False
        Dim objStored As Object = objDB.cmdExecuteScalar("SELECT PASSWARD FROM USERMASTER WHERE USERID=@UID", New ArrayList From {"UID"}, New ArrayList From {strUserId}, True)
        Dim strStored As String = If(objStored Is Nothing OrElse IsDBNull(objStored), "", objStored.ToString)
        If strStored = strTyped OrElse DecryptString(strStored) = strTyped Then Return True
        XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return False
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If objInstance Is Nothing OrElse objTrans Is Nothing Then Exit Sub
            If objTrans.REQPASSWORD AndAlso Not PasswordConfirmed() Then Exit Sub
            Dim objCurrent As MelranexBL.MelranexWorkflow.WFinstanceDetails = objInstance.InstanceDetails.Find(Function(d) d.ProcessID = objInstance.ProcessID)
            Dim strParticipants As String = If(objCurrent Is Nothing, "", objCurrent.NextParticipant)
            Dim wfAct As New MelranexBL.MelranexWorkflow.WFUserActions
            If wfAct.IsActionTaken(objInstance.ProcessID, objInstance.InstanceID) AndAlso objCurrent IsNot Nothing AndAlso
               objCurrent.UserActions.Exists(Function(a) a.ActionBy = strUserId) Then
                If XtraMessageBox.Show(Me, String.Format(Message("A458"), vbNewLine), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            End If
            wfAct.ProcessID = objInstance.ProcessID
            wfAct.ActionBy = strUserId
            wfAct.TransID = strTransID
            wfAct.Comments = txtComments.Text.Trim
            wfAct.AttachDocsID = ""
            If wfAct.SaveUserAction(MelranexBL.WFAssignType.Next, objInstance.InstanceID, MelranexBL.WFCompletion_Cancel_Type.PartCompletion,
                                    objInstance.CurrentStep, strParticipants, "") Then
                For Each strDoc As String In objInstance.DocIDs.Split(","c)
                    If strDoc.Trim <> "" Then AddEvent(strDoc.Trim, AuditEvent.Routed, objTrans.ACTIONNAME, AuditAccess.Access, 2)
                Next
                DialogResult = DialogResult.OK
                Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
