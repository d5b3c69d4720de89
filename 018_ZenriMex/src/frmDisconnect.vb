' A dialog for a lost connection that lets the user retry, change the stored server name, or quit
' the client. On load it runs the main form's Runtimer on that form's thread, hides the tray icon,
' and records a logged-out state in the current user's DVSB registry key. Checking chkServer
' enlarges the form to reveal the server name editor and disables Retry. btnOk saves a non-empty
' name to strServerName and the registry, then unchecks the box, which collapses the form again.
' Retry returns DialogResult.OK, while Cancel or any other close ends the application;
' blnCloseByButton tells FormClosing whether a button has already handled the exit.
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports DVCommon
Public Class frmDisconnect

    ''' <summary>
    ''' Chooses the shutdown path: True clears startTime and calls Application.Exit, while False
    ''' ends the process at once with End.
    ''' </summary>
    Public blnDispose As Boolean
    ''' <summary>
    ''' Set by Retry and Cancel so that FormClosing does not run its own shutdown branch a second
    ''' time.
    ''' </summary>
    Dim blnCloseByButton As Boolean = False
    Private Shared WM_QUERYENDSESSION As Integer = &H11

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    Public Sub New(ByVal blnDis As Boolean)
        ' This call is required by the Windows Form Designer.
        blnDispose = blnDis
        InitializeComponent()
    End Sub

    Private Sub chkServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkServer.CheckedChanged
        Try
            If chkServer.CheckState = CheckState.Checked Then
                ' Both branches show the editor prefilled with strServerName; a blank current name
                ' only adds the A117 notice first.
                If validName(Trim(strServerName)) = False Then
                    XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The form grows until its bottom edge sits 10 pixels below btnOk, which
                    ' exposes the editor; unchecking shrinks it to 5 pixels below btnOk's top,
                    ' which hides it.
                    Me.Height = btnOk.Location.Y + btnOk.Height + 10
                    txtSerName.Text = strServerName
                    btnRetry.Enabled = False
                Else
                    Me.Height = btnOk.Location.Y + btnOk.Height + 10
                    txtSerName.Text = strServerName
                    btnRetry.Enabled = False
                End If
            ElseIf chkServer.CheckState = CheckState.Unchecked Then
                Me.Height = btnOk.Location.Y + 5
                btnRetry.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmDisconnect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            objMain.Invoke(objMain.Runtimer, False)
            objMain.TaskNotify.Visible = False
            ' If the key is missing, OpenSubKey returns Nothing, and SetValue then throws; the
            ' Catch block below handles that.
            Using regKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True)
                regKey.SetValue("LIn", "False")
                regKey.SetValue("DVHANDLE", "")
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If validName(Trim(txtSerName.Text)) = False Then
                XtraMessageBox.Show(Message("A117"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The trimmed name is stored in both strServerName and the registry, so later
                ' reads of either one agree.
                strServerName = Trim(txtSerName.Text)
                Dim regKey As RegistryKey
                regKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True)
                regKey.SetValue("Server", txtSerName.Text.Trim)
                regKey.Close()
                ' Unchecking raises chkServer_CheckedChanged, which collapses the form and
                ' re-enables Retry.
                chkServer.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' To validate the changes in Server Name.
    ''' </summary>
    ''' <param name="strServer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function validName(ByVal strServer As String) As Boolean
        Try
            ' Only an empty string fails this check; callers trim first, so a name made only of
            ' spaces is rejected. In VB, Nothing also compares equal to "" here.
            If strServer = "" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        blnCloseByButton = True
        ' Setting DialogResult closes a modal dialog; the flag above makes FormClosing skip
        ' shutdown, so the caller can retry.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub frmDisconnect_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' This branch runs only for closes that did not come from Retry or Cancel, such as the
            ' title bar close button.
            If blnCloseByButton = False Then
                objMain.dvNotify.Visible = False
                Me.Visible = False
                If blnDispose = True Then
                    blnExit = True
                    Dim regKey As Microsoft.Win32.RegistryKey
                    regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", True)
                    regKey.SetValue("startTime", "")
                    Application.Exit()
                Else
                    End
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            blnCloseByButton = True
            objMain.dvNotify.Visible = False
            Me.Visible = False
            If blnDispose = True Then
                blnExit = True
                ' Close raises FormClosing, which does nothing here because blnCloseByButton was
                ' already set.
                Me.Close()
                Dim regKey As Microsoft.Win32.RegistryKey
                regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", True)
                regKey.SetValue("startTime", "")
                Application.Exit()
            Else
                End
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
