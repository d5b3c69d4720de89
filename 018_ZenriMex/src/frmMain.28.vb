' Context-menu handlers on the main form share the focused or selected tree node or grid rows by
' public share link, upload request link or internal link, and open the default mail client.
' ShareLinkOperations and RequestLnkOperations follow the same path. They pick the target from the
' tree or the grid according to blnClickOnGrid and look up this user's existing link for it. They
' then reuse or renew that link, or save a new one with default settings. Finally they either
' email the URL by the method stored in the EMAILUSING user setting or put it on the clipboard.
' Both clipboard branches need FillHtmlClipboardOffsets to run on the fully assembled HTML before
' it is stored.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Services

Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports System.Collections
Imports MelranexBL

Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Columns

Imports DevExpress.XtraLayout
Imports System.IO
Imports System.Drawing
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraSearchLookEdit
Imports DevExpress.XtraTabbedMdi

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "GridOperations"
    ''' <summary>
    ''' Reads the EMAILUSING setting on every click, so a changed preference takes effect at once:
    ''' value 0 calls EmailDefaultClient(True), value 1 calls EmailDefaultClient(False), and any
    ''' other value does nothing.
    ''' </summary>
    Private Sub popDefaultEmailApp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popDefaultEmailApp.ItemClick
        Try
            If CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 0 Then 'Email Using Outlook !
                EmailDefaultClient(True)
            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 1 Then 'Email using Simple MAPI !
                EmailDefaultClient(False)
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same dispatch as popDefaultEmailApp_ItemClick, wired to a second bar item, so both entry
    ''' points behave the same as long as the two bodies are kept in step.
    ''' </summary>
    Private Sub popTbDefaultEmailApp_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popTbDefaultEmailApp.ItemClick
        Try
            If CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 0 Then 'Email Using Outlook !
                EmailDefaultClient(True)
            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 1 Then 'Email using Simple MAPI !
                EmailDefaultClient(False)
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The Boolean result of ShareLinkOperations is discarded here; failures inside it are already
    ''' reported by message box or logged there.
    ''' </summary>
    Private Sub submnuCopyExternalLink_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCopyExternalLink.ItemClick
        Try
            ShareLinkOperations("Copy")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    Private Sub submnuEmailExternalLink_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuEmailExternalLink.ItemClick
        Try
            ShareLinkOperations("Email")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    Private Sub submnuEditExternalLink_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuEditExternalLink.ItemClick
        Try
            ShareLinkOperations("Edit")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a link was emailed or copied, when an edit dialog was confirmed, or when
    ''' the user declines to renew an expired link. Returns False on a rejected selection, a missing
    ''' web host, a missing right, a cancelled dialog or an exception. An EMAILUSING value other
    ''' than 0 or 1 reaches the end of the function, which yields the default False. OpName must be
    ''' exactly "Copy", "Email" or "Edit"; other text saves a new link but neither copies nor sends
    ''' it.
    ''' </summary>
    Private Function ShareLinkOperations(ByVal OpName As String) As Boolean
        Try

            Dim DocID As String
            Dim DocName As String

            If blnClickOnGrid = False Then
                ' In the tree only the file-name part of the node's PATH value is the document id,
                ' so a PATH of "a\b\123" yields "123"; column 0 supplies the display name.
                DocID = trvExplorer.FocusedNode("PATH")
                DocID = System.IO.Path.GetFileName(DocID)
                DocName = trvExplorer.FocusedNode(0)
            Else
                If gvActiveView.GetSelectedRows.Count = 1 Then
                    DocID = gvActiveView.GetFocusedRowCellValue("ID")
                    DocName = gvActiveView.GetFocusedRowCellValue("NAME")
                    ' Rows whose ID is "DR" are identified by their PATH value instead of the ID
                    ' column, the same rule the multi-row loop below applies.
                    If DocID = "DR" Then DocID = gvActiveView.GetFocusedRowCellValue("PATH")

                    ' For Multiple cases in detail view.
                    If IIf(gvActiveView.GetFocusedRowCellValue("DOCTYPE") <> "0", True, False) Then
                        ' A single selected row whose DOCTYPE is not "0" is refused outright,
                        ' whereas in a multi-row selection such rows are only skipped.
                        XtraMessageBox.Show((Message("SS_5")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If

                ElseIf gvActiveView.GetSelectedRows.Count > 1 Then ' For Multiple cases in detail view.
                    ' arr and arrName are filled in step, so index i in both refers to the same
                    ' row. Only DOCTYPE "0" rows are collected, so if none qualify DocID stays
                    ' Nothing and the check below stops the operation.
                    Dim arr As New ArrayList
                    Dim arrName As New ArrayList
                    For i = 0 To gvActiveView.GetSelectedRows.Count - 1
                        If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "DOCTYPE").ToString = "0" Then
                            If gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "ID").ToString = "DR" Then
                                arr.Add(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "PATH").ToString)
                            Else
                                arr.Add(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "ID").ToString)
                            End If
                            arrName.Add(gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(i), "NAME").ToString)
                        End If
                    Next

                    ' IDs are joined with commas and names with "♠". For example, rows (ID 12,
                    ' NAME A) and (ID DR, PATH p, NAME B) give DocID "12,p" and DocName "A♠B". The
                    ' "♠" separator is later split again when the email subject is built.
                    For i = 0 To arr.Count - 1
                        If i = 0 Then
                            DocID = arr.Item(i).ToString
                            DocName = arrName.Item(i).ToString
                        Else
                            DocID = DocID + "," + arr.Item(i).ToString
                            DocName = DocName + "♠" + arrName.Item(i).ToString
                        End If
                    Next
                End If
            End If

            ' Catches an empty grid selection and a multi-selection with no DOCTYPE "0" row, both
            ' of which leave DocID unassigned.
            If DocID Is Nothing Then
                XtraMessageBox.Show((Message("SS_5")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

            Dim objShare As MelranexBL.MelranexSharedLink.ShareLink = New MelranexBL.MelranexSharedLink.ShareLink
            Dim dtChkExift As DataTable
            ' The lookup is by the combined DocID and the current user, so the same set of
            ' documents shared by another user, or in another order, is not found as existing.
            dtChkExift = objShare.CheckForExistingShareLink(DocID, strUserId)
            Dim WebServerNameorIP As String
            Dim strSubject As String
            Dim strSharedLnk As String
            Dim strExLinkText As String

            WebServerNameorIP = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'")

            ' The WEBHOST setting is the prefix of every generated URL; "-1" and empty are both
            ' treated as not configured, and the stop happens before anything is saved.
            If WebServerNameorIP = "-1" Or WebServerNameorIP = "" Or WebServerNameorIP = String.Empty Then
                XtraMessageBox.Show(Me, Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dim strTokenID As String

            If dtChkExift.Rows.Count > 0 Then
                ' Only the first returned row is used, for its token, expiry date and stored
                ' subject.
                strTokenID = dtChkExift.Rows(0)("TOKENID").ToString
                ' A link whose EXPIRYDATE is not yet past is reused as is: "Edit" opens it in the
                ' edit dialog, while "Copy" and "Email" rebuild the URL from the existing token
                ' and subject without saving anything.
                If Now <= dtChkExift.Rows(0)("EXPIRYDATE") Then
                    ' if exist stop duplicate entry
                    If OpName = "Edit" Then
                        Dim frmShareLink As New frmPublicShareLink("EDIT", strTokenID)
                        If frmShareLink.ShowDialog() = DialogResult.OK Then
                            ' blnrefillshare is set before FillTabPage so the refresh reloads the
                            ' share data after the edit.
                            blnrefillshare = True
                            FillTabPage()
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        strSharedLnk = WebServerNameorIP + "/sharedlink.aspx?tokenid=" + strTokenID
                        strSubject = dtChkExift.Rows(0)("SUBJECT").ToString
                    End If
                ElseIf XtraMessageBox.Show((Message("A713")), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    Dim frmShareLink As New frmPublicShareLink("EDIT", strTokenID)
                    If frmShareLink.ShowDialog() = DialogResult.OK Then
                        blnrefillshare = True
                        FillTabPage()
                        If OpName = "Edit" Then
                            Return True
                        Else
                            strSharedLnk = WebServerNameorIP + "/sharedlink.aspx?tokenid=" + strTokenID
                            strSubject = dtChkExift.Rows(0)("SUBJECT").ToString
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If
            Else
                ' Creating a new link, as opposed to reusing one, requires the CREATEPUBLICLINKS
                ' application right.
                If Applicationright(APPRIGHT.CREATEPUBLICLINKS) Then

                    If OpName = "Edit" Then
                        ' The NEW dialog saves the link itself, and unlike the edit paths this
                        ' branch does not set blnrefillshare or call FillTabPage.
                        Dim frmShareLink As New frmPublicShareLink("NEW", DocID, DocName)
                        If frmShareLink.ShowDialog() = DialogResult.OK Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' The token comes from the database function SHARE_GETTOKENID and is saved
                        ' below under the same value that goes into the URL.
                        strTokenID = objDB.cmdExecuteScalar("SELECT DBO.SHARE_GETTOKENID()").ToString
                        strSharedLnk = WebServerNameorIP + "/sharedlink.aspx?tokenid=" + strTokenID

                        Dim strSplitName As String = ""
                        ' Up to two names are shown in full, separated by commas; with more, only
                        ' the first two are kept and the SLAndOther resource text is appended. For
                        ' example "A♠B" gives "A,B", and "A♠B♠C" gives "A,B " followed by that
                        ' text and "...".
                        If DocName.Contains("♠") Then
                            Dim arrName = DocName.Split("♠")
                            If arrName.Count <= 2 Then
                                strSplitName = DocName.Replace("♠", ",")
                            Else
                                For iVal = 0 To 1
                                    If strSplitName = "" Then
                                        strSplitName = arrName(iVal)
                                    Else
                                        strSplitName = strSplitName + "," + arrName(iVal)
                                    End If
                                Next iVal
                                strSplitName = strSplitName + " " + My.Resources.SLAndOther + "..."
                            End If
                        Else
                            strSplitName = DocName
                        End If

                        ' A DocID of "FL-1" gets an empty subject; every other target gets the
                        ' PS_Subject resource followed by the joined names.
                        If DocID = "FL-1" OrElse DocID = "FL-1" Then
                            strSubject = ""
                        Else
                            strSubject = My.Resources.PS_Subject + strSplitName
                        End If

                    End If


                    ' Defaults for a link created without the dialog: no recipient or password
                    ' requirement, downloads allowed, no watermark, two-factor off, and expiry 30
                    ' days after today's date. Saving happens before the URL is copied or mailed,
                    ' so the link exists when it is used.
                    objShare.TOKENID = strTokenID
                    objShare.USERID = strUserId
                    objShare.REQUIRERECIPIENT = False
                    objShare.REQUIREPASSWORD = False
                    objShare.PASSWORD = String.Empty
                    objShare.DISABLEDOWNLOAD = False
                    objShare.EXPIRY = True
                    objShare.EXPIRYDATE = DateAdd(DateInterval.Day, 30, Now.Date)
                    objShare.RECIPIENTS = String.Empty
                    objShare.SUBJECT = strSubject
                    objShare.COMMENTS = String.Empty
                    objShare.CREATIONDATE = Now.Date
                    objShare.DOCUMENTID = DocID
                    objShare.WATERMARKPDF = False 'Watermark-False
                    objShare.WATERMARKids = ""
                    objShare.SENDEMAIL = True '2fa-send mail by default true
                    objShare.TWOFA_ENABLE = False '2fa-Enable 2fa-False
                    objShare.SaveSharedLink(SharedSaveMode.SAVE, objShare)
                Else
                    XtraMessageBox.Show((Message("A49")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

ExistingLink:

            ' Both the email body and the HTML clipboard fragment use this anchor, with the URL as
            ' both the target and the visible text.
            strExLinkText = "<br><br><a href='" + strSharedLnk + "'>" + strSharedLnk + "</a>"

            If OpName = "Email" Then
                ' The existing comments on the 0 and 1 branches name the two mail paths; the
                ' Boolean result of either helper is passed straight back to the caller.
                If CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 0 Then ' Email Using Outlook !
                    If CreateEmailWithSignatureAndAttachments(strSubject, strExLinkText) = True Then Return True Else Return False
                ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 1 Then 'Email using Simple MAPI !
                    If SendMailUsingSimpleMapi(, , strExLinkText, strSubject) = True Then Return True Else Return False
                End If
            ElseIf OpName = "Copy" Then
                Dim beginHtmlFragment As String = "<HTML><BODY><!--StartFragment -->"
                Dim endHtmlFragment As String = "<!--EndFragment --></BODY></HTML>"

                ' The header follows the Windows HTML clipboard format. Each offset starts as a
                ' 10-character placeholder so that the real 10-digit values can replace it without
                ' changing any later byte position.
                Dim HTMLTextWithTags As String = "Version:1.0" & vbCrLf &
                            "StartHTML:aaaaaaaaaa" & vbCrLf &
                            "EndHTML:bbbbbbbbbb" & vbCrLf &
                            "StartFragment:cccccccccc" & vbCrLf &
                            "EndFragment:dddddddddd" & vbCrLf & beginHtmlFragment & strExLinkText & endHtmlFragment
                HTMLTextWithTags = FillHtmlClipboardOffsets(HTMLTextWithTags)
                Dim data As New DataObject
                ' The plain-text format carries only the bare URL, so pasting into a text-only
                ' target gives the link without markup.
                data.SetData(DataFormats.Html, HTMLTextWithTags)
                data.SetData(DataFormats.Text, strSharedLnk)
                ' Passing True keeps the data on the clipboard after the application exits.
                Clipboard.SetDataObject(data, True)
                Return True
            End If
        Catch ex As Exception
            WriteLogError(, ex)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Computes UTF-8 byte offsets for the HTML clipboard header. StartHTML is the byte count
    ''' before "&lt;HTML&gt;", StartFragment the count up to the end of the start marker,
    ''' EndFragment the count before the last end marker, and EndHTML the total. With the fixed
    ''' header above, StartHTML is 105 and StartFragment 138. An ASCII link of 40 characters makes
    ''' the anchor 103 bytes, so EndFragment is 241 and EndHTML 274. The D10 format keeps every
    ''' replacement exactly as long as its placeholder, so the offsets measured before replacing
    ''' stay correct.
    ''' </summary>
    Private Function FillHtmlClipboardOffsets(ByVal html As String) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim startHtml As Integer = enc.GetByteCount(html.Substring(0, html.IndexOf("<HTML>", StringComparison.Ordinal)))
        Dim startFrag As Integer = enc.GetByteCount(html.Substring(0, html.IndexOf("<!--StartFragment -->", StringComparison.Ordinal) + "<!--StartFragment -->".Length))
        Dim endFrag As Integer = enc.GetByteCount(html.Substring(0, html.LastIndexOf("<!--EndFragment -->", StringComparison.Ordinal)))
        Dim endHtml As Integer = enc.GetByteCount(html)
        Return html.Replace("StartHTML:aaaaaaaaaa", "StartHTML:" & startHtml.ToString("D10")).Replace("EndHTML:bbbbbbbbbb", "EndHTML:" & endHtml.ToString("D10")).Replace("StartFragment:cccccccccc", "StartFragment:" & startFrag.ToString("D10")).Replace("EndFragment:dddddddddd", "EndFragment:" & endFrag.ToString("D10"))
    End Function

    ''' <summary>
    ''' The Boolean result of RequestLnkOperations is discarded; it reports its own messages and
    ''' logs its own errors.
    ''' </summary>
    Private Sub submnuCopyUploadLnk_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCopyUploadLnk.ItemClick
        Try
            RequestLnkOperations("Copy")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    Private Sub submnuEmailUploadLnk_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuEmailUploadLnk.ItemClick
        Try
            RequestLnkOperations("Email")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    Private Sub submnuEditUploadLnk_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuEditUploadLnk.ItemClick
        Try
            RequestLnkOperations("Edit")
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same reuse, renew or create flow as ShareLinkOperations, but for upload request
    ''' links, and jumps to linkcreation once a URL and subject are known. The grid path reads only
    ''' the focused row, whatever else is selected.
    ''' </summary>
    Private Function RequestLnkOperations(ByVal opName As String) As Boolean
        Try
            Dim DocID As String
            Dim DocName As String

            If blnClickOnGrid = False Then
                DocID = System.IO.Path.GetFileName(trvExplorer.FocusedNode("PATH"))
                DocName = trvExplorer.FocusedNode(0)
            Else
                ' Only the first two characters of ID are compared, so any ID starting with "DR"
                ' switches to the PATH value. An ID shorter than two characters throws, and the
                ' exception is logged with a False result.
                If gvActiveView.GetFocusedRowCellValue("ID").ToString.Substring(0, 2) = "DR" Then
                    DocID = gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PATH")
                Else
                    DocID = gvActiveView.GetFocusedRowCellValue("ID")
                End If
                DocName = gvActiveView.GetFocusedRowCellValue("NAME")
            End If
            Dim objShare As MelranexBL.MelranexRequestLink.RequestLink = New MelranexBL.MelranexRequestLink.RequestLink
            Dim dtChkExift As DataTable
            ' Existing request links are looked up by target id and current user, separately from
            ' share links.
            dtChkExift = objShare.CheckForExistingRequestLink(DocID, strUserId)

            Dim WebServerNameorIP As String
            WebServerNameorIP = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'")

            If WebServerNameorIP = "-1" Or WebServerNameorIP = "" Or WebServerNameorIP = String.Empty Then
                XtraMessageBox.Show(Me, Message("A453"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dim strSubject As String
            Dim strExLinkText As String
            Dim strSharedLnk As String
            Dim strTokenID As String

            If dtChkExift.Rows.Count > 0 Then
                strTokenID = dtChkExift.Rows(0)("TOKENID").ToString
                ' if exist stop duplicate entry
                If Now <= dtChkExift.Rows(0)("EXPIRYDATE") Then

                    If opName = "Edit" Then
                        Dim frmRequestLink As New frmRequestLink("EDIT", strTokenID)
                        If frmRequestLink.ShowDialog() = DialogResult.OK Then
                            blnrefillshare = True
                            FillTabPage()
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        strSharedLnk = WebServerNameorIP + "/requestlink.aspx?tokenid=" + strTokenID
                        strSubject = dtChkExift.Rows(0)("SUBJECT").ToString
                        GoTo linkcreation
                    End If
                ElseIf XtraMessageBox.Show((Message("A713")), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.OK Then
                    Dim frmRequestLink As New frmRequestLink("EDIT", strTokenID)
                    If frmRequestLink.ShowDialog() = DialogResult.OK Then
                        blnrefillshare = True
                        FillTabPage()
                        If opName = "Edit" Then
                            Return True
                        Else
                            strSharedLnk = WebServerNameorIP + "/requestlink.aspx?tokenid=" + strTokenID
                            strSubject = dtChkExift.Rows(0)("SUBJECT").ToString
                            GoTo linkcreation
                        End If
                    Else
                        Return False
                    End If
                Else
                    Return True
                End If


            Else
                ' A new request link needs both the CREATEPUBLICLINKS application right and the
                ' NEWFILE right on the target folder, since uploads through the link create files
                ' there.
                If Applicationright(APPRIGHT.CREATEPUBLICLINKS) Then
                    'check new file right
                    If Not (FileFolderRight(, , MainModule.RIGHT.NEWFILE, DocID) = True) Then
                        XtraMessageBox.Show((Message("A49")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                    If opName = "Edit" Then
                        ' Unlike the edit paths, a confirmed NEW dialog sets blnrefillshare but
                        ' does not call FillTabPage.
                        Dim frmRequestLink As New frmRequestLink("NEW", DocID, DocName)
                        If frmRequestLink.ShowDialog() = DialogResult.OK Then
                            blnrefillshare = True
                            Return True
                        Else
                            Return False
                        End If
                    End If
                    strTokenID = objDB.cmdExecuteScalar("SELECT DBO.SHARE_GETTOKENID()").ToString
                    strSharedLnk = WebServerNameorIP + "/requestlink.aspx?tokenid=" + strTokenID
                    Dim strPath() As String = New String(2) {}
                    Dim arrInfo() As String = New String(2) {}
                    ' GetPath is split on ">", and element 1 is used as the location and element 0
                    ' as the destination. Prefixing "Documents\" and then taking everything after
                    ' the first backslash returns element 1 unchanged: "Projects\Q1" becomes
                    ' "Documents\Projects\Q1" and then "Projects\Q1" again. An empty element stays
                    ' empty. The preallocated arrays are replaced by the Split result, so a path
                    ' without ">" throws on index 1 and ends in the catch.
                    strPath = GetPath(DocID, "N").Split(">")
                    arrInfo(0) = ("Documents\" + strPath(1).ToString)
                    arrInfo(0) = arrInfo(0).ToString.Substring(arrInfo(0).ToString.IndexOf("\") + 1, (arrInfo(0).ToString.Length - arrInfo(0).ToString.IndexOf("\")) - 1).ToString
                    arrInfo(1) = strPath(0).ToString


                    ' The subject, the title and DESTFOLDERID all use the last backslash segment.
                    ' For example, a location of "Projects\Q1" gives the title "Q1".
                    strSubject = My.Resources.RL_DocumentRequestFor + " " + "'" + arrInfo(0).ToString.Split("\").Last + "'"

                    ' Defaults for a request link created without the dialog: expiry 30 days after
                    ' today, size and count limits on with FILESIZE 25 and FILECOUNT 10, no
                    ' extension filter, no password, and the creator is the one notified.
                    objShare.TOKENID = strTokenID
                    objShare.CREATEDBY = strUserId
                    objShare.LOCATIONPATH = arrInfo(0).ToString
                    objShare.DESTFOLDERID = arrInfo(1).ToString.Split("\").Last
                    objShare.REQUIRESENDER = False
                    objShare.REQUIREEXPIRY = True
                    objShare.REQUIREPASSWORD = False
                    objShare.PASSWORD = String.Empty
                    objShare.EXPIRYDATE = DateAdd(DateInterval.Day, 30, Now.Date)
                    objShare.REQUIREFILESIZE = True
                    objShare.REQUIREEXTENSION = False
                    objShare.REQUIREFILECOUNT = True
                    objShare.FILESIZE = 25
                    objShare.EXTENSIONS = String.Empty
                    objShare.FILECOUNT = 10
                    objShare.TITLE = arrInfo(0).ToString.Split("\").Last
                    objShare.NOTIFYUSERS = strUserId
                    objShare.SUBJECT = strSubject
                    objShare.MESSAGE = String.Empty
                    objShare.EMAILEDTO = String.Empty
                    objShare.SENDEMAIL = True
                    objShare.SaveRequestLink(RequestSaveMode.SAVE, objShare)
                Else
                    XtraMessageBox.Show((Message("A49")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
' Every path that builds a URL converges here: reuse and renewal by GoTo, and new links by falling
' through after the save.
linkcreation:
            strExLinkText = "<br><br><a href='" + strSharedLnk + "'>" + strSharedLnk + "</a>"
            If opName = "Email" Then
                If CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 0 Then ' Email Using Outlook !
                    If CreateEmailWithSignatureAndAttachments(strSubject, strExLinkText) = True Then Return True Else Return False
                ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 1 Then 'Email using Simple MAPI !
                    If SendMailUsingSimpleMapi(, , strExLinkText, strSubject) = True Then Return True Else Return False
                End If
            ElseIf opName = "Copy" Then
                Dim beginHtmlFragment As String = "<HTML><BODY><!--StartFragment -->"
                Dim endHtmlFragment As String = "<!--EndFragment --></BODY></HTML>"
                ' The same HTML clipboard layout as in ShareLinkOperations; its placeholders must
                ' match the strings FillHtmlClipboardOffsets replaces, character for character.
                Dim HTMLTextWithTags As String = "Version:1.0" & vbCrLf &
                                        "StartHTML:aaaaaaaaaa" & vbCrLf &
                                        "EndHTML:bbbbbbbbbb" & vbCrLf &
                                        "StartFragment:cccccccccc" & vbCrLf &
                                        "EndFragment:dddddddddd" & vbCrLf & beginHtmlFragment & strExLinkText & endHtmlFragment
                HTMLTextWithTags = FillHtmlClipboardOffsets(HTMLTextWithTags)

                Dim data As New DataObject
                data.SetData(DataFormats.Html, HTMLTextWithTags)
                data.SetData(DataFormats.Text, strSharedLnk)
                Clipboard.SetDataObject(data, True)
                Return True
            End If
        Catch ex As Exception
            WriteLogError(, ex)
            Return False
        End Try
    End Function


    Private Sub submnuCopyInternalLnk_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuCopyInternalLnk.ItemClick
        Try
            CopyInternalLink()
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an id-to-name table: in tree mode it holds one entry keyed by txtUnqID.Text, and in
    ''' grid mode one entry per selected row keyed by its ID. Hashtable.Add throws on a duplicate
    ''' ID, and the exception is logged with no email sent.
    ''' </summary>
    Private Sub submnuEmailInternalLnk_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles submnuEmailInternalLnk.ItemClick
        Try
            Dim strValue As String
            Dim hstLnkList = New Hashtable()
            If blnClickOnGrid = False Then
                strValue = (trvExplorer.FocusedNode(0)).ToString
                hstLnkList.Add(txtUnqID.Text, strValue)
            Else
                For Each rwHandle As Integer In gvActiveView.GetSelectedRows()
                    hstLnkList.Add((gvActiveView.GetRowCellValue(rwHandle, gvActiveView.Columns("ID"))).ToString, (gvActiveView.GetRowCellValue(rwHandle, gvActiveView.Columns("NAME"))).ToString)
                Next
            End If
            ' The result of SetDVRLTextToClipBoard is treated as text and split on "♠", and only
            ' the part before the first "♠" becomes the email body.
            Dim bodyText As String = CStr(SetDVRLTextToClipBoard(hstLnkList, True)).Split("♠")(0)
            ' The mail is opened with an empty subject; as elsewhere, an EMAILUSING value other
            ' than 0 or 1 sends nothing.
            If CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 0 Then
                CreateEmailWithSignatureAndAttachments("", bodyText)
            ElseIf CInt(objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.EMAILUSING)) = 1 Then
                SendMailUsingSimpleMapi(, , bodyText, "")
            End If
        Catch ex As Exception
            WriteLogError(, ex)
        End Try
    End Sub
#End Region

End Class
