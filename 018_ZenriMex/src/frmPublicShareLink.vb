Imports DevExpress.XtraEditors

''' <summary>
''' A public share link of documents, new ("NEW" with the document ids and names, "♠" between
''' names) or opened by its token ("EDIT"): subject, recipients and comments, whether recipients
''' must identify themselves, a password, no downloading, an expiry date, and whether the link
''' is mailed. OK stores it (MelranexBL ShareLink).
''' </summary>
Public Class frmPublicShareLink
    Inherits XtraForm

    Friend WithEvents txtSubject As New TextEdit
    Friend WithEvents txtRecipients As New TextEdit
    Friend WithEvents txtComments As New MemoEdit
    Friend WithEvents chkRequireRecipient As New CheckEdit
    Friend WithEvents chkRequirePassword As New CheckEdit
    Friend WithEvents txtPassword As New TextEdit
    Friend WithEvents chkDisableDownload As New CheckEdit
    Friend WithEvents chkExpiry As New CheckEdit
    Friend WithEvents dtpExpiry As New DateEdit
    Friend WithEvents chkSendEmail As New CheckEdit
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton
    Private ReadOnly objLink As New MelranexBL.MelranexSharedLink.ShareLink

    Public Sub New(ByVal strMode As String, ByVal strId As String, Optional ByVal strDocNames As String = "")
        Text = strDVTitleClient & " - Public Share Link"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(440, 360)
        Dim y As Integer = 12
        For Each pair As Object() In New Object()() {New Object() {"Subject", txtSubject}, New Object() {"Recipients", txtRecipients}, New Object() {"Comments", txtComments}}
            Dim lbl As New LabelControl With {.Text = CStr(pair(0))}
            lbl.SetBounds(12, y + 3, 90, 16)
            Dim ctl As Control = CType(pair(1), Control)
            ctl.SetBounds(108, y, 320, If(ctl Is txtComments, 60, 22))
            Controls.AddRange(New Control() {lbl, ctl})
            y += If(ctl Is txtComments, 68, 30)
        Next
        For Each chk As CheckEdit In New CheckEdit() {chkRequireRecipient, chkRequirePassword, chkDisableDownload, chkExpiry, chkSendEmail}
            chk.SetBounds(12, y, 200, 20)
            Controls.Add(chk)
            y += 26
        Next
        chkRequireRecipient.Text = "Recipients must identify themselves"
        chkRequirePassword.Text = "Password"
        chkDisableDownload.Text = "No downloading"
        chkExpiry.Text = "Expires on"
        chkSendEmail.Text = "Mail the link"
        txtPassword.Properties.PasswordChar = "*"c
        txtPassword.SetBounds(218, chkRequirePassword.Top, 210, 22)
        dtpExpiry.SetBounds(218, chkExpiry.Top, 210, 22)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(262, 322, 80, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(348, 322, 80, 26)
        Controls.AddRange(New Control() {txtPassword, dtpExpiry, cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel

        If String.Equals(strMode, "EDIT", StringComparison.OrdinalIgnoreCase) Then
            Dim dt As DataTable = DbTable("SELECT * FROM PUBLICSHARELINK WHERE TOKENID=@P0", strId)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                Dim Txt As Func(Of String, String) = Function(c) If(IsDBNull(dr(c)), "", CStr(dr(c)))
                Dim Bln As Func(Of String, Boolean) = Function(c) Not IsDBNull(dr(c)) AndAlso CBool(dr(c))
                objLink.TOKENID = strId
                objLink.DOCUMENTID = Txt("DOCUMENTID")
                objLink.CREATIONDATE = If(IsDBNull(dr("CREATIONDATE")), Now.Date, CDate(dr("CREATIONDATE")))
                objLink.WATERMARKPDF = Bln("WATERMARKPDF")
                objLink.WATERMARKids = Txt("WATERMARKIDS")
                objLink.TWOFA_ENABLE = Bln("TWOFA_ENABLE")
                txtSubject.Text = Txt("SUBJECT")
                txtRecipients.Text = Txt("RECIPIENTS")
                txtComments.Text = Txt("COMMENTS")
                chkRequireRecipient.Checked = Bln("REQUIRERECIPIENT")
                chkRequirePassword.Checked = Bln("REQUIREPASSWORD")
                txtPassword.Text = If(Txt("PASSWORD") = "", "", DecryptString(Txt("PASSWORD")))
                chkDisableDownload.Checked = Bln("DISABLEDOWNLOAD")
                chkExpiry.Checked = Bln("EXPIRY")
                ' An expired link gets a new month from today.
                dtpExpiry.EditValue = If(IsDBNull(dr("EXPIRYDATE")) OrElse CDate(dr("EXPIRYDATE")) < Now, Now.Date.AddDays(30), CDate(dr("EXPIRYDATE")))
                chkSendEmail.Checked = Bln("SENDEMAIL")
            End If
        Else
            objLink.TOKENID = CStr(objDB.cmdExecuteScalar("SELECT DBO.SHARE_GETTOKENID()", False))
            objLink.DOCUMENTID = strId
            objLink.CREATIONDATE = Now.Date
            Dim names() As String = strDocNames.Split("♠"c)
            txtSubject.Text = My.Resources.PS_Subject & If(names.Length <= 2, String.Join(",", names), names(0) & "," & names(1) & " " & My.Resources.SLAndOther & "...")
            chkExpiry.Checked = True
            dtpExpiry.EditValue = Now.Date.AddDays(30)
            chkSendEmail.Checked = True
        End If
        txtPassword.Enabled = chkRequirePassword.Checked
        dtpExpiry.Enabled = chkExpiry.Checked
    End Sub

    Private Sub frmPublicShareLink_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub chkRequirePassword_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRequirePassword.CheckedChanged
        txtPassword.Enabled = chkRequirePassword.Checked
    End Sub

    Private Sub chkExpiry_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkExpiry.CheckedChanged
        dtpExpiry.Enabled = chkExpiry.Checked
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Try
            If chkRequirePassword.Checked AndAlso txtPassword.Text = "" Then
                XtraMessageBox.Show(Me, "Give the password.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPassword.Focus()
                Exit Sub
            End If
            If (chkRequireRecipient.Checked OrElse chkSendEmail.Checked) AndAlso txtRecipients.Text.Trim = "" Then
                XtraMessageBox.Show(Me, "Give the recipients.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtRecipients.Focus()
                Exit Sub
            End If
            objLink.USERID = strUserId
            objLink.SUBJECT = txtSubject.Text.Trim
            objLink.RECIPIENTS = txtRecipients.Text.Trim
            objLink.COMMENTS = txtComments.Text.Trim
            objLink.REQUIRERECIPIENT = chkRequireRecipient.Checked
            objLink.REQUIREPASSWORD = chkRequirePassword.Checked
            objLink.PASSWORD = If(chkRequirePassword.Checked, EncryptString(txtPassword.Text), "")
            objLink.DISABLEDOWNLOAD = chkDisableDownload.Checked
            objLink.EXPIRY = chkExpiry.Checked
            objLink.EXPIRYDATE = If(chkExpiry.Checked AndAlso dtpExpiry.EditValue IsNot Nothing, CDate(dtpExpiry.EditValue), Now.Date.AddYears(100))
            objLink.SENDEMAIL = chkSendEmail.Checked
            objLink.SaveSharedLink(MelranexBL.SharedSaveMode.SAVE, objLink)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
