' Displays the product About box. On load it picks the edition name from global flags, reads the
' culture and version from the current user's registry, builds the label text and fades the form
' in. Clicking the label or Close fades the form out and closes it. Load errors are logged and
' shown only when show_error is set.
Imports Microsoft.Win32
Imports DVCommon

Public Class frmAbout
    ''' <summary>
    ''' Current opacity step, shared by the load fade-in and both fade-out handlers.
    ''' </summary>
    Dim Clear As Double

    Dim Max_Opacity As Integer = 1
    Dim i As Integer
    Private Sub PictureEdit1_Click(sender As Object, e As EventArgs) Handles lblAbout.Click
        Clear = 1
        ' Starting at 1 and subtracting 0.005 gives about 200 opacity steps before Clear drops
        ' below 0 and the form closes.
        Do
            Me.Opacity = Clear

            Clear = Clear - 0.005
        Loop Until (Clear < 0)

        Me.Close()
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            pnlDistributor.Visible = False
            ' If this key or value is missing, no culture is set and the distributor panel stays
            ' hidden.
            Dim lnCulture As String
            Using cultureKey As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\MELRANEX\DVSB", False)
                lnCulture = cultureKey?.GetValue("LNCULTURE")?.ToString()
            End Using
            ' Only tr-TR shows the distributor panel; de-DE is matched but changes nothing.
            If lnCulture = "tr-TR" Then
                pnlDistributor.Visible = True
            ElseIf lnCulture = "de-DE" Then
            End If


            Dim strText As String

            ' Ultimate is checked first, so it wins when both edition flags are set.
            If blnUltimate = True Then
                strText = "Melranex Ultimate Edition"
            ElseIf blnEnterpriseEdition = True Then
                strText = "Melranex Enterprise Edition"
            Else
                strText = "Melranex Small Business Edition"
            End If

            Dim versionValue As Object
            Using versionKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB")
                versionValue = versionKey?.GetValue("Version")
            End Using
            ' If the version key or value is missing, versionValue is Nothing and concatenates as
            ' empty text.
            lblAbout.Text = vbNewLine & "  <b>" & strText & " - " & My.Resources.lblAbout_Text1 & versionValue & "</b>" & vbNewLine + vbNewLine + "  " & My.Resources.lblAbout_Text2 & vbNewLine & vbNewLine + "  " & My.Resources.lblAbout_Text3 & " " & vbNewLine + "  " & My.Resources.lblAbout_Text4 & " " & vbNewLine + "  " & My.Resources.lblAbout_Text5 & " " + vbNewLine + vbNewLine + "  " + My.Resources.lblAbout_Text6 + " " & vbNewLine + "  " & My.Resources.lblAbout_Text7 & " " & vbNewLine + "  " & My.Resources.lblAbout_Text8
            If Me.Visible = False Then
                Me.Opacity = 0
                Me.Visible = True
            End If
            If Max_Opacity > 1 Then Max_Opacity = 1
            ' With Max_Opacity capped at 1 and Step 1, this runs twice, setting opacity 0 then 1,
            ' each after an empty counting delay loop.
            For Clear = 0 To Max_Opacity Step 1
                For i = 0 To 400000
                Next i
                Me.Opacity = Clear
                Me.Refresh()
            Next


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same fade-out as the label click before closing.
    ''' </summary>
    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Clear = 1
        Do
            Me.Opacity = Clear

            Clear = Clear - 0.005
        Loop Until (Clear < 0)

        Me.Close()
    End Sub
End Class
