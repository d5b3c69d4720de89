Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

''' <summary>
''' The main window's mail of documents (the user's mail program, Outlook, quick mail, templates),
''' public share links, file request links and signature requests (their views' commands), and
''' signing documents.
''' </summary>
Partial Public Class frmMain

#Region " Mail "
    ''' <summary>
    ''' The selected documents the user may export, taken out to a folder of their own under the
    ''' user's temporary folder: their local paths (and their ids).
    ''' </summary>
    Private Function SelectedDocumentFiles(ByRef lstIds As List(Of String)) As List(Of String)
        Dim lst As New List(Of String)
        lstIds = New List(Of String)
        Dim strDir As String = IO.Path.Combine(strDownloadPath, "Mail", Guid.NewGuid.ToString("N"))
        For Each item As String() In SelectedItems(Not blnClickOnGrid)
            If Not item(1).StartsWith("FL") Then Continue For
            If Not FileFolderRight(item(1), MainModule.RIGHT.EXPORT) Then
                XtraMessageBox.Show(Message("A49") & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Continue For
            End If
            IO.Directory.CreateDirectory(strDir)
            Dim strLocal As String = IO.Path.Combine(strDir, item(2))
            If DownloadFile(strLocal, item(1), False, True, Nothing, True, False) Then
                lst.Add(strLocal)
                lstIds.Add(item(1))
                AddEvent(item(1), AuditEvent.Export, String.Format(My.Resources.AuditRemarks_Export, My.Resources.ExportFromDefaultEmailClient, strLocal), AuditAccess.Access, 2)
            End If
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Files attached to a new mail of the user's mail program (his setting EMAILUSING: 0 Outlook,
    ''' 1 Simple MAPI); where neither is there, the client's own mail window sends them (quick mail).
    ''' </summary>
    Private Sub SendDocumentsByMail(ByVal lstFiles As List(Of String), ByVal strSubject As String, Optional ByVal lstIds As List(Of String) = Nothing)
        If lstFiles.Count = 0 Then Exit Sub
        Dim intUsing As Integer = CInt("0" & objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.EMAILUSING, Nothing))
        Dim blnSent As Boolean = False
        If intUsing = 0 Then
            blnSent = CreateEmailWithSignatureAndAttachments(strSubject, "", lstFiles)
        ElseIf intUsing = 1 Then
            blnSent = SendMailUsingSimpleMapi("", "", "", strSubject, lstFiles)
        End If
        If Not blnSent AndAlso lstIds IsNot Nothing AndAlso lstIds.Count > 0 Then QuickMail(lstIds)
    End Sub

    ''' <summary>Quick mail: the client's mail window (the quick e-mail template) with the documents attached, sent through the mail server.</summary>
    Private Sub QuickMail(ByVal lstIds As List(Of String))
        If lstIds.Count = 0 Then Exit Sub
        Using frm As New frmEmailTemplate_Client("EM00000011", String.Join("♠", lstIds))
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>E-mail (the File menu, the pop-up, Export's e-mail as attachment): the documents attached to a mail of the user's mail program.</summary>
    Private Sub mnuEmail_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuEmail.ItemClick, popEmail.ItemClick, popupTbDefaultEmail.ItemClick, popEmailasAttchment.ItemClick
        Try
            Dim lstIds As List(Of String) = Nothing
            Dim lstFiles As List(Of String) = SelectedDocumentFiles(lstIds)
            SendDocumentsByMail(lstFiles, String.Join(", ", lstFiles.Select(Function(f) IO.Path.GetFileName(f))), lstIds)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>MS Outlook: the documents attached to a new Outlook mail.</summary>
    Private Sub popMSOutlook_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popMSOutlook.ItemClick, popMSOutlookTb.ItemClick
        Try
            Dim lstIds As List(Of String) = Nothing
            Dim lstFiles As List(Of String) = SelectedDocumentFiles(lstIds)
            If lstFiles.Count = 0 Then Exit Sub
            If Not CreateEmailWithSignatureAndAttachments(String.Join(", ", lstFiles.Select(Function(f) IO.Path.GetFileName(f))), "", lstFiles) Then
                XtraMessageBox.Show(Message("A285"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Quick E-mail: the client's own mail window with the selected documents attached.</summary>
    Private Sub mnuQuickEmail_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuQuickEmail.ItemClick, popupTbQuickEmail.ItemClick
        Try
            Dim lstIds As New List(Of String)
            For Each item As String() In SelectedItems(Not blnClickOnGrid)
                If item(1).StartsWith("FL") AndAlso FileFolderRight(item(1), MainModule.RIGHT.EXPORT) Then lstIds.Add(item(1))
            Next
            QuickMail(lstIds)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The e-mail template menus of the main window: a command per template the user may use
    ''' (public ones and his own), each opening the mail window with the template and the
    ''' selected documents.
    ''' </summary>
    Public Sub ShowEmailTemplates()
        Try
            For Each subItem As BarSubItem In New BarSubItem() {BarSubEmailTemplate, BarSubEmailTempl}
                subItem.ItemLinks.Clear()
                For Each dr As DataRow In DbTable("SELECT ID, NAME FROM ET_EMAILTEMPLATE_MASTER WHERE VISIBILITY=1 OR EMAIL=@P0 OR FULLNAME=@P1 ORDER BY NAME", strUserEmail, strUserFullName).Rows
                    Dim item As New BarButtonItem With {.Caption = CStr(dr("NAME") & "").Replace("&", "&&"), .Tag = CStr(dr("ID")).Trim}
                    AddHandler item.ItemClick, AddressOf EmailTemplateItem_ItemClick
                    subItem.AddItem(item)
                Next
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub EmailTemplateItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim lstIds As New List(Of String)
        For Each item As String() In SelectedItems(Not blnClickOnGrid)
            If item(1).StartsWith("FL") AndAlso FileFolderRight(item(1), MainModule.RIGHT.EXPORT) Then lstIds.Add(item(1))
        Next
        Using frm As New frmEmailTemplate_Client(CStr(e.Item.Tag), String.Join("♠", lstIds))
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>E-mail Templates of the templates menu: the template manager on its e-mail page; the menus follow.</summary>
    Private Sub popupEmailTemplate_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupEmailTemplate.ItemClick
        Using frm As New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.Email)
            frm.ShowDialog(Me)
        End Using
        ShowEmailTemplates()
    End Sub

    ''' <summary>The PDF copy of a document (made as it is converted) attached to a new mail.</summary>
    Private Sub btnEmailPDFCopy_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles btnEmailPDFCopy.ItemClick
        Try
            Dim lstFiles As New List(Of String)
            Dim lstIds As List(Of String) = Nothing
            For Each strFile As String In SelectedDocumentFiles(lstIds)
                Dim strPdf As String = IO.Path.ChangeExtension(strFile, ".pdf")
                If IO.Path.GetExtension(strFile).ToUpper(Cl_En) = ".PDF" Then
                    lstFiles.Add(strFile)
                    Continue For
                End If
                Dim ms As New IO.MemoryStream(IO.File.ReadAllBytes(strFile))
                If ConvertToPDFDocument(CanOpenbyDevExpress(IO.Path.GetExtension(strFile)), IO.Path.GetExtension(strFile), "", strPdf, ms, Nothing) Then lstFiles.Add(strPdf)
            Next
            SendDocumentsByMail(lstFiles, String.Join(", ", lstFiles.Select(Function(f) IO.Path.GetFileName(f))))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Public share links and file request links "
    ''' <summary>Create Public Share Link of the tree and the grid: the link of the selection (a new one, or the one it has) through ShareLinkOperations.</summary>
    Private Sub mnuSharePubliclink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuSharePubliclink.ItemClick
        If ShareLinkOperations("Edit") Then
            blnrefillshare = True
            RefreshLinkView()
        End If
    End Sub

    ''' <summary>File Request Link of a folder: the folder's upload-request link (new, or the one it has).</summary>
    Private Sub mnuDocReqLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles mnuDocReqLink.ItemClick
        If RequestLnkOperations("Edit") Then
            blnrefillshare = True
            RefreshLinkView()
        End If
    End Sub

    ''' <summary>New share link for documents (or a folder) picked in the vault, from the share-link view.</summary>
    Private Sub tbtnShareNewFile_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnShareNewFile.ItemClick, tbtnShareNewFolder.ItemClick
        Try
            If Not ValidateShareLink() Then Exit Sub
            Dim blnFolder As Boolean = e IsNot Nothing AndAlso e.Item Is tbtnShareNewFolder
            Dim frm As New OpenVault.frmOpenvault(strUserId, If(blnFolder, "SCAN", "TASK"), "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
            Dim lstIds As New List(Of String), lstNames As New List(Of String)
            For Each objPath As Object In frm.arrIDPath
                Dim strId As String = IO.Path.GetFileName(CStr(objPath)).Trim
                Dim strPath As String = GetPath(strId, "N")
                lstIds.Add(strId)
                lstNames.Add(If(strPath.Contains(">"), IO.Path.GetFileName(strPath.Split(">"c)(1)), strId))
            Next
            Using frmLink As New frmPublicShareLink("NEW", String.Join(",", lstIds), String.Join("♠", lstNames))
                If frmLink.ShowDialog(Me) = DialogResult.OK Then RefreshLinkView()
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>New request link for a folder picked in the vault, from the request-link view.</summary>
    Private Sub tbtnNewReqLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnNewReqLink.ItemClick
        Try
            If Not ValidateShareLink() Then Exit Sub
            Dim frm As New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If frm.ShowDialog(Me) <> DialogResult.OK OrElse frm.arrIDPath.Count = 0 Then Exit Sub
            Dim strId As String = IO.Path.GetFileName(CStr(frm.arrIDPath(0))).Trim
            If Not FileFolderRight(strId, MainModule.RIGHT.NEWFILE) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strPath As String = GetPath(strId, "N")
            Using frmLink As New frmRequestLink("NEW", strId, If(strPath.Contains(">"), IO.Path.GetFileName(strPath.Split(">"c)(1)), strId))
                If frmLink.ShowDialog(Me) = DialogResult.OK Then RefreshLinkView()
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The link view shown: public share links (MWPS, MWPSL), request links (MWRL) or signature requests (MWSR).</summary>
    Private Function LinkView() As String
        If trvExplorer.FocusedNode Is Nothing Then Return ""
        Dim strTag As String = CStr(trvExplorer.FocusedNode.Tag)
        If strTag = "MWPSL" Then Return "MWPS"
        Return If(strTag = "MWPS" OrElse strTag = "MWRL" OrElse strTag = "MWSR", strTag, "")
    End Function

    ''' <summary>The token of the link view's focused link.</summary>
    Private Function FocusedToken() As String
        If gvActiveView Is Nothing OrElse gvActiveView.FocusedRowHandle < 0 OrElse gvActiveView.Columns("TOKENID") Is Nothing Then Return ""
        Return CStr(gvActiveView.GetFocusedRowCellValue("TOKENID") & "").Trim
    End Function

    ''' <summary>The link view is read again.</summary>
    Private Sub RefreshLinkView()
        If LinkView() = "" Then Exit Sub
        blnrefillshare = True
        FillTabPage()
    End Sub

    ''' <summary>The address of a link of the link view: the web portal's page with the token.</summary>
    Private Function LinkAddress(ByVal strToken As String) As String
        Dim strHost As String = CStr(DbScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@P0", "WEBHOST") & "")
        If strHost = "" OrElse strHost = "-1" Then Return ""
        Dim strPage As String = If(LinkView() = "MWRL", "requestlink.aspx", If(LinkView() = "MWSR", "signrequest.aspx", "sharedlink.aspx"))
        Return strHost.TrimEnd("/"c) & "/" & strPage & "?tokenid=" & strToken
    End Function

    ''' <summary>Copy Link: the focused link's address on the clipboard.</summary>
    Private Sub tbtnCopyLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnCopyLink.ItemClick, tbtnCopyMenuLink.ItemClick, popCopyShare.ItemClick
        Dim strToken As String = FocusedToken()
        If strToken = "" Then Exit Sub
        Dim strLink As String = LinkAddress(strToken)
        If strLink = "" Then
            XtraMessageBox.Show(Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Clipboard.SetText(strLink)
        XtraMessageBox.Show(Message("A362"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Open of the link menu: the link's documents (or the request's folder) are shown where they are.</summary>
    Private Sub tbtnopenmenulink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnopenmenulink.ItemClick
        Dim strToken As String = FocusedToken()
        If strToken = "" Then Exit Sub
        Dim strId As String = ""
        Select Case LinkView()
            Case "MWPS" : strId = CStr(DbScalar("SELECT DOCUMENTID FROM PUBLICSHARELINK WHERE TOKENID=@P0", strToken) & "").Split(","c)(0).Trim
            Case "MWRL" : strId = CStr(DbScalar("SELECT DESTFOLDERID FROM REQUESTLINK WHERE TOKENID=@P0", strToken) & "").Trim
            Case "MWSR" : strId = CStr(DbScalar("SELECT FIRST 1 FILEID FROM SIGNREQHISTORY_FILEINFO WHERE TOKENID=@P0", strToken) & "").Trim
        End Select
        If strId = "" Then Exit Sub
        If strId.StartsWith("FL") Then FileOpenCommon(strId, "", False, True) Else OpenLocation(strId)
    End Sub

    ''' <summary>Edit Link: the link's dialog (share or request link) opened on its token.</summary>
    Private Sub tbtnEditLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnEditLink.ItemClick, tbtnEditMenuLink.ItemClick, popEditShare.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            Dim blnOK As Boolean
            If LinkView() = "MWRL" Then
                Using frm As New frmRequestLink("EDIT", strToken)
                    blnOK = frm.ShowDialog(Me) = DialogResult.OK
                End Using
            ElseIf LinkView() = "MWSR" Then
                Using frm As New frmSignRequest_history(strToken, 0)
                    blnOK = frm.ShowDialog(Me) = DialogResult.OK
                End Using
            Else
                Using frm As New frmPublicShareLink("EDIT", strToken)
                    blnOK = frm.ShowDialog(Me) = DialogResult.OK
                End Using
            End If
            If blnOK Then RefreshLinkView()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Resend: the link mailed again to its recipients (the mail server of the server settings).</summary>
    Private Sub tbtnResendLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnResendLink.ItemClick, tbtnResendMenuLink.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            Dim strLink As String = LinkAddress(strToken)
            If strLink = "" Then
                XtraMessageBox.Show(Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim dt As DataTable
            If LinkView() = "MWRL" Then
                dt = DbTable("SELECT EMAILEDTO AS RECIPIENTS, SUBJECT, MESSAGE AS COMMENTS FROM REQUESTLINK WHERE TOKENID=@P0", strToken)
            ElseIf LinkView() = "MWSR" Then
                dt = DbTable("SELECT LIST(RECIPIENTEMAILID, ';') AS RECIPIENTS, CAST('' AS VARCHAR(10)) AS SUBJECT, CAST('' AS VARCHAR(10)) AS COMMENTS FROM SIGNREQHISTORY_RECIPIENT WHERE TOKENID=@P0", strToken)
            Else
                dt = DbTable("SELECT RECIPIENTS, SUBJECT, COMMENTS FROM PUBLICSHARELINK WHERE TOKENID=@P0", strToken)
            End If
            If dt.Rows.Count = 0 OrElse CStr(dt.Rows(0)("RECIPIENTS") & "").Trim = "" Then Exit Sub
            Dim strResult As String = DVSendEmail.clsSendEmail.SendEmail(CStr(dt.Rows(0)("RECIPIENTS")), "", "", DVCommon.SMTPSettings.SenderEmail, CStr(dt.Rows(0)("SUBJECT") & ""),
                                                                         CStr(dt.Rows(0)("COMMENTS") & "") & vbNewLine & vbNewLine & strLink, Nothing, DVCommon.SMTPSettings.SMTPHost, DVCommon.SMTPSettings.PortNo,
                                                                         DVCommon.SMTPSettings.UserName, DVCommon.SMTPSettings.Pwd, DVCommon.SMTPSettings.EnabledSSL, DVCommon.SMTPSettings.SenderName)
            If strResult <> "" Then
                XtraMessageBox.Show(strResult, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                XtraMessageBox.Show(Message("A362"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Expire: the focused link stops working now (its expiry is today).</summary>
    Private Sub tbtnExpireLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnExpireLink.ItemClick, tbtnExpireLinkMenu.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            If XtraMessageBox.Show(Message("A713"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
            If LinkView() = "MWRL" Then
                objDB.cmdExecuteNonQuery("UPDATE REQUESTLINK SET REQUIREEXPIRY=1, EXPIRYDATE=CURRENT_TIMESTAMP WHERE TOKENID=@T", New ArrayList From {"T"}, New ArrayList From {strToken})
            Else
                objDB.cmdExecuteNonQuery("UPDATE PUBLICSHARELINK SET EXPIRY=1, EXPIRYDATE=CURRENT_TIMESTAMP WHERE TOKENID=@T", New ArrayList From {"T"}, New ArrayList From {strToken})
            End If
            RefreshLinkView()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Delete: the focused link and its log are removed, after the user confirms.</summary>
    Private Sub tbtnDelShareLink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnDelShareLink.ItemClick, tbtnDeleteMenuLink.ItemClick, popDeleteShare.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            If XtraMessageBox.Show(Message("A14") & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Dim strTable As String = If(LinkView() = "MWRL", "REQUESTLINK", "PUBLICSHARELINK")
            objDB.cmdExecuteNonQuery("DELETE FROM " & strTable & "_LOG WHERE TOKENID=@T", New ArrayList From {"T"}, New ArrayList From {strToken})
            objDB.cmdExecuteNonQuery("DELETE FROM " & strTable & " WHERE TOKENID=@T", New ArrayList From {"T"}, New ArrayList From {strToken})
            RefreshLinkView()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Show Expired Links (and back): the link view lists the expired links, or the active ones.</summary>
    Private Sub tbtnShowExpiredlinks_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnShowExpiredlinks.ItemClick, tbtnShowHideReqActExpLinks.ItemClick, tbtnShwoComplLinks_SR.ItemClick
        Try
            If gvActiveView Is Nothing OrElse e Is Nothing Then Exit Sub
            Dim item As BarItem = e.Item
            Dim blnExpired As Boolean = Not (TypeOf item.Tag Is Boolean AndAlso CBool(item.Tag))
            item.Tag = blnExpired
            If item Is tbtnShwoComplLinks_SR AndAlso gvActiveView.Columns("STATUS") IsNot Nothing Then
                gvActiveView.ActiveFilterString = If(blnExpired, "[STATUS] <> '0'", "[STATUS] = '0'")
            ElseIf gvActiveView.Columns("EXPIRYDATE") IsNot Nothing Then
                gvActiveView.ActiveFilterString = If(blnExpired, "[EXPIRYDATE] < #" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "#", "IsNull([EXPIRYDATE]) Or [EXPIRYDATE] >= #" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "#")
            End If
            tbtnDelShareLink.Visibility = If(blnExpired AndAlso LinkView() <> "MWSR", BarItemVisibility.Always, BarItemVisibility.Never)
            tbtnResendLink.Enabled = Not blnExpired
            tbtnEditLink.Enabled = Not blnExpired
            tbtnExpireLink.Enabled = Not blnExpired
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The link menu's commands for the focused link and its kind.</summary>
    Private Sub popupShareLinkMenu_BeforePopup(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles popupShareLinkMenu.BeforePopup
        Dim strView As String = LinkView()
        If strView = "" OrElse FocusedToken() = "" Then
            e.Cancel = True
            Exit Sub
        End If
        Dim blnSR As Boolean = strView = "MWSR"
        Dim vis As Func(Of Boolean, BarItemVisibility) = Function(b) If(b, BarItemVisibility.Always, BarItemVisibility.Never)
        tbtnCopyMenuLink.Visibility = vis(Not blnSR)
        tbtnEditMenuLink.Visibility = vis(Not blnSR)
        tbtnResendMenuLink.Visibility = vis(True)
        tbtnExpireLinkMenu.Visibility = vis(Not blnSR)
        tbtnDeleteMenuLink.Visibility = vis(Not blnSR)
        tbtnCancelReqmenulink.Visibility = vis(blnSR)
        tbtnSignReqSUmmarymenulink.Visibility = vis(blnSR)
        tbtnSignCertificate.Visibility = vis(blnSR)
    End Sub

    ''' <summary>Report of a link: the share link report (or the request link report) of the focused link.</summary>
    Private Sub tbtnReportSharelink_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnReportSharelink.ItemClick
        tbtnReportMenu_ItemClick(sender, e)
    End Sub
#End Region

#Region " Signature requests and signing "
    ''' <summary>
    ''' Request Signature: the selected PDF documents are sent for signing to the recipients the
    ''' user names ("name &lt;address&gt;" or addresses, ";" between them): a signature request
    ''' (its files, recipients in order, log) and a mail to each with the portal's link.
    ''' </summary>
    Private Sub popSignRequest_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popSignRequest.ItemClick
        Try
            Dim items As List(Of String()) = SelectedItems(False).FindAll(Function(i) i(1).StartsWith("FL") AndAlso i(2).ToUpperInvariant.EndsWith(".PDF"))
            If items.Count = 0 Then Exit Sub
            For Each item As String() In items
                If IsCheckOut(item(1)) OrElse IsSignRequest(item(1)) OrElse Not FileFolderRight(item(1), MainModule.RIGHT.CREATEVERSION) Then
                    XtraMessageBox.Show(Message("A49") & vbNewLine & item(2), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            Dim strHost As String = CStr(DbScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@P0", "WEBHOST") & "")
            If strHost = "" OrElse strHost = "-1" Then
                XtraMessageBox.Show(Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim strRecipients As String = XtraInputBox.Show(String.Join(vbNewLine, items.Select(Function(i) i(2))), strDVTitleClient, "")
            If String.IsNullOrEmpty(strRecipients) Then Exit Sub
            Dim lstRecipients As New List(Of String())
            For Each strPart As String In strRecipients.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim strAddress As String = strPart.Trim, strName As String = ""
                If strAddress.Contains("<") AndAlso strAddress.EndsWith(">") Then
                    strName = strAddress.Substring(0, strAddress.IndexOf("<")).Trim
                    strAddress = strAddress.Substring(strAddress.IndexOf("<") + 1).TrimEnd(">"c).Trim
                End If
                If Not ValidEmailAddress(strAddress) Then
                    XtraMessageBox.Show(Message("A117") & vbNewLine & strAddress, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                lstRecipients.Add(New String() {If(strName = "", strAddress, strName), strAddress})
            Next
            Dim strToken As String = Guid.NewGuid.ToString("N").ToUpperInvariant
            objDB.cmdExecuteNonQuery("INSERT INTO SIGNREQUEST_HISTORY (TOKENID, USERID, USERNAME, CREATEDDATE, STATUS) VALUES (@T, @U, @N, CURRENT_TIMESTAMP, '0')",
                                     New ArrayList From {"T", "U", "N"}, New ArrayList From {strToken, strUserId, strUserFullName})
            For Each item As String() In items
                objDB.cmdExecuteNonQuery("INSERT INTO SIGNREQUEST_FILEINFO (TOKENID, FILEID) VALUES (@T, @F)", New ArrayList From {"T", "F"}, New ArrayList From {strToken, item(1)})
                objDB.cmdExecuteNonQuery("INSERT INTO SIGNREQHISTORY_FILEINFO (TOKENID, FILEID, FILENAMEPATH) VALUES (@T, @F, @P)", New ArrayList From {"T", "F", "P"}, New ArrayList From {strToken, item(1), GetPath(item(1), "N").Split(">"c).Last})
                AddEvent(item(1), AuditEvent.Share, strRecipients, AuditAccess.Access)
            Next
            Dim strLink As String = strHost.TrimEnd("/"c) & "/signrequest.aspx?tokenid=" & strToken
            For i As Integer = 0 To lstRecipients.Count - 1
                objDB.cmdExecuteNonQuery("INSERT INTO SIGNREQHISTORY_RECIPIENT (TOKENID, RECIPIENTNAME, RECIPIENTEMAILID, RECP_ORDER, STATUS, SENTON) VALUES (@T, @N, @E, @O, 'Sent', CURRENT_TIMESTAMP)",
                                         New ArrayList From {"T", "N", "E", "O"}, New ArrayList From {strToken, lstRecipients(i)(0), lstRecipients(i)(1), i + 1})
                DVSendEmail.clsSendEmail.SendEmail(lstRecipients(i)(1), "", "", DVCommon.SMTPSettings.SenderEmail, String.Join(", ", items.Select(Function(it) it(2))), strUserFullName & vbNewLine & strLink, Nothing,
                                                  DVCommon.SMTPSettings.SMTPHost, DVCommon.SMTPSettings.PortNo, DVCommon.SMTPSettings.UserName, DVCommon.SMTPSettings.Pwd, DVCommon.SMTPSettings.EnabledSSL, DVCommon.SMTPSettings.SenderName)
            Next
            objDB.cmdExecuteNonQuery("INSERT INTO SIGNREQHISTORY_EVENTLOG (TOKENID, ACTIVITYDATE, ACTIVITY, RECIPIENTEMAILID) VALUES (@T, CURRENT_TIMESTAMP, 'Sent', @U)", New ArrayList From {"T", "U"}, New ArrayList From {strToken, strUserId})
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The signature requests shown: all, pending, completed or cancelled, as the list of the tool bar says.</summary>
    Private Sub cmbSignRequestDisplay_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSignRequestDisplay.EditValueChanged
        If gvActiveView Is Nothing OrElse gvActiveView.Columns("STATUS") Is Nothing Then Exit Sub
        Dim obj As Object = cmbSignRequestDisplay.EditValue
        Dim intIndex As Integer = -1
        If TypeOf cmbSignRequestDisplay.Edit Is DevExpress.XtraEditors.Repository.RepositoryItemComboBox Then intIndex = CType(cmbSignRequestDisplay.Edit, DevExpress.XtraEditors.Repository.RepositoryItemComboBox).Items.IndexOf(obj)
        gvActiveView.ActiveFilterString = If(intIndex <= 0, "", "[STATUS] = '" & (intIndex - 1).ToString & "'")
    End Sub

    ''' <summary>Find of the signature requests: the grid's find panel.</summary>
    Private Sub tbtnSignReqFind_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSignReqFind.ItemClick
        If gvActiveView Is Nothing Then Exit Sub
        If gvActiveView.IsFindPanelVisible Then gvActiveView.HideFindPanel() Else gvActiveView.ShowFindPanel()
    End Sub

    ''' <summary>Summary: the signature request's details (files, recipients, log; password and expiry while it is open).</summary>
    Private Sub tbtnSignReqSummary_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSignReqSummary.ItemClick, tbtnSignReqSUmmarymenulink.ItemClick
        Dim strToken As String = FocusedToken()
        If strToken = "" Then Exit Sub
        Dim blnOpen As Boolean = CStr(DbScalar("SELECT STATUS FROM SIGNREQUEST_HISTORY WHERE TOKENID=@P0", strToken) & "").Trim = "0"
        Using frm As New frmSignRequest_history(strToken, If(blnOpen, 0, 1))
            frm.ShowDialog(Me)
        End Using
        RefreshLinkView()
    End Sub

    ''' <summary>Cancel Request: the open signature request is cancelled (its documents are free again).</summary>
    Private Sub tbtncancelreq_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtncancelreq.ItemClick, tbtnCancelReqmenulink.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            If CStr(DbScalar("SELECT USERID FROM SIGNREQUEST_HISTORY WHERE TOKENID=@P0", strToken) & "").Trim <> strUserId AndAlso Not blnIsAdmin Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If XtraMessageBox.Show(Message("A480"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then Exit Sub
            Using objReq As New MelranexBL.SignRequestMaster
                objReq.CancelRequest(strToken, strUserId)
            End Using
            RefreshLinkView()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Certificate: the signature request's certificate of what happened (who was asked, who
    ''' signed what and when) written as a PDF where the user says, then opened.
    ''' </summary>
    Private Sub tbtnSignCertificate_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSignCertificate.ItemClick, tbtnSignCertificate_1.ItemClick
        Try
            Dim strToken As String = FocusedToken()
            If strToken = "" Then Exit Sub
            Using objReq As New MelranexBL.SignRequestMaster
                If Not objReq.GetAllDetailsSignRequest(strToken, 1) Then Exit Sub
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine(strToken).AppendLine(objReq.UserName & "  " & CStr(objReq.CreatedDate)).AppendLine()
                For Each f As MelranexBL.SignRequest_FileInfo In objReq.SignFileInfo
                    sb.AppendLine(f.FileName)
                Next
                sb.AppendLine()
                For Each r As MelranexBL.SignRequest_Recipient In objReq.SignRecipient
                    sb.AppendLine(r.RecipientName & " <" & r.RecipientEmailID & ">  " & r.Status & "  " & CStr(r.LastActivityDate))
                Next
                sb.AppendLine()
                For Each ev As MelranexBL.SignRequest_EventLog In objReq.SignReqHistoryEventlog
                    sb.AppendLine(CStr(ev.ActivityDate) & "  " & ev.RecipientName & "  " & ev.FileName & "  " & ev.Activity & "  " & ev.IPAddress)
                Next
                Using dlg As New SaveFileDialog With {.Filter = "PDF|*.pdf", .FileName = strToken & ".pdf"}
                    If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    Using server As New DevExpress.XtraRichEdit.RichEditDocumentServer
                        server.LoadDocument(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(sb.ToString)), DevExpress.XtraRichEdit.DocumentFormat.PlainText)
                        Using fs As New IO.FileStream(dlg.FileName, IO.FileMode.Create)
                            server.ExportToPdf(fs)
                        End Using
                    End Using
                    Process.Start(New ProcessStartInfo(dlg.FileName) With {.UseShellExecute = True})
                End Using
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Signature log: the log of signature requests, their recipients and what they did (frmSignReq_AuditLog).</summary>
    Private Sub tbtnSignReqAuditLog_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnSignReqAuditLog.ItemClick, mnuShowSignatureLog.ItemClick
        Using frm As New frmSignReq_AuditLog
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Sign: the focused PDF document, checked out, opens in the signing window
    ''' (e-signature, or a digital one with blnDigital), which files the signed document as a new version.
    ''' </summary>
    Private Sub SignDocument(ByVal strId As String, ByVal blnDigital As Boolean)
        Try
            If Not strId.StartsWith("FL") Then Exit Sub
            Dim strName As String = CStr(DbScalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@P0", strId) & "")
            If Not strName.ToUpperInvariant.EndsWith(".PDF") Then Exit Sub
            If Not FileFolderRight(strId, MainModule.RIGHT.CREATEVERSION) Then
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If IsCheckOut(strId) AndAlso Not IsCheckoutByMe(strId) Then
                XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The signing window signs the checked-out copy and checks it in (or undoes the check-out),
            ' so the document is checked out first, as Check Out does it, without opening it.
            If Not IsCheckoutByMe(strId) Then
                Dim objCheck As New CLSCHECKINCHECKOUT(False, "", "")
                objCheck.SETCHECKOUTPARAMETER(False, False)
                Dim dt As New DataTable
                For Each strCol As String In New String() {"ID", "NAME", "LINKTO", "PATH"}
                    dt.Columns.Add(strCol)
                Next
                If Not objCheck.CHECKOUT(dt.Rows.Add(strId, strName, DBNull.Value, GetPath(strId, "N").Split(">"c)(0))) OrElse Not blnGlbCheckRights Then Exit Sub
            End If
            Dim strLocal As String = SetChekoutPath(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.CHECKOUTPATH)) & RemovePeriodFromFolderName(GetPath(strId, "N").Split(">"c)(1))
            Using frm As New frmSignDocument(strLocal, If(blnDigital, "1", "0"), strId)
                frm.ShowDialog(Me)
            End Using
            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnesign_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles tbtnesign.ItemClick
        blnClickOnGrid = True
        If gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 Then SignDocument(GridRowId(gvActiveView.GetFocusedDataRow()), False)
    End Sub

    Private Sub miSignDoc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miSignDoc.ItemClick
        SignDocument(WFDocumentId(), False)
    End Sub
#End Region

End Class
