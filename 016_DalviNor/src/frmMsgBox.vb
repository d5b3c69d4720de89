' Shows a timed yes/no prompt whose answer the caller reads from DialogResult. Load starts
' tmrExitTime, and each tick counts down by parsing lblSeconds, so the label text itself is the
' counter. The public loginYes flag changes the flow: Yes then restarts the count at 30 and waits
' instead of answering, and reaching zero answers No and disposes the form. Handlers send errors
' to Main.WriteLog.
Partial Public Class frmMsgBox

    ''' <summary>
    ''' Read on every click and tick, so it must be set before the form is shown.
    ''' </summary>
    Public loginYes As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Try

            If loginYes = True Then
                cmdNo.Enabled = False
                Label1.Text = "Waiting for user login..."
                Label2.Text = "[Process will be cancelled in 30 Seconds]"
                ' Writing the label restarts the countdown, because the timer takes its count from
                ' this text.
                lblSeconds.Text = "30"
            Else
                ' On a modal form, setting DialogResult ends ShowDialog. Hiding instead of
                ' disposing leaves the form for the caller to read.
                Me.DialogResult = DialogResult.Yes
                Me.Visible = False
            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub cmdNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        Try


            Me.DialogResult = DialogResult.No
            Me.Dispose()

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmMsgBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Main.LoadApplicationIcon(Me)
            Call Me.tmrExitTime.Start()
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub tmrExitTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrExitTime.Tick
        Try

            ' The zero check runs before the decrement, so a label of 1 becomes 0 on one tick and
            ' closes on the next. Without loginYes the timer only stops and the form stays open.
            If CInt(lblSeconds.Text) < 1 Then
                tmrExitTime.Stop()
                If loginYes Then
                    Me.DialogResult = DialogResult.No
                    Me.Dispose()
                End If

            End If
            lblSeconds.Text = (CInt(lblSeconds.Text) - 1).ToString()
            ' Turns red once the count drops below 11, for example on the tick that moves it from
            ' 11 to 10.
            If CInt(lblSeconds.Text) < 11 Then
                lblSeconds.ForeColor = Color.Red
            End If
            Label3.Text = "Closing in " & lblSeconds.Text & " seconds...."
            If loginYes Then
                Label1.Text = "You are still not logged on. This rules processing will be skipped in " & lblSeconds.Text & " seconds if still not logged on"
            End If

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If show_error Then
                ex.ToString()
            End If
        End Try
    End Sub

    Public Sub LoginConvert()
        Try

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try

            ' Only changes the button's look. It sets no DialogResult and does not close the form.
            cmdOK.Enabled = False
            cmdOK.Text = "Waiting for user login.."
            Me.cmdOK.Width = 100

        Catch ex As Exception
            Call Main.WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
End Class
