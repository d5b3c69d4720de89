' Handles text commands given to MessageParse. Each command is a '?'-separated string whose
' leading keyword picks one branch: saving, checking in, undoing or taking a checkout, viewing or
' attaching vault files, importing dropped or sent files, watching a file, and opening or
' re-saving checkout copies. Most branches show a dialog, then store a '|'-separated answer in
' ReturnMessageIPC through ReturnMessage, and some also send a follow-up IMPORT or CHECKIN command
' through clsSendAddinsIPC. State is shared across calls through the shared frmImport form, which
' decides whether a drop opens a new import window or adds to the open one, and through the fields
' openDLGSMB, openDLGDropFolder, openidpath and strLocalpath. Helpers at the end keep deletions
' and downloads inside the checkout and drop folders, copy folder trees and try to free a locked
' file.
Imports System.Windows.Forms
Imports DVSBIPC
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports System.Runtime.InteropServices
Imports OpenVault
Imports DVCommon
Imports MelranexBL.MelranexUserSettings

''' <summary>
''' Derives from NativeWindow so an instance can be attached to a window handle; IDisposable is
''' implemented only to release that handle.
''' </summary>
Public Class clsIPC
    Inherits NativeWindow
    Implements IDisposable
    ''' <summary>
    ''' Outgoing channel; after a successful save, check-in, undo or picked checkout, and after a
    ''' new send-to import window closes, a matching IMPORT or CHECKIN command goes out through it.
    ''' </summary>
    Public clsSendAddinsIPC As New clsDVIPC()
    Private fileName As String
    ''' <summary>
    ''' Scratch value for the local path that GetPath returns for a vault ID; it is cut at the first
    ''' '&gt;' and reduced to a folder before that folder's last name goes to EditHashTable.
    ''' </summary>
    Private strLocalpath As String
    ''' <summary>
    ''' Vault ID path picked in the drop-folder dialog, without its leading backslash, or empty when
    ''' the import wizard setting is on; it persists between calls and is handed to each new import
    ''' form.
    ''' </summary>
    Private openidpath As String
    ''' <summary>
    ''' Answer to the last command handled; each branch that answers overwrites it, and branches
    ''' that end without answering leave the previous text in place, so read it right after each
    ''' call.
    ''' </summary>
    Public ReturnMessageIPC As String
    ''' <summary>
    ''' Backs EnableLocalSave; every import form built in MessageParse copies it into
    ''' btnsavelocal.Visible.
    ''' </summary>
    Public _blnEnableLocalSave As Boolean = False
    ''' <summary>
    ''' Vault browser shared by the checkout, view and attach branches; WithEvents routes its
    ''' NewCabinetFolder event to openDLGSMB_NewCabinetFolder.
    ''' </summary>
    Private WithEvents openDLGSMB As frmOpenvault
    ''' <summary>
    ''' Folder picker for dropped or sent files; it is kept between calls so that a second request
    ''' while it is still open only brings it forward.
    ''' </summary>
    Private WithEvents openDLGDropFolder As frmOpenvault
    ''' <summary>
    ''' Identity passed with every command sent through clsSendAddinsIPC.
    ''' </summary>
    Private Const DOCSVAULT_IDENTITY_SB = "DOCSVAULT_IDENTITY_SMB_V5.7"
    Const WM_COPYDATA As Int32 = &H4A
    Const WM_CLOSE = &H10
    Const WM_DESTROY = &H2

    ''' <summary>
    ''' ANSI variant of the user32 call that maps a message name to a system-wide message number.
    ''' </summary>
    Private Declare Function RegisterWindowMessage Lib "user32" Alias "RegisterWindowMessageA" (ByVal lpString As String) As IntPtr
    ''' <summary>
    ''' Queues a message for a window and returns without waiting for it to be handled.
    ''' </summary>
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As IntPtr, ByVal wParam As Int32, ByVal lParam As IntPtr) As IntPtr

    Private Structure ImportAttrib
        Public SourceFilePath As String
        Public IDpath As String
    End Structure

    ''' <summary>
    ''' Untyped (Object) property; the value is converted to Boolean when stored, and it must be set
    ''' before a command builds an import form to affect that form.
    ''' </summary>
    Public Property EnableLocalSave
        Get
            Return _blnEnableLocalSave
        End Get
        Set(ByVal Value)
            _blnEnableLocalSave = Value
        End Set
    End Property
    ''' <summary>
    ''' return message.
    ''' </summary>
    ''' <param name="message"></param>
    ''' <param name="addinType"></param>
    ''' <remarks></remarks>
    Private Sub ReturnMessage(ByVal message As String, Optional addinType As String = "")
        ' Only the message text is kept; it replaces any earlier answer.
        ReturnMessageIPC = message
    End Sub
    ''' <summary>
    ''' Dispatches with StartsWith on the leading keyword, then splits the whole string on '?' and
    ''' reads fields by fixed position. A message with too few fields throws
    ''' IndexOutOfRangeException, which the outer Catch logs without setting an answer.
    ''' </summary>
    Public Sub MessageParse(ByVal IPCmessage As String)
        ' strUserId is refreshed from the current user's registry on every call, before any
        ' branch, because the vault dialogs below are opened for that user.
        strUserId = Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("SYSLG")
        Try
            ' Save branch: strTemp(1), strTemp(3) and the last field are echoed back, and the
            ' import form receives the whole message; blnAddinsCheckOut stays True while that form
            ' is open and is cleared on every outcome.
            If IPCmessage.StartsWith("ADSV?") Then
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                blnAddinsCheckOut = True
                ' Assigns the shared frmImport, which the drop and send branches test to decide
                ' between a new window and the one already open.
                frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.Addins, IPCmessage)
                frmImport.ShowInTaskbar = True
                frmImport.chkImportDelete.Visible = False
                frmImport.btnAdd.Enabled = False
                frmImport.TopMost = True
                frmImport.btnsavelocal.Visible = EnableLocalSave

                ' The wait dialog and cursor are cleared before ShowDialog so that the modal form
                ' can be used.
                WaitDialogFormClose()
                DefaultCursorSB()
                Dim strAddinIdPath() As String
                Dim dr As DialogResult = frmImport.ShowDialog()
                ' OK answers with status 1 and the two paths, Abort answers status 2, and any
                ' other result answers status 0.
                If dr = Windows.Forms.DialogResult.OK Then

                    strAddinIdPath = frmImport.filePath
                    blnAddinsCheckOut = False
                    ' Even with a non-empty filePath, blnCancelOverwrite turns the answer into
                    ' status 0.
                    If strAddinIdPath.Length > 0 AndAlso Not blnCancelOverwrite Then
                        ' For "ADSV?a?b?c?d", strTemp is {ADSV,a,b,c,d}; the answer is "DVSV|a|" +
                        ' path0 + "|" + path1 + "|1|c", and the IMPORT command ends with "?c?d".
                        ReturnMessage("DVSV|" + strTemp(1) + "|" + strAddinIdPath(0) + "|" + strAddinIdPath(1) + "|1|" + strTemp(3))
                        clsSendAddinsIPC.setAndSendMessage("IMPORT?" & frmImport.strFolderHeader & "?" & strTemp(3) & "?" & strTemp(strTemp.Length - 1), DOCSVAULT_IDENTITY_SB)
                        ' An empty second path replaces the status-1 answer with status 0,
                        ' although the IMPORT command has already been sent by then.
                        If Not String.IsNullOrEmpty(strAddinIdPath(1)) Then

                            ' Trace: a GetPath result of "C:\A\B\f.doc>x" is cut to
                            ' "C:\A\B\f.doc", reduced to "C:\A\B", and "B" goes to EditHashTable;
                            ' a result without '>' changes nothing.
                            strLocalpath = GetPath(strAddinIdPath(1))
                            If strLocalpath.Contains(">") Then
                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                                strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                                EditHashTable(IO.Path.GetFileName(strLocalpath))
                            End If
                        Else
                            ReturnMessage("DVSV||||0")
                        End If
                    Else
                        ReturnMessage("DVSV||||0")
                    End If
                ElseIf dr = Windows.Forms.DialogResult.Abort Then
                    ' Abort clears the flag and disposes the form before answering with status 2.
                    blnAddinsCheckOut = False
                    frmImport.Dispose()
                    ReturnMessage("DVSV||||2")
                Else
                    blnAddinsCheckOut = False
                    frmImport.Dispose()
                    ReturnMessage("DVSV||||0")
                End If
                frmImport.Dispose()
            ElseIf IPCmessage.StartsWith("ADCI?") Then 'call from documents
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                ' Lets pending window messages, such as painting of the wait dialog, run before
                ' the check-in form is built.
                Application.DoEvents()
                Dim objCI_N As frmCheckin_new
                If strTemp(3) = "SV" Then
                    objCI_N = New frmCheckin_new(strTemp(2), frmCheckin_new.OpenMode.Addins, "", "")
                Else
                    objCI_N = New frmCheckin_new(strTemp(2), frmCheckin_new.OpenMode.AddinsHideform, "", "")
                End If
                Application.DoEvents()
                WaitDialogFormClose()
                DefaultCursorSB()
                Dim dr As DialogResult = objCI_N.ShowDialog
                If dr = Windows.Forms.DialogResult.OK Then
                    ' Both answers echo the ID and mode; for "ADCI?x?ID?SV", OK gives
                    ' "DVCI|1|ID|SV" and any other result gives "DVCI|0|ID|SV".
                    ReturnMessage("DVCI|1|" + strTemp(2) + "|" + strTemp(3))

                    'Manage Addins Message
                    clsSendAddinsIPC.setAndSendMessage("CHECKIN?" & strTemp(2), DOCSVAULT_IDENTITY_SB)
                    'Send data from here do not move on formclose as form dispose on form close is pending.
                    strLocalpath = GetPath(strTemp(2))
                    If strLocalpath.Contains(">") Then
                        strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                        strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                        EditHashTable(IO.Path.GetFileName(strLocalpath))
                    End If
                Else
                    ReturnMessage("DVCI|" + "0|" + strTemp(2) + "|" + strTemp(3))
                End If
                objCI_N.Dispose()
            ElseIf IPCmessage.StartsWith("ADUC?") Then
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                Dim objCheckInCheckOut As New CLSCHECKINCHECKOUT(False)
                Dim dtUndoCheckoutDocs As DataTable
                dtUndoCheckoutDocs = New DataTable
                dtUndoCheckoutDocs.Columns.Add("ID")
                dtUndoCheckoutDocs.Columns.Add("NAME")
                Dim drUndoCheckoutDocs As DataRow
                drUndoCheckoutDocs = dtUndoCheckoutDocs.NewRow
                drUndoCheckoutDocs("ID") = strTemp(2)
                drUndoCheckoutDocs("NAME") = strTemp(1)
                ' Success answers "DVUC|1|" plus the name and sends CHECKIN for the ID; failure
                ' answers "DVUC|0" without the name.
                If objCheckInCheckOut.UNDOCHECKOUT(drUndoCheckoutDocs) Then
                    ReturnMessage("DVUC|1|" + strTemp(1))

                    'Manage Addins Message
                    clsSendAddinsIPC.setAndSendMessage("CHECKIN?" & strTemp(2), DOCSVAULT_IDENTITY_SB)

                    'Send data from here do not move on formclose as form dispose on form close is pending.
                    strLocalpath = GetPath(strTemp(2))
                    If strLocalpath.Contains(">") Then
                        strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                        strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                        EditHashTable(IO.Path.GetFileName(strLocalpath))
                    End If
                Else
                    ReturnMessage("DVUC|0")
                End If
                objCheckInCheckOut = Nothing
                ' Here the wait dialog stays up through the undo call and closes only after the
                ' answer is set.
                WaitDialogFormClose()
                DefaultCursorSB()
                dtUndoCheckoutDocs.Dispose()
            ElseIf IPCmessage.StartsWith("ADCO?") Then 'call from addins
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                ' The wait UI closes at once, because every path below may show a dialog or a
                ' message box.
                WaitDialogFormClose()
                DefaultCursorSB()
                Dim CheckoutType As Boolean
                Dim strAppId As String
                Dim strpath As String = ""
                ' The value tested by IsLocalDocument is the ID from strTemp(3), or the
                ' HashOpenDocuments entry for strTemp(4) when that ID is empty; VB treats Nothing
                ' and "" as equal here.
                If strTemp(3) = "" OrElse strTemp(3) = Nothing Then
                    strpath = CStr(HashOpenDocuments(strTemp(4)))
                Else
                    strpath = strTemp(3)
                End If
                ' A local document stops the branch with a warning and the answer "DVCO|0".
                If IsLocalDocument(strpath) Then
                    XtraMessageBox.Show(Message("W1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ReturnMessage("DVCO|0")
                    Return
                End If
                ' CheckoutType True means the user picks a file in the vault browser, and False
                ' means the document named by the message is checked out. ID "0", or a non-empty
                ' ID not starting with FL whose path is not in HashOpenDocuments, goes straight to
                ' the browser; every other case asks the user.
                If strTemp(3) = "0" Then  ' if new file checkout
                    CheckoutType = True
                ElseIf Not HashOpenDocuments.ContainsKey(strTemp(4)) AndAlso strTemp(3) <> Nothing AndAlso strTemp(3).StartsWith("FL") = False Then
                    CheckoutType = True
                Else
                    ' In the chooser, option index 0 keeps the named document and any other index
                    ' opens the browser; Cancel answers "DVCO|0".
                    Dim objcheckoutaddins As New frmCheckoutAddins
                    objcheckoutaddins.TopMost = True
                    Application.DoEvents()
                    If objcheckoutaddins.ShowDialog = DialogResult.Cancel Then
                        objcheckoutaddins.Dispose()
                        ReturnMessage("DVCO|0")
                        Return
                    Else
                        If objcheckoutaddins.rdoOption.SelectedIndex = 0 Then
                            CheckoutType = False
                        Else
                            CheckoutType = True
                        End If
                    End If
                    objcheckoutaddins.Dispose()
                End If

                If CheckoutType Then ' new checkout
                    Dim strTypeFilterName As String
                    ' Val reads only the leading number of strTemp(2): "12.0" gives 12, which is
                    ' above 11, so both the new and old extensions are offered, while "11" or text
                    ' that Val reads as 0 offers only the old one.
                    Select Case strTemp(5)
                        Case "DOCSVAULT_TO_EXCEL"
                            If Val(strTemp(2)) > 11 Then
                                strTypeFilterName = "*.xlsx, *.xls"
                            Else
                                strTypeFilterName = "*.xls"
                            End If
                        Case "DOCSVAULT_TO_WORD"
                            If Val(strTemp(2)) > 11 Then
                                strTypeFilterName = "*.docx, *.doc"
                            Else
                                strTypeFilterName = "*.doc"
                            End If
                        Case "DOCSVAULT_TO_POWERPOINT"
                            If Val(strTemp(2)) > 11 Then
                                strTypeFilterName = "*.pptx, *.ppt"
                            Else
                                strTypeFilterName = "*.ppt"
                            End If
                    End Select
                    ' Opens the vault browser for strUserId with the chosen filter; only the first
                    ' selected item is used.
                    openDLGSMB = New frmOpenvault(strUserId, "ADDINSVIEW", "", False, strTypeFilterName)
                    openDLGSMB.TopMost = True
                    Application.DoEvents()
                    If openDLGSMB.ShowDialog() = DialogResult.OK Then
                        strAppId = openDLGSMB.arrIDPath.Item(0).ToString
                        ' The ID is the last backslash segment, cut to its first 10 characters
                        ' when it starts with FL; for example "\X\FL12345678.doc" gives
                        ' "FL12345678".
                        Dim strFileName As String = strAppId.Substring(strAppId.LastIndexOf("\") + 1)
                        If strFileName.StartsWith("FL") Then
                            strAppId = strAppId.Substring(strAppId.LastIndexOf("\") + 1, 10)
                        End If
                        Dim dr As DataRow
                        Dim dt As New DataTable
                        dt.Columns.Add("ID")
                        dt.Columns.Add("NAME")
                        dr = dt.NewRow
                        dr("ID") = strAppId
                        dr("NAME") = openDLGSMB.strFileName
                        Dim objCheckInCheckOut As New CLSCHECKINCHECKOUT(False)
                        ' The three False flags are set before CHECKOUT is called on this object.
                        objCheckInCheckOut.SETCHECKOUTPARAMETER(False, False, False)

                        ' If file checkout by other user
                        If IsCheckOut(strAppId) AndAlso (Not IsCheckoutByMe(strAppId)) Then
                            XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ReturnMessage("DVCO|0")
                        ElseIf IsCheckoutByMe(strAppId) Then

                            ' The path is the user's checkout folder setting, or a fixed folder
                            ' under My Documents when that setting is empty, followed by the
                            ' selected name path after its first backslash, passed through
                            ' RemovePeriodFromFolderName; "Cab\Sub\a.doc" contributes "Sub\a.doc".
                            Dim strCheckOutFoldrPath As String = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir)
                            If strCheckOutFoldrPath = "" Then
                                strpath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Docsvault Checkout Folder\" & RemovePeriodFromFolderName(openDLGSMB.arrNamePath.Item(0).ToString.Substring(openDLGSMB.arrNamePath.Item(0).ToString.IndexOf("\") + 1))
                            Else
                                strpath = strCheckOutFoldrPath & RemovePeriodFromFolderName(openDLGSMB.arrNamePath.Item(0).ToString.Substring(openDLGSMB.arrNamePath.Item(0).ToString.IndexOf("\") + 1))
                            End If
                            ReturnMessage("DVCO|1|" & strpath & "|" & strAppId & "|" & "|" & "|" & "ALLREADYCHECKOUT")

                            'Manage Addins Message
                            clsSendAddinsIPC.setAndSendMessage("CHECKIN?" & strAppId, DOCSVAULT_IDENTITY_SB)

                            'Send data from here do not move on formclose as form dispose on form close is pending.
                            strLocalpath = GetPath(strAppId)
                            If strLocalpath.Contains(">") Then
                                strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                                strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                                EditHashTable(IO.Path.GetFileName(strLocalpath))
                            End If

                        Else
                            ' blnGlbCheckRights is checked only after CHECKOUT succeeds; when it
                            ' is False, the user sees the A49 warning and the answer is "DVCO|0".
                            If objCheckInCheckOut.CHECKOUT(dr) Then
                                Dim strCheckOutFoldrPath As String = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir)
                                If strCheckOutFoldrPath = "" Then
                                    strpath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Docsvault Checkout Folder\" & RemovePeriodFromFolderName(openDLGSMB.arrNamePath.Item(0).ToString.Substring(openDLGSMB.arrNamePath.Item(0).ToString.IndexOf("\") + 1))
                                Else
                                    strpath = strCheckOutFoldrPath & RemovePeriodFromFolderName(openDLGSMB.arrNamePath.Item(0).ToString.Substring(openDLGSMB.arrNamePath.Item(0).ToString.IndexOf("\") + 1))
                                End If
                                If blnGlbCheckRights = True Then
                                    ' A fresh checkout ends with an empty last field instead of
                                    ' ALLREADYCHECKOUT, and it echoes strTemp(3) and strTemp(4) in
                                    ' fields five and six.
                                    ReturnMessage("DVCO|1|" & strpath & "|" & strAppId & "|" & strTemp(3) & "|" & strTemp(4) & "|" & "")

                                    'Manage Addins Message
                                    clsSendAddinsIPC.setAndSendMessage("CHECKIN?" & strAppId, DOCSVAULT_IDENTITY_SB)

                                    'Send data from here do not move on formclose as form dispose on form close is pending.
                                    strLocalpath = GetPath(strAppId)
                                    If strLocalpath.Contains(">") Then
                                        strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                                        strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                                        EditHashTable(IO.Path.GetFileName(strLocalpath))
                                    End If
                                Else
                                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    ReturnMessage("DVCO|0")
                                End If

                            Else
                                ReturnMessage("DVCO|0")
                            End If
                        End If

                        dr = Nothing
                        dt.Dispose()
                        objCheckInCheckOut = Nothing
                    Else
                        ReturnMessage("DVCO|0")
                    End If
                    openDLGSMB.Dispose()
                Else ' checkout from hash table
                    Dim dt As New DataTable
                    strAppId = strTemp(3)
                    dt.Columns.Add("ID")
                    dt.Columns.Add("NAME")
                    Dim dr As DataRow
                    dr = dt.NewRow
                    If strTemp(3) = "" OrElse strTemp(3) = Nothing Then    'for newly saved document
                        dr("ID") = HashOpenDocuments(strTemp(4))
                        strAppId = CStr(HashOpenDocuments(strTemp(4)))
                    Else
                        dr("ID") = strTemp(3)
                        strAppId = (strTemp(3))
                    End If
                    dr("NAME") = IO.Path.GetFileName(strTemp(4))
                    ' Rebases the local path: the autosave folder plus its fixed subfolder is
                    ' removed wherever it occurs in strTemp(4), and the checkout folder goes in
                    ' front. With autosave C:\T\ and checkout D:\C\, C:\T\ plus the subfolder plus
                    ' Sub\a.doc becomes D:\C\Sub\a.doc.
                    strpath = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir) & strTemp(4).Replace(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath) & "Docsvault\", "")


                    Dim objCheckInCheckOut As New CLSCHECKINCHECKOUT(False)
                    objCheckInCheckOut.SETCHECKOUTPARAMETER(False, False, False)
                    'If file checkout by other user
                    If IsCheckOut(strAppId) AndAlso (Not IsCheckoutByMe(strAppId)) Then
                        XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ReturnMessage("DVCO|0")
                        Return
                    ElseIf IsCheckoutByMe(strAppId) Then
                        ReturnMessage("DVCO|1|" & strpath & "|" & strAppId & "|" & strTemp(3) & "|" & strTemp(4) & "|" & "ALLREADYCHECKOUT")

                        'Send data from here do not move on formclose as form dispose on form close is pending.
                        strLocalpath = GetPath(strAppId)
                        If strLocalpath.Contains(">") Then
                            strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                            strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                            EditHashTable(IO.Path.GetFileName(strLocalpath))
                        End If
                    Else
                        If objCheckInCheckOut.CHECKOUT(dr) Then
                            If blnGlbCheckRights Then
                                ReturnMessage("DVCO|1|" & strpath & "|" & strAppId & "|" & strTemp(3) & "|" & strTemp(4) & "|" & "")
                                'Send data from here do not move on formclose as form dispose on form close is pending.
                                strLocalpath = GetPath(strAppId)
                                If strLocalpath.Contains(">") Then
                                    strLocalpath = strLocalpath.Substring(0, strLocalpath.IndexOf(">"))
                                    strLocalpath = IO.Path.GetDirectoryName(strLocalpath)
                                    EditHashTable(IO.Path.GetFileName(strLocalpath))
                                End If
                            Else
                                ' Here the missing-rights text is appended to the answer
                                ' ("DVCO|0|" plus the A49 text) instead of being shown in a box.
                                ReturnMessage("DVCO|0|" & Message("A49"))
                            End If
                        Else
                            ReturnMessage("DVCO|0")
                        End If
                    End If
                End If
            ElseIf IPCmessage.StartsWith("ADVF?") Then
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                Dim strFoldPath As String
                Dim strTypeFilterName As String
                Select Case strTemp(3)
                    Case "DOCSVAULT_TO_EXCEL"
                        If Val(strTemp(2)) > 11 Then
                            strTypeFilterName = "*.xlsx, *.xls"
                        Else
                            strTypeFilterName = "*.xls"
                        End If
                    Case "DOCSVAULT_TO_WORD"
                        If Val(strTemp(2)) > 11 Then
                            strTypeFilterName = "*.docx, *.doc"
                        Else
                            strTypeFilterName = "*.doc"
                        End If
                    Case "DOCSVAULT_TO_POWERPOINT"
                        If Val(strTemp(2)) > 11 Then
                            strTypeFilterName = "*.pptx, *.ppt"
                        Else
                            strTypeFilterName = "*.ppt"
                        End If
                End Select
                openDLGSMB = New frmOpenvault(strUserId, "ADDINSVIEW", "", False, strTypeFilterName)
                openDLGSMB.TopMost = True
                Application.DoEvents()
                WaitDialogFormClose()
                DefaultCursorSB()

                If openDLGSMB.ShowDialog() = DialogResult.OK Then
                    Dim strAppId As String
                    strAppId = openDLGSMB.arrIDPath.Item(0).ToString
                    Dim strFileName As String = strAppId.Substring(strAppId.LastIndexOf("\") + 1)
                    If strFileName.StartsWith("FL") Then
                        strAppId = strAppId.Substring(strAppId.LastIndexOf("\") + 1, 10)
                    End If

                    ' Copies go under a fixed subfolder of the autosave folder, which is created
                    ' when missing.
                    Dim strCheckOutFoldrPath As String = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath)
                    If Not System.IO.Directory.Exists(strCheckOutFoldrPath & "\Docsvault") Then
                        System.IO.Directory.CreateDirectory(strCheckOutFoldrPath & "\Docsvault")
                    End If
                    ' InStr is 1-based, so Substring(InStr(...)) starts just past the first
                    ' backslash, the same cut as IndexOf + 1 above; a name path without a
                    ' backslash gives InStr 0 and is kept whole.
                    strFoldPath = strCheckOutFoldrPath & "Docsvault\" & RemovePeriodFromFolderName(openDLGSMB.arrNamePath.Item(0).ToString.Substring(InStr(openDLGSMB.arrNamePath.Item(0).ToString, "\")))

                    ' A file that this user has checked out is not opened for viewing; the branch
                    ' shows Addin1 and answers "DVVF|0".
                    If IsCheckOut(strAppId) AndAlso IsCheckoutByMe(strAppId) Then
                        XtraMessageBox.Show(Message("Addin1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ReturnMessage("DVVF|0", strTemp(3))
                        openDLGSMB.Dispose()
                        Return
                    End If

                    ' DownloadFile runs only when FileOpen returns True, and it receives the first
                    ' 10 characters of the ID.
                    If clsFile.FileOpen(False, strAppId) AndAlso DownloadFile(RemovePeriodFromFolderName(strFoldPath), strAppId.Substring(0, 10)) Then
                        ' The answer is "DVVF|1|path|ID|", with INUSE in the last field when the
                        ' ID ends with that text.
                        If strAppId.EndsWith("INUSE") Then
                            strAppId = strAppId.Substring(0, 10)
                            ReturnMessage("DVVF|1|" & strFoldPath & "|" & strAppId & "|" & "INUSE", strTemp(3))
                        Else
                            ReturnMessage("DVVF|1|" & RemovePeriodFromFolderName(strFoldPath) & "|" & strAppId & "|", strTemp(3))

                        End If
                    Else
                        ReturnMessage("DVVF|0", strTemp(3))
                    End If
                End If
                openDLGSMB.Dispose()
            ElseIf IPCmessage.StartsWith("ADAF?") Then
                WaitDialogFrm()
                WaitCursor()
                Dim EmailProfServerPath As String, strTemp() As String
                ' The list starts as "0", and each downloaded name is appended after '<', so two
                ' files give "0<a.msg<b.msg"; splitting on '<' yields the leading 0 first.
                Dim strEmailIdPath() As String = {"0"}
                Dim blncheckaccessright As Boolean = False
                strTemp = IPCmessage.Split("?")
                If strTemp.Length > 2 Then
                    openDLGSMB = New frmOpenvault(strUserId, "ADDINS_O", strTemp(2), False, "*.msg")
                Else
                    openDLGSMB = New frmOpenvault(strUserId, "TASK", "", False, "*.msg")
                End If
                openDLGSMB.TopMost = True
                Application.DoEvents()
                WaitDialogFormClose()
                DefaultCursorSB()
                If openDLGSMB.ShowDialog() = DialogResult.OK Then
                    ' The FILENAMEWITHVER server setting, read through CBool, decides whether
                    ' downloaded names get a version suffix.
                    Dim blnfileversion As Boolean = CBool(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='FILENAMEWITHVER'"))
                    EmailProfServerPath = (objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath)) + "Docsvault\Addins\Email\"
                    For intFolderIndex As Integer = 0 To openDLGSMB.arrIDPath.Count - 1
                        ' The first selected item that no longer exists stops the loop with A44;
                        ' items already downloaded stay in the list.
                        If Not IsFileFolderExist(IO.Path.GetFileName(openDLGSMB.arrIDPath.Item(intFolderIndex).ToString.Trim)) Then
                            XtraMessageBox.Show((Message("A44")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit For
                        End If
                        ' Items without read right are only flagged, so a single A135 warning
                        ' follows the loop however many were skipped.
                        If FileFolderRight(IO.Path.GetFileName(openDLGSMB.arrIDPath.Item(intFolderIndex).ToString.Trim), RIGHT.READ, openDLGSMB.OwnerID) Then
                            ' The first character of the stored ID path is removed before its file
                            ' name is used below.
                            openDLGSMB.arrIDPath.Item(intFolderIndex) = openDLGSMB.arrIDPath.Item(intFolderIndex).ToString.Remove(0, 1)
                            If openDLGSMB.arrNamePath.Item(intFolderIndex).ToString.StartsWith(openVaultMainNodeName + "\") = True Then
                                ' Regex.Escape makes the backslash literal, and the count of 1
                                ' removes only the first match, which is the leading root-node
                                ' prefix.
                                Dim strRegex As Regex = New Regex(Regex.Escape(openVaultMainNodeName + "\"))
                                openDLGSMB.arrNamePath.Item(intFolderIndex) = strRegex.Replace(openDLGSMB.arrNamePath.Item(intFolderIndex).ToString, "", 1)
                            End If
                            If blnfileversion Then
                                Dim strFileName As String = openDLGSMB.arrNamePath.Item(intFolderIndex)
                                ' Single quotes in the ID are doubled before it is placed in the
                                ' SQL text.
                                Dim sVersion As String = objDB.cmdExecuteScalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID='" & IO.Path.GetFileNameWithoutExtension(openDLGSMB.arrIDPath.Item(intFolderIndex)).Replace("'", "''") & "'")
                                ' Trace: "a.msg" with VERSIONS 3 becomes "a_v3.msg", and an empty
                                ' result becomes "a_v1.msg".
                                strFileName = IO.Path.GetFileNameWithoutExtension(strFileName) + "_v" & IIf(sVersion = "", 1, sVersion) & IO.Path.GetExtension(strFileName)
                                If DownloadFile(EmailProfServerPath + strFileName, IO.Path.GetFileNameWithoutExtension(openDLGSMB.arrIDPath.Item(intFolderIndex))) Then
                                    strEmailIdPath(0) += "<" + strFileName

                                End If
                            Else
                                If DownloadFile(EmailProfServerPath + IO.Path.GetFileName(openDLGSMB.arrNamePath.Item(intFolderIndex)), IO.Path.GetFileNameWithoutExtension(openDLGSMB.arrIDPath.Item(intFolderIndex))) Then
                                    strEmailIdPath(0) += "<" + IO.Path.GetFileName(openDLGSMB.arrNamePath.Item(intFolderIndex))
                                End If
                            End If
                        Else
                            blncheckaccessright = True
                        End If
                    Next

                    If blncheckaccessright Then
                        XtraMessageBox.Show((Message("A135")), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    ' "DVAF|1" is sent even when nothing was downloaded, and then the list is just
                    ' "0"; strTemp(1) is the second ReturnMessage argument.
                    ReturnMessage("DVAF|1|" & EmailProfServerPath & "|" & strEmailIdPath(0), strTemp(1))
                End If
                openDLGSMB.Dispose()
            ElseIf IPCmessage.StartsWith("ADSO?") Then
                WaitDialogFrm()
                WaitCursor()
                Dim strTemp = IPCmessage.Split("?")
                frmImport = New frmAddFileFolder(frmAddFileFolder.ImportFrom.Outlook, IPCmessage)
                frmImport.ShowInTaskbar = True
                frmImport.chkImportDelete.Visible = False
                frmImport.btnAdd.Enabled = False
                ' blnImportDelete is True only while the form is built and shown, and it is reset
                ' as soon as Show returns.
                blnImportDelete = True
                frmImport.TopMost = True
                frmImport.btnsavelocal.Visible = EnableLocalSave

                Application.DoEvents()
                WaitDialogFormClose()
                DefaultCursorSB()
                frmImport.Show()
                ReturnMessage("DVSO|1", strTemp(5))

                blnImportDelete = False
            ElseIf IPCmessage.StartsWith("SHELLDVDROP?") Then
                WaitDialogFrm()
                WaitCursor()
                If blnImport = True Then
                    XtraMessageBox.Show(Message("A334"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                ' check if new import window is not open process the command else add file in existing import window
                Dim arrImpSelFilesFold = New ArrayList
                Dim strTemp = IPCmessage.Split("?")
                Dim dirToCopy As IO.DirectoryInfo
                dirToCopy = New IO.DirectoryInfo(strTemp(1))
                Dim file As IO.FileSystemInfo
                For Each file In dirToCopy.GetFileSystemInfos()
                    arrImpSelFilesFold.Add(file.FullName)
                Next

                WaitDialogFormClose()

                DefaultCursorSB()

                ' With no open import form, a new form is built and run modally, and the drop
                ' folder is then emptied. An open form instead gets the entries appended through
                ' CopyOFPrvData, AddFileFolder and AddProfPro(True) and is activated, and the drop
                ' folder is left untouched.
                If frmImport Is Nothing OrElse frmImport.IsDisposed Then
                    ' A setting of 0 makes the user pick the target folder and passes it through
                    ' the NEWFILE rights check; any other value leaves openidpath empty and skips
                    ' both steps.
                    If CInt(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_USEIMPORTWIZARD)) = 0 Then
                        ' A picker still open from an earlier request is only activated, and this
                        ' call returns without importing.
                        If openDLGDropFolder Is Nothing OrElse openDLGDropFolder.IsDisposed Then
                            openDLGDropFolder = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg")
                            openDLGDropFolder.TopMost = True
                            ' Cancelling the picker also empties the drop folder.
                            If openDLGDropFolder.ShowDialog() = DialogResult.Cancel Then
                                openDLGDropFolder.Dispose()
                                DeleteDropFile(strTemp(1))
                                Return
                            End If

                            openidpath = openDLGDropFolder.arrIDPath.Item(0).ToString
                            If openidpath.ToString.StartsWith("\") Then
                                openidpath = openidpath.Substring(1)
                            End If
                            openDLGDropFolder.Dispose()
                        Else
                            openDLGDropFolder.Activate()
                            Return
                        End If

                        WaitDialogFrm()
                        WaitCursor()
                        Dim strfolder As String
                        ' The rights check uses the last segment of the ID path; "C1\F2\F3" gives
                        ' "F3", and an ID without a backslash is used whole.
                        If InStr(openidpath.ToString, "\") <> 0 Then
                            strfolder = openidpath.ToString.Substring(openidpath.ToString.LastIndexOf("\") + 1)
                        Else
                            strfolder = openidpath
                        End If
                        If Not FileFolderRight(strfolder, RIGHT.NEWFILE) Then
                            WaitDialogFormClose(False)
                            DefaultCursorSB()
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If
                    Else
                        WaitDialogFrm()
                        WaitCursor()
                        openidpath = ""
                    End If


                    ' Each new import form replaces the shared frmImport, so later requests see it
                    ' as open until it is disposed.
                    frmImport = New frmAddFileFolder(openidpath, False)
                    frmImport.chkImportDelete.Visible = False
                    frmImport.ShowInTaskbar = True
                    frmImport.btnsavelocal.Visible = EnableLocalSave

                    If CInt(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_USEIMPORTWIZARD)) = 0 Then
                        frmImport.PropProf.clear_lkpProfile(strUserId, connectionString)
                        frmImport.GET_PROFILE_SECTION()
                        ' The value is the index of the last backslash in the first entry, which
                        ' equals the length of its parent path; C:\Drop\a.txt gives 7. An empty
                        ' list throws here and ends in the outer Catch.
                        frmImport.intFolderPathLength = arrImpSelFilesFold.Item(0).ToString.LastIndexOf("\")
                        frmImport.AddFileFolder(arrImpSelFilesFold)
                        frmImport.AddProfPro()
                        frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                        WaitDialogFormClose()
                        DefaultCursorSB()
                    Else
                        frmImport.AddFileFolder(arrImpSelFilesFold)
                        ' With the wizard setting on, profile properties are added only when a
                        ' profile is already selected in the form.
                        If Not frmImport.PropProf.lkpProfile.EditValue Is Nothing Then
                            frmImport.AddProfPro()
                        End If
                        frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                        WaitDialogFormClose()
                        DefaultCursorSB()
                    End If

                    frmImport.ShowDialog()
                    frmImport.Dispose()
                    DeleteDropFile(strTemp(1))
                Else
                    frmImport.CopyOFPrvData()

                    frmImport.AddFileFolder(arrImpSelFilesFold)
                    frmImport.AddProfPro(True)
                    frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                    frmImport.Activate()
                End If
            ElseIf IPCmessage.StartsWith("SENDTODVSB?") Then
                WaitDialogFrm()
                WaitCursor()
                If blnImport = True Then
                    XtraMessageBox.Show(Message("A334"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                ' check if new import window is not open process the command else add file in existing import window
                Dim arrImpSelFilesFold = New ArrayList
                Dim strTemp = IPCmessage.Split("?")
                Dim arrfnf() As String
                arrfnf = strTemp(1).ToString.Split("*")
                For intImpFolderIndex As Integer = 0 To arrfnf.Count - 1
                    If arrfnf(intImpFolderIndex).ToString <> "" Then
                        arrImpSelFilesFold.Add(arrfnf(intImpFolderIndex))
                    End If
                Next
                arrImpSelFilesFold.Sort()

                WaitDialogFormClose()

                DefaultCursorSB()

                If frmImport Is Nothing OrElse frmImport.IsDisposed Then
                    If CInt(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_USEIMPORTWIZARD)) = 0 Then
                        If openDLGDropFolder Is Nothing OrElse openDLGDropFolder.IsDisposed Then
                            openDLGDropFolder = New frmOpenvault(strUserId, "SCAN", "", False, "*.msg")
                            openDLGDropFolder.TopMost = True
                            ' Cancelling here deletes nothing, because the listed files are not in
                            ' a drop folder.
                            If openDLGDropFolder.ShowDialog() = DialogResult.Cancel Then
                                openDLGDropFolder.Dispose()
                                Return
                            End If

                            openidpath = openDLGDropFolder.arrIDPath.Item(0).ToString
                            If openidpath.ToString.StartsWith("\") Then
                                openidpath = openidpath.Substring(1)
                            End If
                            openDLGDropFolder.Dispose()
                        Else
                            openDLGDropFolder.Activate()
                            Return
                        End If

                        WaitDialogFrm()
                        WaitCursor()
                        Dim strfolder As String
                        If InStr(openidpath.ToString, "\") <> 0 Then
                            strfolder = openidpath.ToString.Substring(openidpath.ToString.LastIndexOf("\") + 1)
                        Else
                            strfolder = openidpath
                        End If
                        If Not FileFolderRight(strfolder, RIGHT.NEWFILE) Then
                            WaitDialogFormClose()
                            DefaultCursorSB()
                            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Return
                        End If
                    Else
                        WaitDialogFrm()
                        WaitCursor()
                        openidpath = ""
                    End If

                    frmImport = New frmAddFileFolder(openidpath, False)
                    frmImport.chkImportDelete.Visible = False
                    frmImport.ShowInTaskbar = True
                    frmImport.btnsavelocal.Visible = EnableLocalSave

                    If CInt(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_USEIMPORTWIZARD)) = 0 Then
                        frmImport.PropProf.clear_lkpProfile(strUserId, connectionString)
                        frmImport.GET_PROFILE_SECTION()
                        frmImport.intFolderPathLength = arrImpSelFilesFold.Item(0).ToString.LastIndexOf("\")
                        frmImport.AddFileFolder(arrImpSelFilesFold)
                        frmImport.AddProfPro()
                        frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                        WaitDialogFormClose()
                        DefaultCursorSB()
                    Else
                        frmImport.AddFileFolder(arrImpSelFilesFold)
                        If Not frmImport.PropProf.lkpProfile.EditValue Is Nothing Then
                            frmImport.AddProfPro()
                        End If
                        frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                        WaitDialogFormClose()
                        DefaultCursorSB()
                    End If

                    frmImport.ShowDialog()
                    frmImport.Dispose()

                    'Manage Addins Message
                    clsSendAddinsIPC.setAndSendMessage("IMPORT?" & frmImport.strFolderHeader, DOCSVAULT_IDENTITY_SB)
                Else
                    frmImport.CopyOFPrvData()

                    frmImport.AddFileFolder(arrImpSelFilesFold)
                    frmImport.AddProfPro(True)
                    frmImport.arrImpFilesFolders.AddRange(arrImpSelFilesFold)
                    frmImport.Activate()
                End If
            ElseIf IPCmessage.StartsWith("SHELLDVWATCH?") Then
                Dim strTemp = IPCmessage.Split("?")
                watchfolder.AddFileToWatcher(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir) & strTemp(1), strTemp(2))
            ElseIf IPCmessage.StartsWith("SHELLDVOPENSAVE?") Then
                Dim strTemp = IPCmessage.Split("?")
                If strTemp(1) = "OPEN" Then
                    If strTemp(5).ToUpper(Cl_En) = "1" Then
                        If strTemp(4).ToUpper(Cl_En) = "0" Then
                            ' The stored value is "False" only for strTemp(4) = "0"; any other
                            ' value stores "True".
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("ONDBLCLICKCHECKOUTFILE", "False")
                        Else
                            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("ONDBLCLICKCHECKOUTFILE", "True")
                        End If
                    End If
                    If strTemp(4).ToUpper(Cl_En) = "1" Then
                        If IsCheckOut(IO.Path.GetFileNameWithoutExtension(strTemp(3))) AndAlso (Not IsCheckoutByMe(IO.Path.GetFileNameWithoutExtension(strTemp(3)))) Then
                            XtraMessageBox.Show(Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        ' The checkout passes a one-row table with ID, PATH and NAME filled and
                        ' SEID and OWNERID empty, after the same three False flags used elsewhere.
                        Dim objCheckInCheckOut As New CLSCHECKINCHECKOUT(False)
                        objCheckInCheckOut.SETCHECKOUTPARAMETER(False, False, False)
                        Dim dt As New DataTable
                        dt.Columns.Add("ID")
                        dt.Columns.Add("PATH")
                        dt.Columns.Add("NAME")
                        dt.Columns.Add("SEID")
                        dt.Columns.Add("OWNERID")
                        Dim dr As DataRow
                        dr = dt.NewRow
                        dr("ID") = IO.Path.GetFileNameWithoutExtension(strTemp(3))
                        dr("PATH") = strTemp(3)
                        dr("NAME") = IO.Path.GetFileName(strTemp(2))
                        dr("SEID") = Nothing
                        dr("OWNERID") = Nothing
                        objCheckInCheckOut.CHECKOUT(dr)
                        Application.DoEvents()
                    Else
                        Dim strCheckoutfolder As String
                        ' A failure in CleanReadOnlyFiles is logged and does not stop the open.
                        Try
                            CleanReadOnlyFiles()
                        Catch ex As Exception
                            WriteLog(ex.ToString)
                        End Try
                        strCheckoutfolder = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir)
                        ' A relative path that resolves outside the checkout folder, such as one
                        ' starting with ..\, is ignored without an answer.
                        If Not IsInCheckoutFolder(strCheckoutfolder, strTemp(2).ToString) Then
                            Return
                        End If
                        ' An existing copy is made writable and deleted so the download can
                        ' replace it; if the delete fails, CheckOpen is called on that path and
                        ' the download is still attempted.
                        If System.IO.File.Exists(strCheckoutfolder & strTemp(2).ToString) Then
                            Try
                                System.IO.File.SetAttributes(strCheckoutfolder & strTemp(2).ToString, IO.FileAttributes.Normal)
                                System.IO.File.Delete(strCheckoutfolder & strTemp(2).ToString)
                                Application.DoEvents()
                            Catch ex As Exception
                                CheckOpen(strCheckoutfolder & strTemp(2).ToString)
                            End Try
                        End If
                        If DownloadFile(strTemp(2), IO.Path.GetFileNameWithoutExtension(strTemp(3)), True) Then
                            ' After a successful download the copy is marked read-only and
                            ' recorded through AddRODeleteXML.
                            System.IO.File.SetAttributes(strCheckoutfolder & strTemp(2).ToString, IO.FileAttributes.ReadOnly)
                            AddRODeleteXML(strCheckoutfolder & strTemp(2).ToString)
                        End If
                    End If
                ElseIf strTemp(1) = "SAVE" Then
                    '1. Copy File From Arhive To Temp 
                    '2. Set Attri to Normal
                    '3. Save File 
                    '4. Get Profile Data xml
                    '5. Import File
                    WaitDialogFrm()
                    WaitCursor()
                    ''Copy File From Arhive To Temp  checkout directory
                    Dim strTempFolder As String
                    Dim IntCount As Short = 0
                    ' An empty result from SetChekoutPath resets the user's checkout setting to a
                    ' folder under the user profile and uses the expanded form of that path.
                    strTempFolder = SetChekoutPath(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir))
                    If strTempFolder = "" Then
                        objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir, "%Userprofile%\Docsvault Checkout Folder\")
                        strTempFolder = ExpandUserFolder("%Userprofile%\Docsvault Checkout Folder\")
                    End If
                    If Not IsInCheckoutFolder(strTempFolder, strTemp(2)) Then
                        WaitDialogFormClose()
                        DefaultCursorSB()
                        Return
                    End If
                    ' Polls once a second for the file to appear and gives up after 91 waits,
                    ' about a minute and a half; the branch then goes on either way.
                    While Not System.IO.File.Exists(strTempFolder + strTemp(2))
                        Threading.Thread.Sleep(1000)
                        IntCount += 1
                        If IntCount > 90 Then
                            Exit While
                        End If
                    End While
                    IntCount = 0
                    ' Retries an exclusive open until the writing program has released the file.
                    ' There is no pause between tries, so the 3000-try limit can run out quickly,
                    ' and the branch then continues even if the file is still locked.
                    Do
                        Try
                            Dim fs As System.IO.FileStream = System.IO.File.Open(strTempFolder + strTemp(2), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                            fs.Close()
                            Exit Do
                        Catch ioex As System.IO.IOException
                            IntCount += 1
                            If IntCount > 3000 Then Exit Do
                        End Try
                    Loop
                    ' The work folder under the autosave area is deleted as a whole after the
                    ' import, whether the import succeeded or threw.
                    IO.Directory.CreateDirectory(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath) & "Docsvault\TempWCD")

                    Dim strTempCopyFile As String = objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath) & "Docsvault\TempWCD\" & System.IO.Path.GetFileName(strTemp(2))
                    IntCount = 0
                    Dim strNewDir As String = ""


                    ' The copy is retried once a second on IOException; the 91st failure is logged
                    ' and rethrown to the outer Catch, and any other exception is rethrown at
                    ' once.
                    Do

                        Try
                            Dim fileToMove As String = strTempFolder + strTemp(2)

                            If System.IO.File.Exists(strTempCopyFile) Then
                                System.IO.File.SetAttributes(strTempCopyFile, System.IO.FileAttributes.Normal)
                            End If
                            ' For .htm and .html files, the companion folder named after the page
                            ' plus "_files" is copied too and kept in strNewDir so it is imported
                            ' with the page; for example, p.htm brings p_files.
                            If System.IO.Path.GetExtension(fileToMove).ToUpper(Cl_En) = ".HTM" Or System.IO.Path.GetExtension(fileToMove).ToUpper(Cl_En) = ".HTML" Then

                                Dim strtempdirfrom As String
                                strtempdirfrom = fileToMove.Replace(System.IO.Path.GetExtension(fileToMove), "_files")
                                strNewDir = strTempCopyFile.Replace(System.IO.Path.GetExtension(strTempCopyFile), "_files")

                                If IO.Directory.Exists(strtempdirfrom) Then

                                    DirectoryCopy(strtempdirfrom, strNewDir)

                                End If
                            End If
                            System.IO.File.Copy(strTempFolder + strTemp(2), strTempCopyFile, True)
                            Application.DoEvents()

                            Exit Do
                        Catch ioex As System.IO.IOException
                            IntCount += 1
                            System.Threading.Thread.Sleep(1000)
                            If IntCount > 90 Then
                                WriteLog(ioex.ToString)
                                Throw ioex
                            End If
                        Catch ex As Exception
                            Throw ex
                        End Try
                    Loop

                    Dim fsArch As System.IO.FileStream
                    ' A final exclusive open throws if anything still holds the copy, which ends
                    ' the branch in the outer Catch.
                    fsArch = System.IO.File.Open(strTempCopyFile, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                    fsArch.Close()
                    Dim arrptConImp As ArrayList
                    arrptConImp = New ArrayList
                    ' The import form is driven from code and never shown: the copy and any _files
                    ' folder are added, and the import button's handler is called directly.
                    frmImport = New frmAddFileFolder(strTemp(3), False)
                    frmImport.btnsavelocal.Visible = EnableLocalSave
                    frmImport.blnFromWF = True

                    arrptConImp.Add(strTempCopyFile)

                    If strNewDir <> "" Then
                        arrptConImp.Add(strNewDir)
                    End If


                    frmImport.arrImpFilesFolders.AddRange(arrptConImp)
                    frmImport.chkOriSystem.Checked = True
                    frmImport.chkImportDelete.Checked = False
                    ' As in the drop branch, the value is the last backslash index of the copied
                    ' file, which is the length of its work-folder path.
                    frmImport.intFolderPathLength = arrptConImp(0).LastIndexOf("\")
                    frmImport.AddFileFolder(arrptConImp)

                    Dim dsProfDt As New DataSet
                    ' The profile data comes from profiledata.xml beside the original file;
                    ' ReadXml throws if that file is missing, before the import and cleanup run.
                    dsProfDt.ReadXml(IO.Path.GetDirectoryName(strTempFolder + strTemp(2)) & "\profiledata.xml")

                    frmImport.PropProf.dsFl_Prof = dsProfDt
                    Application.DoEvents()
                    Try
                        ' A failed import is logged, the form and wait UI are closed and the work
                        ' folder is removed, while profiledata.xml is kept.
                        frmImport.cmdImport_Click(Nothing, Nothing)
                    Catch impEX As Exception
                        WriteLog(impEX.ToString)
                        frmImport.Dispose()
                        WaitDialogFormClose()
                        DefaultCursorSB()
                        SHFileOperation.DeletePermanentNomessage(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath) & "Docsvault\TempWCD")
                        Return
                    End Try
                    Application.DoEvents()
                    WaitDialogFormClose()
                    DefaultCursorSB()
                    frmImport.Dispose()

                    SHFileOperation.DeletePermanentNomessage(objUserDefaults.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultAutosavedir, IO.Path.GetTempPath) & "Docsvault\TempWCD")
                    ' profiledata.xml is removed only after a completed import.
                    If IO.File.Exists(IO.Path.GetDirectoryName(strTempFolder + strTemp(2)) & "\profiledata.xml") Then
                        IO.File.Delete(IO.Path.GetDirectoryName(strTempFolder + strTemp(2)) & "\profiledata.xml")
                        Application.DoEvents()
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any exception from any branch ends here; it is logged, and its full text is shown
            ' only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Forwards openDLGDropFolder's NewCabinetFolder event with the same arguments, logging the
    ''' call and catching any failure.
    ''' </summary>
    Private Sub objOpenVault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles openDLGDropFolder.NewCabinetFolder
        Try
            WriteLog("Openvault New folder call from IPC")
            NewCabinetFolder(blnIsFolder, strpath)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Only the window handle is released, and only when one is attached.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Handle.Equals(IntPtr.Zero) Then
            ReleaseHandle()
        End If
    End Sub
    ''' <summary>
    ''' ReleaseHandle is called on the new instance inside a Try; any exception is logged and not
    ''' thrown.
    ''' </summary>
    Public Sub New()
        Try
            ReleaseHandle()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Both paths are made absolute, and the result must be longer than the base and start with it,
    ''' ignoring case. With base C:\CO\, "Sub\a.doc" gives True, "..\x.doc" becomes C:\x.doc and
    ''' gives False, and an empty relative path gives the base itself, so False; an empty base
    ''' resolves against the current directory.
    ''' </summary>
    Private Function IsInCheckoutFolder(ByVal strBaseFolder As String, ByVal strRelativePath As String) As Boolean
        Dim strRoot As String = IO.Path.GetFullPath(If(String.IsNullOrEmpty(strBaseFolder), "." & IO.Path.DirectorySeparatorChar, strBaseFolder))
        Dim strFull As String = IO.Path.GetFullPath(strBaseFolder & strRelativePath)
        Return strFull.Length > strRoot.Length AndAlso strFull.StartsWith(strRoot, StringComparison.OrdinalIgnoreCase)
    End Function
    ''' <summary>
    ''' Opens the file under a read lock to test whether it is free, and returns True on success. On
    ''' failure it logs, opens the file with its associated program, waits up to 10 seconds for that
    ''' program to go idle and sends Alt+F4; it then ends without Return, so the result is False.
    ''' </summary>
    Private Function CheckOpen(ByVal path As String) As Boolean
        Try
            Dim fnum As Integer = FreeFile()
            FileSystem.FileOpen(fnum, path, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
            FileSystem.FileClose(fnum)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If IO.File.Exists(path) Then
                ' Process.Start returns Nothing when no new process is started for the file, hence
                ' the check before waiting.
                Dim p As Process = Process.Start(path)
                Try
                    If p IsNot Nothing Then p.WaitForInputIdle(10000)
                Catch exIdle As InvalidOperationException
                    ' No window of its own, or it handed the file to a running instance and quit.
                End Try
                ' Alt+F4 goes to whichever window is active at that moment.
                System.Windows.Forms.SendKeys.SendWait("%{F4}")
                Application.DoEvents()
            End If
        End Try
    End Function
    Private Sub DeleteDropFile(ByVal FPath)
        Try
            ' Only the shell extension's drop folder (its DVDrivePath) is emptied: a message naming any other folder deletes nothing.
            Dim strDropFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex", "DropShadow") & IO.Path.DirectorySeparatorChar
            ' Adding a separator before the prefix test lets the drop folder itself pass, while a
            ' sibling whose name only begins with the same text fails.
            If Not (IO.Path.GetFullPath(FPath) & IO.Path.DirectorySeparatorChar).StartsWith(strDropFolder, StringComparison.OrdinalIgnoreCase) Then Exit Sub
            Dim dirToCopy As IO.DirectoryInfo
            dirToCopy = New IO.DirectoryInfo(FPath)
            Dim file As IO.FileSystemInfo
            ' Only the folder's contents are removed: files are made writable and deleted,
            ' subfolders go to DeleteFolder, and the folder itself stays. The first failure stops
            ' the loop and is logged.
            For Each file In dirToCopy.GetFileSystemInfos()
                If TypeOf file Is IO.FileInfo Then
                    IO.File.SetAttributes(file.FullName, IO.FileAttributes.Normal)
                    IO.File.Delete(file.FullName)
                Else
                    DeleteFolder(file.FullName)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies a tree depth-first and overwrites files of the same name. A failure is logged, shown
    ''' when show_error is set, and ends only that level's loop, so the caller goes on to copy the
    ''' main file.
    ''' </summary>
    Private Sub DirectoryCopy(ByVal src As String, ByVal dest As String)
        Try
            System.IO.Directory.CreateDirectory(dest)

            ' Recursively call this method to create all of the subdirectories and copy the files. 

            Dim dir As New IO.DirectoryInfo(src)
            Dim files() As System.IO.FileSystemInfo = dir.GetFileSystemInfos
            Dim file As System.IO.FileSystemInfo
            Dim sCopy As String

            For Each file In files
                sCopy = System.IO.Path.Combine(dest, file.Name)
                If TypeOf file Is IO.FileInfo Then
                    IO.File.Copy(file.FullName, sCopy, True)
                    Application.DoEvents()
                Else
                    IO.Directory.CreateDirectory(sCopy)
                    DirectoryCopy(file.FullName, sCopy)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards openDLGSMB's NewCabinetFolder event with the same arguments, with no logging or
    ''' error handling of its own.
    ''' </summary>
    Private Sub openDLGSMB_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles openDLGSMB.NewCabinetFolder
        NewCabinetFolder(blnIsFolder, strpath)
    End Sub
End Class
