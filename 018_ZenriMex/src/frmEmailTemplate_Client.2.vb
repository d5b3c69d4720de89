Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmEmailTemplate_Client
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' A mail from template strTemplateID (EM00000011 is the quick e-mail) with the documents
    ''' strFileIDs (one id, or several joined by ♠) attached. Index placeholders in the subject and
    ''' body are the names of the indexes in double angle brackets, as &lt;&lt;Invoice No&gt;&gt;,
    ''' filled with the (first) document's values.
    ''' </summary>
    Public Sub New(ByVal strTemplateID As String, ByVal strFileIDs As String)
        Me.New()
        id = strTemplateID
        fileid = If(strFileIDs, "")
        Dim strFirst As String = fileid.Split("♠"c)(0)
        If strFirst.Length > 10 Then strFirst = strFirst.Substring(0, 10)
        dtindex = objDB.cmdDataTable("SELECT PROPERTYID, PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID = @FILEID",
            New ArrayList From {"FILEID"}, New ArrayList From {strFirst})
    End Sub

    ''' <summary>The template's own recipients (TO and BCC of ET_EMAILTEMPLATE_MASTER) are offered and chosen.</summary>
    Private Sub addtokens(ByVal template As MelranexBL.EMAILTEMPLATES)
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT ""TO"", BCC FROM ET_EMAILTEMPLATE_MASTER WHERE ID = @ID",
                New ArrayList From {"ID"}, New ArrayList From {id})
            If dt.Rows.Count = 0 Then Exit Sub
            ChooseTokens(TknTo, dt.Rows(0)("TO").ToString)
            ChooseTokens(TknBcc, dt.Rows(0)("BCC").ToString)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Shared Function Addresses(ByVal strList As String) As String()
        Return strList.Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).Where(Function(s) s <> "").ToArray
    End Function

    Private Sub ChooseTokens(ByVal tkn As TokenEdit, ByVal strList As String)
        Dim chosen As New List(Of String)
        For Each strAddress As String In Addresses(strList)
            If Not tkn.Properties.Tokens.Cast(Of TokenEditToken).Any(Function(t) String.Equals(CStr(t.Value), strAddress, StringComparison.OrdinalIgnoreCase)) Then
                tkn.Properties.Tokens.Add(New TokenEditToken(strAddress, strAddress))
            End If
            chosen.Add(strAddress)
        Next
        If chosen.Count > 0 Then tkn.EditValue = String.Join(", ", chosen)
    End Sub

    ''' <summary>The subject with its index placeholders filled.</summary>
    Private Function FormatMailSubject(ByVal dtAll As DataTable, ByVal dtValues As DataTable, ByVal strSubject As String) As String
        Return FillIndexes(dtAll, dtValues, strSubject, False)
    End Function

    ''' <summary>The HTML body with its index placeholders filled (values HTML-encoded).</summary>
    Private Function FormatMailBody(ByVal dtAll As DataTable, ByVal dtValues As DataTable, ByVal strBody As String) As String
        Return FillIndexes(dtAll, dtValues, strBody, True)
    End Function

    Private Shared Function FillIndexes(ByVal dtAll As DataTable, ByVal dtValues As DataTable, ByVal strText As String, ByVal blnHtml As Boolean) As String
        If String.IsNullOrEmpty(strText) OrElse dtAll Is Nothing Then Return If(strText, "")
        For Each drIndex As DataRow In dtAll.Rows
            Dim strName As String = drIndex("PROPERTYNAME").ToString
            Dim strValue As String = ""
            If dtValues IsNot Nothing Then
                Dim rows() As DataRow = dtValues.Select("PROPERTYID='" & drIndex("PROPERTYID").ToString.Replace("'", "''") & "'")
                If rows.Length > 0 Then strValue = rows(0)("PROPERTYVALUE").ToString
            End If
            If blnHtml Then
                strText = strText.Replace("&lt;&lt;" & Net.WebUtility.HtmlEncode(strName) & "&gt;&gt;", Net.WebUtility.HtmlEncode(strValue))
                strValue = Net.WebUtility.HtmlEncode(strValue)
            End If
            strText = strText.Replace("<<" & strName & ">>", strValue)
        Next
        Return strText
    End Function

    ''' <summary>
    ''' Sends the mail through the SMTP server of the server settings, with the attached vault
    ''' documents saved to a temporary folder first. Every address must be a valid one (A294).
    ''' </summary>
    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Try
            Dim strTo As String = If(TknTo.EditValue, "").ToString
            Dim strBcc As String = If(TknBcc.EditValue, "").ToString
            If Addresses(strTo).Length = 0 Then
                XtraMessageBox.Show(Me, Message("A234"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TknTo.Focus()
                Exit Sub
            End If
            For Each strAddress As String In Addresses(strTo).Concat(Addresses(strBcc))
                If Not MailRegex.IsMatch(strAddress) Then
                    XtraMessageBox.Show(Me, Message("A294") & " " & strAddress, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            WaitCursor()
            Dim lstFiles As New List(Of String)
            Dim strDir As String = Path.Combine(Path.GetTempPath(), "Melranex", "Mail", Guid.NewGuid.ToString("N"))
            Dim strIds As String = DvAttachment1.GetItemList()
            Dim names() As String = DvAttachment1.GetItemnNameList().Split("♠"c)
            Dim ids() As String = If(strIds = "", New String() {}, strIds.Split(","c))
            For i As Integer = 0 To ids.Length - 1
                Dim strLocal As String = DvAttachment1.GetPathByID(ids(i))
                If strLocal <> "" Then
                    lstFiles.Add(strLocal)
                Else
                    Dim strName As String = Path.GetFileName(If(i < names.Length, names(i), ids(i)))
                    Dim strTarget As String = Path.Combine(strDir, strName)
                    Directory.CreateDirectory(strDir)
                    If DownloadFile(strTarget, ids(i), False, True, Nothing, True, True) Then lstFiles.Add(strTarget)
                End If
            Next
            Dim strError As String = DVSendEmail.clsSendEmail.SendEmail(strTo, "", strBcc, If(txtFrom.Tag, SMTPSettings.SenderEmail).ToString, txtSub.Text,
                rcmessage.HtmlText, lstFiles, SMTPSettings.SMTPHost, SMTPSettings.PortNo, SMTPSettings.UserName, SMTPSettings.Pwd, SMTPSettings.EnabledSSL, FROMNAME)
            DefaultCursorSB()
            If strError <> "" Then
                XtraMessageBox.Show(Me, strError, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            For Each strId As String In ids
                If strId.StartsWith("FL") Then AddEvent(strId.Substring(0, Math.Min(10, strId.Length)), AuditEvent.Export, "E-mailed to " & strTo, AuditAccess.Access, 2)
            Next
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            DefaultCursorSB()
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The address book (frmListEmailCollection); when contacts were added, changed or deleted
    ''' there, the recipients offered are read again.
    ''' </summary>
    Private Sub btnAdrsbook_Click(sender As Object, e As EventArgs) Handles btnAdrsbook.Click
        Try
            Using frm As New frmListEmailCollection
                frm.ShowDialog(Me)
                If frm.blnemailcollectionchanged Then
                    Dim strTo As Object = TknTo.EditValue
                    Dim strBcc As Object = TknBcc.EditValue
                    TknTo.Properties.Tokens.Clear()
                    TknBcc.Properties.Tokens.Clear()
                    Dim dtContacts As DataTable = objDB.cmdDataTable("SELECT EMAILID, ENAME FROM EMAILCOLLECTION WHERE USERID = @USERID OR VISIBILITY = 0",
                        New ArrayList From {"USERID"}, New ArrayList From {strUserId})
                    For Each dr As DataRow In dtContacts.Rows
                        TknTo.Properties.Tokens.Add(New TokenEditToken(dr("ENAME").ToString, dr("EMAILID")))
                        TknBcc.Properties.Tokens.Add(New TokenEditToken(dr("ENAME").ToString, dr("EMAILID")))
                    Next
                    ChooseTokens(TknTo, If(strTo, "").ToString)
                    ChooseTokens(TknBcc, If(strBcc, "").ToString)
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>A recipient token shows its address as its tip.</summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            Dim tkn As TokenEdit = TryCast(e.SelectedControl, TokenEdit)
            If tkn Is Nothing Then Exit Sub
            Dim hi = tkn.CalcHitInfo(e.ControlMousePosition)
            If hi IsNot Nothing AndAlso hi.InToken Then e.Info = New DevExpress.Utils.ToolTipControlInfo(hi.Token, CStr(hi.Token.Value))
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
End Class
