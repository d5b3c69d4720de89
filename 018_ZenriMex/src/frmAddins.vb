' Records whether the plugin checkbox is ticked and closes with an OK dialog result when the user
' continues. The checkbox handler copies its state into the public blnCheck field through
' Checkplugins, so callers can read the choice afterwards.
Imports DVCommon

Public Class frmAddins
    Public blnCheck As Boolean = False
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Property Checkplugins As Boolean
        Get
            Return blnCheck
        End Get
        Set(value As Boolean)
            blnCheck = value
        End Set
    End Property
    Private Sub chkPlugins_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPlugins.CheckedChanged
        Checkplugins = chkPlugins.Checked
    End Sub

    Private Sub cmdContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinue.Click
        Try
            ' Setting the result before closing lets the caller receive OK.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub
    Public Function is64Bit() As Boolean

        Try
            Dim tstbl As Boolean = False
            ' An existing variable passes even if empty; an unset one gives Nothing, which VB
            ' compares as equal to "", so the result stays False.
            If (Environment.GetEnvironmentVariable("ProgramFiles(x86)") IsNot Nothing) OrElse _
            Environment.GetEnvironmentVariable("ProgramFiles(x86)") <> "" Then
                tstbl = True
            End If
            Return tstbl

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    Private Sub frmAddins_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub
End Class
