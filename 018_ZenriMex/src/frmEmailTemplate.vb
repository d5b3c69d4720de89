' Hosts an email template editor control in a dialog that reports OK or Cancel to its caller. The
' constructor passes the control the shared connection string and, for "EDIT" or "NEW", the
' matching mode, the current user id and the template id. The control's FormClose event closes the
' dialog, and a sender button named btnSave gives OK.
Imports DVCommon.ModMain

Public Class frmEmailTemplate
    Dim strpopupclicked As String = ""

    Private strID As String
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Public Sub New(ByVal MODE As String, Optional ByVal ID As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        strID = ID

        EmailTemplate1.ConString = connectionString
        ' The comparison is case-sensitive, and any other MODE sets only the connection string.
        If MODE = "EDIT" Then

            EmailTemplate1.EditNewMode = EmailTemplates.EmailTemplate.Mode.EditNew
            EmailTemplate1.USERID = strUserId
            EmailTemplate1.emailTempid = ID

        ElseIf MODE = "NEW" Then
            EmailTemplate1.EditNewMode = EmailTemplates.EmailTemplate.Mode.AddNew
            EmailTemplate1.USERID = strUserId
            EmailTemplate1.emailTempid = ID

        End If

    End Sub


    Private Sub EmailTemplate1_FormClose(sender As Object) Handles EmailTemplate1.FormClose
        Try
            Me.Close()
            ' A sender that is not a SimpleButton makes TryCast return Nothing. Reading Name then
            ' throws, and the Catch logs it without setting DialogResult.
            If TryCast(sender, DevExpress.XtraEditors.SimpleButton).Name = "btnSave" Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.Cancel
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmEmailTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' The client title is prefixed to the designer caption.
            Me.Text = strDVTitleClient + " - " + Me.Text
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
