Imports DevExpress.XtraEditors

''' <summary>
''' A file request link, by which people outside upload documents into a folder: new ("NEW" with
''' the folder's id and name) or opened by its token ("EDIT"): title, subject, message and who it
''' is mailed to, whether senders identify themselves, a password, an expiry date, limits on the
''' size (MB), kinds and number of files. OK stores it (MelranexBL RequestLink).
''' </summary>
Public Class frmRequestLink
    Inherits XtraForm

    Friend WithEvents txtTitle As New TextEdit
    Friend WithEvents txtSubject As New TextEdit
    Friend WithEvents txtEmailTo As New TextEdit
    Friend WithEvents txtMessage As New MemoEdit
    Friend WithEvents chkRequireSender As New CheckEdit
    Friend WithEvents chkRequirePassword As New CheckEdit
    Friend WithEvents txtPassword As New TextEdit
    Friend WithEvents chkExpiry As New CheckEdit
    Friend WithEvents dtpExpiry As New DateEdit
    Friend WithEvents chkFileSize As New CheckEdit
    Friend WithEvents spnFileSize As New SpinEdit
    Friend WithEvents chkExtensions As New CheckEdit
    Friend WithEvents txtExtensions As New TextEdit
    Friend WithEvents chkFileCount As New CheckEdit
    Friend WithEvents spnFileCount As New SpinEdit
    Friend WithEvents chkSendEmail As New CheckEdit
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton
    Private ReadOnly objLink As New MelranexBL.MelranexRequestLink.RequestLink

    Public Sub New(ByVal strMode As String, ByVal strId As String, Optional ByVal strFolderName As String = "")
        Text = strDVTitleClient & " - File Request Link"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(460, 440)
        Dim y As Integer = 12
        For Each pair As Object() In New Object()() {New Object() {"Title", txtTitle}, New Object() {"Subject", txtSubject}, New Object() {"Mail to", txtEmailTo}, New Object() {"Message", txtMessage}}
            Dim lbl As New LabelControl With {.Text = CStr(pair(0))}
            lbl.SetBounds(12, y + 3, 90, 16)
            Dim ctl As Control = CType(pair(1), Control)
            ctl.SetBounds(108, y, 340, If(ctl Is txtMessage, 60, 22))
            Controls.AddRange(New Control() {lbl, ctl})
            y += If(ctl Is txtMessage, 68, 30)
        Next
        For Each row As Object() In New Object()() {New Object() {chkRequireSender, Nothing}, New Object() {chkRequirePassword, txtPassword}, New Object() {chkExpiry, dtpExpiry},
                                                    New Object() {chkFileSize, spnFileSize}, New Object() {chkExtensions, txtExtensions}, New Object() {chkFileCount, spnFileCount}, New Object() {chkSendEmail, Nothing}}
            CType(row(0), Control).SetBounds(12, y, 200, 20)
            Controls.Add(CType(row(0), Control))
            If row(1) IsNot Nothing Then
                CType(row(1), Control).SetBounds(218, y, 230, 22)
                Controls.Add(CType(row(1), Control))
            End If
            y += 28
        Next
        chkRequireSender.Text = "Senders must identify themselves"
        chkRequirePassword.Text = "Password"
        chkExpiry.Text = "Expires on"
        chkFileSize.Text = "Largest file (MB)"
        chkExtensions.Text = "Only these kinds (.pdf,.docx)"
        chkFileCount.Text = "Most files"
        chkSendEmail.Text = "Mail the link"
        txtPassword.Properties.PasswordChar = "*"c
        cmdOK.Text = "OK"
        cmdOK.SetBounds(282, 404, 80, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(368, 404, 80, 26)
        Controls.AddRange(New Control() {cmdOK, cmdCancel})
        AcceptButton = cmdOK
        CancelButton = cmdCancel

        If String.Equals(strMode, "EDIT", StringComparison.OrdinalIgnoreCase) Then
            Dim dt As DataTable = DbTable("SELECT * FROM REQUESTLINK WHERE TOKENID=@P0", strId)
            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)
                Dim Txt As Func(Of String, String) = Function(c) If(IsDBNull(dr(c)), "", CStr(dr(c)))
                Dim Bln As Func(Of String, Boolean) = Function(c) Not IsDBNull(dr(c)) AndAlso CBool(dr(c))
                objLink.TOKENID = strId
                objLink.LOCATIONPATH = Txt("LOCATIONPATH")
                objLink.DESTFOLDERID = Txt("DESTFOLDERID").Trim
                objLink.NOTIFYUSERS = Txt("NOTIFYUSERS")
                txtTitle.Text = Txt("TITLE")
                txtSubject.Text = Txt("SUBJECT")
                txtEmailTo.Text = Txt("EMAILEDTO")
                txtMessage.Text = Txt("MESSAGE")
                chkRequireSender.Checked = Bln("REQUIRESENDER")
                chkRequirePassword.Checked = Bln("REQUIREPASSWORD")
                txtPassword.Text = If(Txt("PASSWORD") = "", "", DecryptString(Txt("PASSWORD")))
                chkExpiry.Checked = Bln("REQUIREEXPIRY")
                dtpExpiry.EditValue = If(IsDBNull(dr("EXPIRYDATE")) OrElse CDate(dr("EXPIRYDATE")) < Now, Now.Date.AddDays(30), CDate(dr("EXPIRYDATE")))
                chkFileSize.Checked = Bln("REQUIREFILESIZE")
                spnFileSize.Value = If(IsDBNull(dr("FILESIZE")), 25, CDec(dr("FILESIZE")))
                chkExtensions.Checked = Bln("REQUIREEXTENSION")
                txtExtensions.Text = Txt("EXTENSIONS")
                chkFileCount.Checked = Bln("REQUIREFILECOUNT")
                spnFileCount.Value = If(IsDBNull(dr("FILECOUNT")), 10, CDec(dr("FILECOUNT")))
                chkSendEmail.Checked = Bln("SENDEMAIL")
            End If
        Else
            objLink.TOKENID = CStr(objDB.cmdExecuteScalar("SELECT DBO.SHARE_GETTOKENID()", False))
            Dim strPath() As String = GetPath(strId, "N").Split(">"c)
            Dim strLocation As String = If(strPath.Length > 1, strPath(1), strFolderName)
            objLink.LOCATIONPATH = strLocation
            objLink.DESTFOLDERID = IO.Path.GetFileName(strPath(0))
            objLink.NOTIFYUSERS = strUserId
            Dim strLast As String = strLocation.Split("\"c).Last
            txtTitle.Text = strLast
            txtSubject.Text = My.Resources.RL_DocumentRequestFor & " '" & strLast & "'"
            chkExpiry.Checked = True
            dtpExpiry.EditValue = Now.Date.AddDays(30)
            chkFileSize.Checked = True
            spnFileSize.Value = 25
            chkFileCount.Checked = True
            spnFileCount.Value = 10
            chkSendEmail.Checked = True
        End If
        EnableFields()
    End Sub

    Private Sub frmRequestLink_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
    End Sub

    Private Sub EnableFields()
        txtPassword.Enabled = chkRequirePassword.Checked
        dtpExpiry.Enabled = chkExpiry.Checked
        spnFileSize.Enabled = chkFileSize.Checked
        txtExtensions.Enabled = chkExtensions.Checked
        spnFileCount.Enabled = chkFileCount.Checked
    End Sub

    Private Sub Options_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkRequirePassword.CheckedChanged, chkExpiry.CheckedChanged, chkFileSize.CheckedChanged, chkExtensions.CheckedChanged, chkFileCount.CheckedChanged
        EnableFields()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Try
            If chkRequirePassword.Checked AndAlso txtPassword.Text = "" Then
                XtraMessageBox.Show(Me, "Give the password.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPassword.Focus()
                Exit Sub
            End If
            If chkSendEmail.Checked AndAlso txtEmailTo.Text.Trim = "" Then
                XtraMessageBox.Show(Me, "Give whom the link is mailed to.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtEmailTo.Focus()
                Exit Sub
            End If
            objLink.CREATEDBY = strUserId
            objLink.TITLE = txtTitle.Text.Trim
            objLink.SUBJECT = txtSubject.Text.Trim
            objLink.EMAILEDTO = txtEmailTo.Text.Trim
            objLink.MESSAGE = txtMessage.Text.Trim
            objLink.REQUIRESENDER = chkRequireSender.Checked
            objLink.REQUIREPASSWORD = chkRequirePassword.Checked
            objLink.PASSWORD = If(chkRequirePassword.Checked, EncryptString(txtPassword.Text), "")
            objLink.REQUIREEXPIRY = chkExpiry.Checked
            objLink.EXPIRYDATE = If(chkExpiry.Checked AndAlso dtpExpiry.EditValue IsNot Nothing, CDate(dtpExpiry.EditValue), Now.Date.AddYears(100))
            objLink.REQUIREFILESIZE = chkFileSize.Checked
            objLink.FILESIZE = CInt(spnFileSize.Value)
            objLink.REQUIREEXTENSION = chkExtensions.Checked
            objLink.EXTENSIONS = txtExtensions.Text.Trim
            objLink.REQUIREFILECOUNT = chkFileCount.Checked
            objLink.FILECOUNT = CInt(spnFileCount.Value)
            objLink.SENDEMAIL = chkSendEmail.Checked
            objLink.SaveRequestLink(MelranexBL.RequestSaveMode.SAVE, objLink)
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
End Class
