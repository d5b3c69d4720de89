' Sets up the task form's layout for the current mode and task type, then sizes and centres the
' form on screen. AdjustComponent reads blnNewTask and strTaskType, so both must be set before it
' runs. The two checkbox handlers enable or disable the reminder and recurrence inputs as the user
' toggles them. Every routine here catches exceptions, writes them to the log, and shows them in a
' message box only when show_error is True.
Imports DVCommon.ModMain
Imports System.Net.Mail
Partial Public Class frmNewTask
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form design functions and events"
    ''' <summary>
    ''' Only toggles visibility and location. Controls that a branch leaves untouched keep their
    ''' designer state, so the branches differ in what they hide, not in a full layout.
    ''' </summary>
    Private Sub AdjustComponent()
        Try
            Select Case blnNewTask
                Case True
                    Me.lblAssignby.Visible = False
                    Me.chkMarkDonePersonal.Visible = False
                    Me.pnlNotes.Visible = False
                    Me.btnAddnotes.Visible = False
                    ' For a new task, only "Task Out" and "Personal" get extra changes. Any other
                    ' type, such as "Task In", keeps just the four common hides above.
                    Select Case strTaskType
                        Case "Task Out"
                            Me.gbxTaskRecurrence.Visible = False
                            Me.grpNextAction.Visible = False
                            Me.gbxNotesEvents.Visible = False
                            Me.pnlTaskAssignor.Visible = True
                            Me.pnlTaskAssignee.Visible = False
                            Me.pnlRecc.Visible = False
                        Case "Personal"
                            Me.gbxTaskAllocation.Visible = False
                            Me.pnlTaskAssignor.Visible = True
                            Me.pnlTaskAssignee.Visible = False
                            Me.grpNextAction.Visible = False
                            Me.gbxNotesEvents.Visible = False
                            Me.pnlAlloc.Visible = False
                            Me.pnlNotes.Visible = False
                            Me.btnAddnotes.Visible = False
                    End Select
                Case False
                    ' For an existing task, the allocation group is hidden whatever the type. Task
                    ' Out and Task In then move the next-action group into its place.
                    Me.gbxTaskAllocation.Visible = False
                    Select Case strTaskType
                        Case "Task Out"
                            Me.gbxTaskRecurrence.Visible = False
                            Me.pnlTaskAssignor.Visible = True
                            Me.pnlTaskAssignee.Visible = False
                            Me.grpNextAction.Visible = True
                            Me.chkMarkDonePersonal.Visible = False
                            Me.pnlRecc.Visible = False
                            ' Copying the hidden allocation group's location makes the next-action
                            ' group fill the gap it leaves.
                            Me.grpNextAction.Location = Me.gbxTaskAllocation.Location
                        Case "Task In"
                            Me.pnlTaskAssignor.Visible = False
                            Me.pnlTaskAssignee.Visible = True
                            Me.gbxReminder.Visible = False
                            Me.gbxTaskRecurrence.Visible = False
                            Me.chkMarkDonePersonal.Visible = False
                            Me.pnlReminaderMain.Visible = False
                            Me.pnlRecc.Visible = False
                            Me.pnlRecc.Visible = False
                            Me.grpNextAction.Location = Me.gbxTaskAllocation.Location
                        Case "Personal"
                            Me.pnlTaskAssignee.Visible = False
                            Me.grpNextAction.Visible = False
                            Me.gbxNotesEvents.Visible = False
                            Me.lblAssignby.Visible = False
                            Me.chkMarkDonePersonal.Visible = True
                            Me.pnlAlloc.Visible = False
                            Me.pnlNotes.Visible = False
                            Me.btnAddnotes.Visible = False
                    End Select
            End Select
            ' The form height ends a fixed margin below the button panel, with a larger margin for
            ' the metropolis skin. For example, a button panel at top 400 with height 40 gives a
            ' height of 496 under metropolis and 470 otherwise.
            If strSkinName.ToLower(Cl_En) = "metropolis" Then
                Me.Height = Me.pnlButton.Top + Me.pnlButton.Height + 56
            Else
                Me.Height = Me.pnlButton.Top + Me.pnlButton.Height + 30
            End If
            ' Centres the form in the primary screen's working area. The division yields a Double,
            ' which is rounded on assignment. For example, (1920 - 801) / 2 = 559.5 becomes 560.
            Me.Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
            Me.Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checking the box seeds both the date and time pickers with the current moment. Unchecking it
    ''' clears them to Nothing, so the reminder values are empty whenever the box is off.
    ''' </summary>
    Private Sub cbxReminder_CheckedChanged(sender As Object, e As EventArgs) Handles cbxReminder.CheckedChanged
        Try
            If Me.cbxReminder.Checked = True Then
                Me.pnlReminder.Enabled = True
                Me.dtpReminderDate.EditValue = Now
                Me.dtpReminderTime.EditValue = Now
            Else
                Me.pnlReminder.Enabled = False
                Me.dtpReminderDate.EditValue = Nothing
                Me.dtpReminderTime.EditValue = Nothing
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The recurrence choice can only be edited while repeating is on. Unchecking disables it but
    ''' leaves its selected value unchanged.
    ''' </summary>
    Private Sub cbxRepeatTask_CheckedChanged(sender As Object, e As EventArgs) Handles cbxRepeatTask.CheckedChanged
        Try
            If Me.cbxRepeatTask.Checked = True Then
                Me.rbtnTaskRecurrence.Enabled = True
            Else
                Me.rbtnTaskRecurrence.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region


End Class
