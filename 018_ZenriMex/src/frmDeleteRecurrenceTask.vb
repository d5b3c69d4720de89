' A dialog that deletes a recurring task through clsTaskManipulation and then closes itself. The
' option selected in rbtnDeleteOptions only decides whether DeleteTask receives True or False.
' Every handler logs exceptions with WriteLog and shows them in a message box only when show_error
' is set.
Imports DVCommon
Public Class frmDeleteRecurrenceTask

    Private resources1 As System.ComponentModel.ComponentResourceManager

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        resources1 = New System.ComponentModel.ComponentResourceManager(GetType(frmDeleteRecurrenceTask))
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            ' Index 0 passes True and any other index passes False; both branches build the helper
            ' the same way, with two Nothing arguments.
            If rbtnDeleteOptions.SelectedIndex = 0 Then
                Dim objClsTaskManipulation As New clsTaskManipulation(Nothing, Nothing)
                objClsTaskManipulation.DeleteTask(True)
            Else
                Dim objClsTaskManipulation As New clsTaskManipulation(Nothing, Nothing)
                objClsTaskManipulation.DeleteTask(False)
            End If
            ' This is reached only when DeleteTask did not throw, so on failure the dialog stays
            ' open after the error is logged.
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub frmDeleteRecurrenceTask_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The form's designer caption is prefixed with the client title, for example "Title -
            ' Delete".
            Me.Text = strDVTitleClient & " - " & Me.Text
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
