' Connects an Office add-in to Outlook, Word, Excel and PowerPoint, and files documents, mail
' items and attachments into a vault through a separate desktop client. OnConnection stores the
' host in Main.applicationObject. OnStartupComplete then builds menu and toolbar buttons. Their
' Click handlers ask for a vault folder in frmOpenvault, write the content under a local or temp
' folder, and pass the path and the chosen id path to clsDVIPC.setAndSendMessage. In Outlook,
' ItemSend and NewMail load the current user's rules from the Firebird database into dsRuleTables
' and save matching mails or attachments without asking. Before most actions the code probes the
' database with IsConneted and polls a registry flag until the client reports a login.
Imports Office = Microsoft.Office.Core

''' <summary>
''' The Guid and ProgId give the COM identity under which the host creates this class; changing
''' either makes it a different registration as far as the host is concerned.
''' </summary>
<Runtime.InteropServices.Guid("0C4B1124-3EEF-43A5-B029-1420C8CFAE7F"), _
Runtime.InteropServices.ProgId("ZenriMex_Addins.Connect")> _
Public Class Connect

    Implements Extensibility.IDTExtensibility2
#Region " General Declarations "
    ''' <summary>
    ''' Assigned only for Word version 10 and later in OnStartupComplete, so wordapp_Quit can only
    ''' run in that host.
    ''' </summary>
    Private WithEvents wordapp As Word.Application
    ''' <summary>
    ''' Question form used by check_DV_OUTLOOK when the client is not running. It is cleared after a
    ''' Yes answer and stays set after a No.
    ''' </summary>
    Dim objfrmMsgbox As frmMsgBox
    ''' <summary>
    ''' Login prompt used by IsLoggedIn; the field is cleared again in that method's Finally block.
    ''' </summary>
    Dim objfrmMsgboxL As frmMsgBox
    ''' <summary>
    ''' GetForegroundWindow supplies the owner window for the Win32 question box in
    ''' Manual_check_DV_OUTLOOK. ShowWindow brings up the client window whose handle is kept in the
    ''' registry value DVHandle.
    ''' </summary>
    Public Declare Function GetForegroundWindow Lib "user32" () As Integer
    Public Declare Function MessageBox Lib "user32" Alias "MessageBoxA" (ByVal hwnd As Integer, ByVal lpText As String, ByVal lpCaption As String, ByVal wType As Integer) As Integer
    ''' <summary>
    ''' Flags for the Win32 MessageBox. They are combined with Or, so one call sets both the
    ''' question icon and the Yes/No buttons.
    ''' </summary>
    Const MB_ICONQUESTION As Long = &H20&
    Public Const MB_YESNO As Long = &H4&
    Const MB_TASKMODAL As Long = &H2000&
    Public Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    ''' <summary>
    ''' Value passed to ShowWindow to restore the client window at its normal size.
    ''' </summary>
    Const SW_SHOWNORMAL As Short = 1
#End Region

    ''' <summary>
    ''' The inspector fields are overwritten on every NewInspector. They always refer to the popup
    ''' and buttons of the most recently opened inspector.
    ''' </summary>
    Dim objInspector As Object
    Dim oPopupInspector As Office.CommandBarPopup
    Dim WithEvents btnSaveMailInspector As Office.CommandBarButton
    Dim WithEvents btnSaveAttachmentsInspector As Office.CommandBarButton
    Dim tempBar As Office.CommandBarPopup

    Dim WithEvents olFolders As Outlook.Folders
    Dim WithEvents my_inspector As Outlook.Inspector
    Dim WithEvents allInspectors As Outlook.Inspectors
    Dim WithEvents inspectorCmdBars As Office.CommandBars
    Dim inspectorCmdBar As Office.CommandBar
    Dim WithEvents inspectorSaveItem As Office.CommandBarButton

    ''' <summary>
    ''' Holds the first two characters of the host's Version string, converted to a number: "12.0"
    ''' gives 12, and "9.0" gives "9." which converts to 9. Values above 11 make the Office save add
    ''' the newer file extensions.
    ''' </summary>
    Dim appVersion As Double
    ''' <summary>
    ''' askQuestion turns False once the user declines to start the client in check_DV_OUTLOOK, and
    ''' later calls then return False without asking. noRuleToFilter is set by _showFilteredMails
    ''' when createDS found no active rule for the current direction.
    ''' </summary>
    Dim askQuestion As Boolean = True, noRuleToFilter As Boolean
    ''' <summary>
    ''' Turned False when the user declines the login prompt in IsLoggedIn. After that, IsLoggedIn
    ''' stops prompting for this add-in instance.
    ''' </summary>
    Dim AskForLogin As Boolean = True

    Dim WithEvents wordDoc As Word.Document
    Dim docCounter As Integer
    ''' <summary>
    ''' Rule cache rebuilt by createDS on each send and receive event. filterMails and Savethings
    ''' read its RuleMaster, RuleCon, RuleAction and OUTLOOKUSERMASTER tables, so createDS has to
    ''' run before either of them.
    ''' </summary>
    Dim dsRuleTables As New DataSet("DVAR")
    ''' <summary>
    ''' Direction of the mail being filtered: 1 while an item is being sent, 0 for received mail.
    ''' createDS selects rules by it through the I_O column, and filterMails uses it to choose how
    ''' the Sender condition is tested.
    ''' </summary>
    Dim filterSendReceive As Integer = 0
    ''' <summary>
    ''' Temp folders for rule-driven saves. PrepareFoldersForFilter empties and recreates them
    ''' before each Savethings run.
    ''' </summary>
    Dim outlookMailPath As String, outlookAttPath As String

    ''' <summary>
    ''' Save buttons for the non-Outlook hosts, one in the File menu and one in the Standard
    ''' toolbar. Both raise DocsSMBSave_Click.
    ''' </summary>
    Private WithEvents DocsSMBSave As Office.CommandBarButton
    Private WithEvents DocsSMBSave_tlb As Office.CommandBarButton

    ''' <summary>
    ''' Set only in the Outlook branch of DocsvaultButton. Its ItemSend, NewMail and OptionsPagesAdd
    ''' events drive rule filtering and the options page.
    ''' </summary>
    Private WithEvents outApp As Outlook.Application
    Dim oPopup As Office.CommandBarPopup
    ''' <summary>
    ''' Explorer menu buttons. The _tlb pair below sits in the Standard toolbar and is handled by
    ''' the same Click methods.
    ''' </summary>
    Private WithEvents btnSaveMail As Office.CommandBarButton
    Private WithEvents btnSaveAttachments As Office.CommandBarButton

    Dim oPopup_tlb As Office.CommandBarPopup
    Private WithEvents btnSaveMail_tlb As Office.CommandBarButton
    Private WithEvents btnSaveAttachments_tlb As Office.CommandBarButton

    ''' <summary>
    ''' Outlook profile user name read through Redemption. It selects this user's OUTLOOKUSERMASTER
    ''' row and RuleMaster.OlUserName rows, and it is sent by the rule wizard button.
    ''' </summary>
    Dim strOlUserName As String
    ''' <summary>
    ''' Redemption safe wrappers that hold the item currently being written. Every SaveAs of a
    ''' selected item goes through one of them.
    ''' </summary>
    Public myMailSafe As Redemption.SafeMailItem
    Dim objSelection As Outlook.Selection
    Dim myNoteSafe As Redemption.SafePostItem
    Dim myTaskSafe As Redemption.SafeTaskItem
    Dim myContactSafe As Redemption.SafeContactItem
    Dim myJournalSafe As Redemption.SafeJournalItem
    Dim myCalendarSafe As Redemption.SafeAppointmentItem

    ''' <summary>
    ''' Explorer captured when the menus are built. Its SelectionChange event enables or disables
    ''' the four explorer save buttons.
    ''' </summary>
    Private WithEvents myexplorer As Microsoft.Office.Interop.Outlook.Explorer
    Private WithEvents _cmdbars As Office.CommandBars
    Private barr As Office.CommandBar
    Private _cntxDVMenu As Office.CommandBarPopup
    Private WithEvents _cntxSaveMail As Office.CommandBarButton
    Private WithEvents _cntxSaveAttachments As Office.CommandBarButton

    ''' <summary>
    ''' MAPI property tags read through SafeMailItem.Fields and AddressEntry.Fields. filterMails
    ''' uses them to get the sender's address type and, for EX senders, the address.
    ''' </summary>
    Private Const PR_SENDER_ADDRTYPE As Integer = &HC1E001E
    Private Const PR_EMAIL As Integer = &H39FE001E
    ''' <summary>
    ''' Holds the sender address type last read by filterMails.
    ''' </summary>
    Private strType As String

    ''' <summary>
    ''' Loads a PNG embedded in this assembly under the "DalviNor." prefix and converts
    ''' it for a command bar button. It returns Nothing when the resource is missing, and callers
    ''' set Picture inside a Try so the FaceId icon stays in that case.
    ''' </summary>
    Private Function getImage(ByVal strLoadMe As String) As stdole.IPictureDisp
        Dim imgPicture As stdole.IPictureDisp = Nothing
        Try
            imgPicture = ConvertImage.Convert(New System.Drawing.Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("DalviNor." & strLoadMe)))
        Catch ex As Exception
            If Main.show_error = True Then
                MsgBox(ex.Message)
            End If
        Finally
        End Try
        Return imgPicture
    End Function

    ''' <summary>
    ''' Outlook only. Setting the WithEvents field to Nothing detaches its event handlers before the
    ''' host shuts down.
    ''' </summary>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
        If Main.applicationObject.name.ToString = "Outlook" Then
            _cmdbars = Nothing
        End If
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    ''' <summary>
    ''' The host calls this after OnConnection, so Main.applicationObject is already set. The host
    ''' name decides whether the Outlook explorer menus (True) or the File-menu and toolbar save
    ''' buttons (False) are built; any other host gets nothing.
    ''' </summary>
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        Try
            appVersion = Mid(Main.applicationObject.version.ToString, 1, 2)
            Dim strAppName As String = Main.applicationObject.name.ToString
            If strAppName = "Outlook" Then
                DocsvaultButton(True)
            ElseIf strAppName = "Microsoft Excel" Then
                DocsvaultButton(False)
            ElseIf strAppName = "Microsoft Word" Then
                ' Compares a two-character string with a number after VB conversion: "16.0" gives
                ' 16, which passes. Earlier Word versions get no Quit hook.
                If Main.applicationObject.version.ToString.Substring(0, 2) >= 10 Then
                    wordapp = DirectCast(Main.applicationObject, Word.Application)
                End If

                DocsvaultButton(False)
            ElseIf strAppName = "Microsoft PowerPoint" Then
                DocsvaultButton(False)
            End If

        Catch ex As Exception
            ' Every failure during startup is logged, and it is shown only when Main.show_error is
            ' set, so a failed button build does not stop the host from loading.
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Same cleanup as OnBeginShutdown, for the case where the add-in is unloaded without the host
    ''' shutting down.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        If Main.applicationObject.name.ToString.CompareTo("Outlook") = 0 Then
            _cmdbars = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Called first by the host. Every other member reaches the host only through
    ''' Main.applicationObject, set here, so nothing else in the class can work before this runs.
    ''' </summary>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, _
                            ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        Try
            Main.applicationObject = application

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#Region " Toolbars "
    'blnInspector checks the whether a call is made by an inspector or an explorer 
    Public Sub DocsvaultButton(ByVal blnOutlook As Boolean, Optional ByVal blnInspector As Boolean = False)
        ' Outlook (blnOutlook True) gets a popup with two buttons in the explorer's classic menu
        ' and another in the Standard toolbar. Other hosts get one save button in the File menu
        ' and one in the Standard toolbar. Existing copies are deleted first, so calling this
        ' again does not stack duplicates.
        Dim objFile As Office.CommandBar
        Dim objToolbar As Office.CommandBar
        Try

            If blnOutlook Then

                ' The profile user name is read before the explorer check, so it is set even when
                ' no explorer exists and the method returns early.
                strOlUserName = New Redemption.SafeCurrentUser().Name
                Try
                    outApp = DirectCast(Main.applicationObject, Outlook.Application)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
                ' With no explorer window, no menus are built, and the Inspectors and CommandBars
                ' events are not hooked either; only outApp is attached.
                If Main.applicationObject.ActiveExplorer Is Nothing Then Exit Sub
                allInspectors = Main.applicationObject.Inspectors
                _cmdbars = Main.applicationObject.ActiveExplorer.CommandBars

                '' Classic menu and command bar
                Dim cmdbarx As Object = Main.applicationObject.ActiveExplorer.CommandBars

                ' FindControl given only an Id returns the first control with that id in the
                ' explorer's bars. If it is missing, menuBarx is Nothing and the Controls access
                ' below throws into the outer Catch, so no Outlook buttons are built.
                Dim menuBarx As Office.CommandBarPopup = DirectCast(cmdbarx.FindControl(, 30002), Office.CommandBarPopup)

                ' Removes the popup left by an earlier run so that repeated starts do not add a
                ' second one. Only the first match is deleted.
                For i As Integer = 1 To menuBarx.Controls.Count
                    If menuBarx.Controls(i).Caption = "&ZenriMex" Then
                        menuBarx.Controls(i).Delete()
                        Exit For
                    End If
                Next

                ' CommandBarControls.Add takes Type, Id, Parameter, Before and Temporary. The
                ' popup goes before the sixth control, and because it is temporary the host does
                ' not keep it when it closes.
                oPopup = DirectCast(menuBarx.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlPopup, 1, "", 6, True), Microsoft.Office.Core.CommandBarPopup)
                oPopup.BeginGroup = True

                With oPopup
                    .Caption = "&ZenriMex"
                    .Visible = True
                    .Tag = "Docsvault"
                    .TooltipText = "Docsvault-Addin"

                End With

                myexplorer = Main.applicationObject.ActiveExplorer
                ' The buttons start disabled. myexplorer_SelectionChange turns them on once the
                ' selection contains items.
                btnSaveMail = DirectCast(oPopup.CommandBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton), Office.CommandBarButton)
                With btnSaveMail
                    .Caption = "Save &Items"
                    .Visible = True
                    .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "Docsvault Save Mail"
                    .OnAction = "!<DocsvaultAddin.Connect>"
                    .FaceId = 12
                    Try
                        .Picture = getImage("icoSaveItem.png")
                    Catch ex As Exception

                    End Try

                    .TooltipText = "Save Mail to Docsvault"
                    .Enabled = False
                End With

                btnSaveAttachments = DirectCast(oPopup.CommandBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, 1, "", 2, True), Office.CommandBarButton)
                With btnSaveAttachments
                    .Caption = "Save &Attachments"
                    .Visible = True
                    .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "Docsvault Save Attachment"
                    .Enabled = False
                    .TooltipText = "Save Attachment to Docsvault"
                    Try
                        .Picture = getImage("icoSaveAtt.png")
                    Catch ex As Exception

                    End Try
                End With

                ' Standard toolbar
                For Each objToolbar In Main.applicationObject.ActiveExplorer.CommandBars
                    ' Each bar that is not "Standard" sets the loop variable to Nothing before the
                    ' next one is taken. After a full pass without a match, objToolbar is Nothing
                    ' and the toolbar block is skipped.
                    If objToolbar.Name = "Standard" Then Exit For
                    objToolbar = Nothing
                Next objToolbar

                If Not objToolbar Is Nothing Then
                    ' Added at the end of the Standard toolbar, since no Before is given, and
                    ' marked temporary like the menu popup.
                    oPopup_tlb = DirectCast(objToolbar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlPopup, , "", , True), Office.CommandBarPopup)
                    oPopup_tlb.BeginGroup = True

                    With oPopup_tlb
                        .Caption = "&ZenriMex"
                        .Visible = True
                        .Tag = "Docsvault Toolbar"
                        .TooltipText = "Docsvault-Addin"
                    End With

                    btnSaveMail_tlb = DirectCast(oPopup_tlb.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, , "", , True), Office.CommandBarButton)
                    With btnSaveMail_tlb
                        .Caption = "Save &Items"
                        .Visible = True
                        .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                        .Tag = "Save Mail"
                        .FaceId = 12
                        .TooltipText = "Save Mail to Docsvault"
                        .Enabled = False
                        Try
                            .Picture = getImage("icoSaveItem.png")

                        Catch ex As Exception

                        End Try
                    End With

                    ' The toolbar buttons also start disabled and are enabled by the same
                    ' SelectionChange handler as the menu buttons.
                    btnSaveAttachments_tlb = DirectCast(oPopup_tlb.CommandBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, 1, "", , True), Office.CommandBarButton)
                    With btnSaveAttachments_tlb
                        .Caption = "Save &Attachments"
                        .Visible = True
                        .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                        .Tag = "Save Attachment"
                        .Enabled = False
                        .TooltipText = "Save Attachment to Docsvault"
                        Try
                            .Picture = getImage("icoSaveAtt.png")

                        Catch ex As Exception

                        End Try
                    End With

                End If
            Else

                ' Non-Outlook hosts. The File bar gets a button with a fixed Tag, so the next
                ' start can find and delete it before adding a new one.
                objFile = Main.applicationObject.CommandBars.Item("File")

                If objFile.FindControl(Office.MsoControlType.msoControlButton, Type.Missing, "ZenriMex_Office") IsNot Nothing Then
                    objFile.FindControl(Office.MsoControlType.msoControlButton, Type.Missing, "ZenriMex_Office").Delete()
                End If

                If Main.applicationObject.Name = "Outlook" Then Exit Sub

                Try

                    ' In Word, no button is added when the active document's Kind is 2. When no
                    ' document is open, ActiveDocument raises an error, and the empty Catch lets
                    ' the buttons be added anyway.
                    If (Main.applicationObject.name = "Microsoft Word") Then
                        If Main.applicationObject.ActiveDocument.Kind = 2 Then
                            Exit Sub
                        End If
                    End If

                Catch ex As Exception

                End Try

                ' A temporary button placed before the sixth File control. Its Click goes to
                ' DocsSMBSave_Click.
                DocsSMBSave = DirectCast(objFile.Controls.Add(Office.MsoControlType.msoControlButton, 1, "", 6, True), Office.CommandBarButton)

                DocsSMBSave.BeginGroup = True

                With DocsSMBSave
                    .Caption = "Save to &ZenriMex"
                    .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "ZenriMex_Office"
                    .OnAction = "!<DocsvaultAddin.Connect>"
                    .FaceId = 12
                    .Visible = True
                    Try
                        .Picture = getImage("icoSaveItem.png")

                    Catch ex As Exception

                    End Try

                End With

                For Each objToolbar In Main.applicationObject.CommandBars
                    If objToolbar.Name = "Standard" Then Exit For
                    objToolbar = Nothing
                Next objToolbar

                If Not objToolbar Is Nothing Then

                    ' FindControl returns one match per call, so the loop deletes until none is
                    ' left with the toolbar Tag. The File menu step above removes only one.
                    While objToolbar.FindControl(Office.MsoControlType.msoControlButton, Type.Missing, "ZenriMex_Office_Toolbar") IsNot Nothing

                        objToolbar.FindControl(Office.MsoControlType.msoControlButton, Type.Missing, "ZenriMex_Office_Toolbar").Delete()
                    End While

                    DocsSMBSave_tlb = DirectCast(objToolbar.Controls.Add(Office.MsoControlType.msoControlButton, , "", _
                                        , True), Office.CommandBarButton)

                    DocsSMBSave_tlb.BeginGroup = True


                    With DocsSMBSave_tlb
                        .Caption = "Save to &ZenriMex"
                        .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                        .Tag = "ZenriMex_Office_Toolbar"
                        .OnAction = "!<DocsvaultAddin.Connect>"
                        .FaceId = 12
                        .Visible = True
                        Try
                            .Picture = getImage("icoSaveItem.png")

                        Catch ex As Exception

                        End Try

                    End With
                End If

            End If

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Releases the runtime wrapper of the File command bar and forces a collection. This
            ' runs on every exit path, including the early Exit Sub calls.
            If Not objFile Is Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objFile)
            GC.Collect()
        End Try
    End Sub
#End Region

#Region "Save & Edit Document PIVOT"

#Region "Office Button"
    ''' <summary>
    ''' Saves the active Excel workbook, Word document or PowerPoint presentation into a folder
    ''' below the client's check-out path chosen through frmOpenvault. It then sends the saved path
    ''' and the chosen id path, joined by "?", through clsDVIPC. Each host branch takes the same
    ''' steps in order: client login check, open-file check, folder dialog, path building, check-out
    ''' test, save, message. The hosts differ in file extensions and alert handling.
    ''' </summary>
    Private Sub DocsSMBSave_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles DocsSMBSave.Click, DocsSMBSave_tlb.Click

        Dim strFileToSave As String
        Dim strFolderPath As String
        Dim strPath As String
        Dim strFullPath As String
        Dim objOpenVault As Openvault.frmOpenvault = Nothing
        Dim userregKey As Microsoft.Win32.RegistryKey
        Dim mySenderDlg As clsDVIPC
        ' The sender is prepared before any check, so every branch below can call
        ' setAndSendMessage.
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()
        Try
            ' A failed database probe ends the click without a message; IsConneted only writes the
            ' error to the log.
            If IsConneted() = False Then
                Exit Sub
            End If

            Select Case Main.applicationObject.name.ToString
                Case "Microsoft Excel"

                    '///////////Case for excel //////////
                    If check_DV_Before() = False Then
                        Exit Sub
                    End If

                    ' With no workbook open there is nothing to save, so the user is told and the
                    ' click ends before the dialog.
                    If Main.applicationObject.Workbooks.count = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Docsvault did not find any open file to save.", "ZenriMex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    ' The UserId value under the add-in's registry key is passed to frmOpenvault
                    ' as the first argument.
                    userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)

                    ' frmOpenvault gets the user id, the mode string ADDINS, the current workbook
                    ' name and fixed remaining arguments. After OK, strFileName, arrNamePath and
                    ' arrIDPath carry the user's choice.
                    objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS", applicationObject.activeworkbook.Name(), False, "*.msg", "DV", False)
                    If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                        Exit Sub
                    Else
                        ' An empty check-out path setting leaves no folder to build, so the user
                        ' is pointed to the setting and nothing is saved.
                        If Main.getXml("checkoutpath") = "" Then
                            MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbNewLine & _
                                    "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbNewLine & _
                                    "the main Docsvault window.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else
                            strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\"
                            ' The folder is the check-out path up to and including its last
                            ' backslash, plus the chosen name path. TrimStart strips every leading
                            ' character that belongs to the letter set of the given word, so the
                            ' root segment goes and the rest starts with a backslash. For example,
                            ' C:\Out\ + \Sales + \ gives C:\Out\\Sales\.
                            strFolderPath = Main.getXml("checkoutpath").Substring(0, Main.getXml("checkoutpath").LastIndexOf("\") + 1) & "" & objOpenVault.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"
                            ' Folder plus name over 255 characters is refused before any folder is
                            ' created or any file is written.
                            If (strFolderPath & "\" & objOpenVault.strFileName).Length > 255 Then
                                MsgBox("The specified path, file name, or both are too long. the fully qualified file name must be less than 260 characters, and the directory name must be less than 248 characters.", MsgBoxStyle.Critical, "ZenriMex")
                                Exit Sub
                            End If
                        End If

                        ' CreateDirectory also creates any missing parent folders of the target
                        ' path.
                        If Not System.IO.Directory.Exists(strFolderPath) Then
                            System.IO.Directory.CreateDirectory(strFolderPath)
                        End If

                        ' On hosts above version 11, a name already ending in .xlsx or .xls is
                        ' kept and any other name gets .xlsx. Older hosts add .xls unless it is
                        ' already there. So "Book1" becomes Book1.xlsx on version 12 and Book1.xls
                        ' on version 11.
                        If appVersion > 11 Then
                            If Not objOpenVault.strFileName.EndsWith(".xlsx") AndAlso Not objOpenVault.strFileName.EndsWith(".xls") Then
                                strFileToSave = objOpenVault.strFileName & ".xlsx"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        Else
                            If Not objOpenVault.strFileName.EndsWith(".xls") Then
                                strFileToSave = objOpenVault.strFileName & ".xls"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        End If
                        ' The thread culture is switched to en-US around the check-out query and
                        ' the Excel SaveAs, then put back after the save.
                        Dim currentCultureInfo As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
                        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
                        ' The last ten characters of the first arrIDPath entry serve as the folder
                        ' id for IsCheckOut. If a checked-out file of the same name is in that
                        ' folder, the overwrite is refused.
                        If IsCheckOut(objOpenVault.arrIDPath(0).ToString.Substring(objOpenVault.arrIDPath(0).ToString.Length - 10, 10), strFileToSave) Then
                            MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else
                            strFullPath = strFolderPath & strFileToSave
                            ' A path of 218 characters or more is cut to its first 212 characters
                            ' and the extension is added again. A 230-character path ending in
                            ' .xlsx becomes 212 + 5 = 217 characters, and the end of the file name
                            ' is lost.
                            If strFullPath.Length >= 218 Then
                                strFullPath = strFullPath.Substring(0, 212)
                                If appVersion > 11 Then
                                    ' In the cut branch only a name that ended in .xlsx keeps
                                    ' .xlsx; a name that ended in .xls gets .xls back.
                                    strFullPath = IIf(strFileToSave.EndsWith(".xlsx"), strFullPath & ".xlsx", strFullPath & ".xls")
                                Else
                                    strFullPath &= ".xls"
                                End If
                                Try
                                    If System.IO.File.Exists(strFullPath) Then
                                        System.IO.File.Delete(strFullPath)
                                    End If
                                    ' DisplayAlerts is turned off so that SaveAs overwrites the
                                    ' existing file without a prompt. It is turned on again after
                                    ' the save.
                                    Main.applicationObject.DisplayAlerts = False
                                Catch ex As Exception

                                End Try

                                Main.applicationObject.ActiveWorkbook.SaveAs(strFullPath)
                                Main.applicationObject.DisplayAlerts = True
                                ' Message format: the full saved path, "?", and then the chosen id
                                ' path.
                                mySenderDlg.setAndSendMessage(strFullPath & "?" & objOpenVault.arrIDPath(0).ToString)
                            Else
                                Try
                                    Main.applicationObject.DisplayAlerts = False
                                    If System.IO.File.Exists(strFullPath) Then
                                        System.IO.File.Delete(strFullPath)
                                    End If
                                Catch ex As Exception

                                End Try
                                ' Doubled backslashes from the folder build are collapsed for the
                                ' save, but the message below still carries the uncollapsed path.
                                Main.applicationObject.ActiveWorkbook.SaveAs((strFolderPath & strFileToSave).Replace("\\", "\"))
                                Try
                                    Main.applicationObject.DisplayAlerts = True
                                Catch ex As Exception

                                End Try
                                mySenderDlg.setAndSendMessage(strFolderPath & strFileToSave & "?" & objOpenVault.arrIDPath(0).ToString)
                            End If
                        End If
                        Threading.Thread.CurrentThread.CurrentCulture = currentCultureInfo
                    End If

                ' Word follows the Excel steps with .docx and .doc, without the culture switch and
                ' without deleting an existing file first. It also marks the document as saved
                ' afterwards.
                Case "Microsoft Word"
                    '/////////// Case for word //////////

                    If check_DV_Before() = False Then

                        Exit Sub
                    End If

                    If applicationObject.documents.count = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Docsvault did not find any open file to save.", "ZenriMex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                    objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS", applicationObject.activedocument.name(), False, "*.msg", "DV", False)

                    If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                        Exit Sub
                    Else

                        If Main.getXml("checkoutpath") = "" Then
                            MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbNewLine & _
                                "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbNewLine & _
                                "the main Docsvault window.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else
                            strFolderPath = Main.getXml("checkoutpath").Substring(0, Main.getXml("checkoutpath").LastIndexOf("\") + 1) & "" & objOpenVault.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"
                            ' Same 255-character limit as Excel, with a shorter message.
                            If (strFolderPath & "\" & objOpenVault.strFileName).Length > 255 Then
                                MsgBox("Character limit exceeded.", MsgBoxStyle.Critical, "ZenriMex")
                                Exit Sub
                            End If
                        End If

                        If Not System.IO.Directory.Exists(strFolderPath) Then
                            System.IO.Directory.CreateDirectory(strFolderPath)
                        End If

                        If appVersion > 11 Then
                            If Not objOpenVault.strFileName.EndsWith(".docx") AndAlso Not objOpenVault.strFileName.EndsWith(".doc") Then
                                strFileToSave = objOpenVault.strFileName & ".docx"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        Else
                            If Not objOpenVault.strFileName.EndsWith(".doc") Then
                                strFileToSave = objOpenVault.strFileName & ".doc"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        End If
                        'new check weather the file checked in or out. 
                        If IsCheckOut(objOpenVault.arrIDPath(0).ToString.Substring(objOpenVault.arrIDPath(0).ToString.Length - 10, 10), strFileToSave) Then
                            MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else


                            strFullPath = strFolderPath & strFileToSave
                            ' Same cut as in Excel: at 218 characters or more the path keeps its
                            ' first 212 characters plus .docx or .doc.
                            If strFullPath.Length >= 218 Then
                                strFullPath = strFullPath.Substring(0, 212)
                                If appVersion > 11 Then
                                    strFullPath = IIf(strFileToSave.EndsWith(".docx"), strFullPath & ".docx", strFullPath & ".doc")
                                Else
                                    strFullPath &= ".doc"
                                End If
                                Main.applicationObject.DisplayAlerts = False
                                Main.applicationObject.ActiveDocument.SaveAs(strFullPath)
                                Main.applicationObject.DisplayAlerts = True
                                mySenderDlg.setAndSendMessage(strFullPath & "?" & objOpenVault.arrIDPath(0).ToString)
                            Else
                                Main.applicationObject.DisplayAlerts = False
                                Main.applicationObject.ActiveDocument.SaveAs(strFolderPath & strFileToSave)
                                Main.applicationObject.DisplayAlerts = True
                                mySenderDlg.setAndSendMessage(strFolderPath & strFileToSave & "?" & objOpenVault.arrIDPath(0).ToString())
                            End If
                            ' Setting Saved to True keeps Word from asking again to save this
                            ' document when it closes.
                            DirectCast(Main.applicationObject, Word.Application).ActiveDocument.Saved = True
                        End If
                    End If

                ' PowerPoint follows the same steps with .pptx and .ppt. DisplayAlerts is not
                ' changed in this branch.
                Case "Microsoft PowerPoint"
                    '///////////Case for powerpoint //////////
                    If check_DV_Before() = False Then
                        Exit Sub
                    End If

                    If Main.applicationObject.Presentations.count = 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Docsvault did not find any open file to save.", "ZenriMex", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                    objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS", applicationObject.activepresentation.Name(), False, "*.msg", "DV", False)

                    If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                        Exit Sub
                    Else
                        If Main.getXml("checkoutpath") = "" Then
                            MsgBox("The checkout path specified in your settings could not be found on this computer. " & vbNewLine & _
                                   "Please select a checkout path from the Tools>Options>CheckIn/Out dialog box in" & vbNewLine & _
                                   "the main Docsvault window.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else
                            strFolderPath = Main.getXml("checkoutpath").Substring(0, Main.getXml("checkoutpath").LastIndexOf("\") + 1) & "" & objOpenVault.arrNamePath(0).ToString.TrimStart("Docsvault".ToCharArray) & "\"
                            If (strFolderPath & "\" & objOpenVault.strFileName).Length > 255 Then
                                MsgBox("Character limit exceeded.", MsgBoxStyle.Critical, "ZenriMex")
                                Exit Sub
                            End If
                        End If


                        If Not System.IO.Directory.Exists(strFolderPath) Then
                            System.IO.Directory.CreateDirectory(strFolderPath)
                        End If

                        If appVersion > 11 Then
                            If Not objOpenVault.strFileName.EndsWith(".pptx") AndAlso Not objOpenVault.strFileName.EndsWith(".ppt") Then
                                strFileToSave = objOpenVault.strFileName & ".pptx"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        Else
                            If Not objOpenVault.strFileName.EndsWith(".ppt") Then
                                strFileToSave = objOpenVault.strFileName & ".ppt"
                            Else
                                strFileToSave = objOpenVault.strFileName
                            End If
                        End If

                        If IsCheckOut(objOpenVault.arrIDPath(0).ToString.Substring(objOpenVault.arrIDPath(0).ToString.Length - 10, 10), strFileToSave) Then
                            MsgBox("The file you are trying to overwrite is currently checked out and hence cannot be overwritten.", MsgBoxStyle.Information, "ZenriMex")
                            Exit Sub
                        Else

                            strFullPath = strFolderPath & strFileToSave
                            ' Same 218-to-212 cut, with .pptx kept only when the name already
                            ' ended in it.
                            If strFullPath.Length >= 218 Then
                                strFullPath = strFullPath.Substring(0, 212)
                                If appVersion > 11 Then
                                    strFullPath = IIf(strFileToSave.EndsWith(".pptx"), strFullPath & ".pptx", strFullPath & ".ppt")
                                Else
                                    strFullPath &= ".ppt"
                                End If
                                Main.applicationObject.ActivePresentation.SaveAs(strFullPath)
                                mySenderDlg.setAndSendMessage(strFullPath & "?" & objOpenVault.arrIDPath(0).ToString)
                            Else
                                Main.applicationObject.ActivePresentation.SaveAs(strFolderPath & strFileToSave)
                                mySenderDlg.setAndSendMessage(strFolderPath & strFileToSave & "?" & objOpenVault.arrIDPath(0).ToString)
                            End If
                        End If

                    End If


            End Select

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The folder dialog is disposed on every exit path, including the early Exit Sub calls
            ' inside the Try.
            If objOpenVault IsNot Nothing Then objOpenVault.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads CHECKOUTFLG from the container row matching the folder id and file name. A value of 1
    ''' gives True and any other value gives False. Single quotes in both values are doubled before
    ''' they go into the SQL text, so Q1's plan.docx is sent as Q1''s plan.docx. On an error the
    ''' method logs and returns the default False.
    ''' </summary>
    Private Function IsCheckOut(ByVal folder As String, ByVal fname As String) As Boolean
        Dim isCheckedOutFlg As Int16 = 0
        Try
            ' The database server address comes from the registry value Server under the add-in's
            ' key, the same source IsConneted and createDS use.
            Dim DBIP As String = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("Server")
            objDBOperation = New DBOperation.clsDBOperation("Server=" & DBIP & ";Database=ZenriMex;User=SYSDBA;Password=" & Main.dbPwd)
            isCheckedOutFlg = CShort(objDBOperation.cmdExecuteScalar("select CHECKOUTFLG from container where container.folderid = '" & Replace(folder, "'", "''") & "' and container.filename = '" & Replace(fname, "'", "''") & "'", False))
            If isCheckedOutFlg = 1 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The connection is closed in Finally whether or not the query succeeded.
            objDBOperation.fbcon.Close()
        End Try

    End Function
#End Region
#End Region

    ''' <summary>
    ''' Saves the active workbook or document, chosen by activeWhat ("activeworkbook" or
    ''' "activedocument"), into a folder under the user's Personal folder named by the chosen vault
    ''' name path. It adds fileExtention when the name lacks it and then sends the path and id path.
    ''' Any other activeWhat value saves nothing but still sends the message.
    ''' </summary>
    Private Sub addInFunction(ByVal vaultUId As String, ByVal vaultFlag As String, ByVal vaultFileName As String, ByVal fileExtention As String, ByVal activeWhat As String)
        Dim strFileName As String
        Dim strFolderPath As String
        Dim strPath As String
        Dim strFullPath As String

        Dim mySenderDlg As clsDVIPC
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()
        Dim objOpenVault As Openvault.frmOpenvault
        Try

            objOpenVault = New Openvault.frmOpenvault(vaultUId, vaultFlag, vaultFileName, False, "*.msg", "DV", False)
            objOpenVault.ShowDialog()

            strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & "\"
            ' Unlike DocsSMBSave_Click, the folder is built under the user's Personal folder and
            ' the name path is used without trimming.
            strFolderPath = strPath & objOpenVault.arrNamePath(0) & "\"

            If Not System.IO.Directory.Exists(strFolderPath) Then
                System.IO.Directory.CreateDirectory(strFolderPath)
            End If

            If Not objOpenVault.strFileName.EndsWith(fileExtention) Then
                strFileName = objOpenVault.strFileName & fileExtention
            Else
                strFileName = objOpenVault.strFileName
            End If

            strFullPath = strFolderPath & strFileName
            ' Same length rule as the Office button: at 218 characters or more the path is cut to
            ' 212 and the extension is added again.
            If strFullPath.Length >= 218 Then
                strFullPath = strFullPath.Substring(0, 212)
                strFullPath = strFullPath & fileExtention
                Select Case activeWhat
                    Case "activeworkbook"
                        Main.applicationObject.ActiveWorkbook.SaveAs(strFullPath)
                    Case "activedocument"
                        Main.applicationObject.ActiveDocument.SaveAs(strFullPath)
                End Select
                mySenderDlg.setAndSendMessage(strFullPath & "?" & objOpenVault.arrIDPath(0).ToString)
            Else
                Select Case activeWhat
                    Case "activeworkbook"
                        Main.applicationObject.ActiveWorkbook.SaveAs(strFolderPath & strFileName)
                    Case "activedocument"
                        Main.applicationObject.ActiveDocument.SaveAs(strFolderPath & strFileName)
                End Select
                mySenderDlg.setAndSendMessage(strFolderPath & strFileName & "?" & objOpenVault.arrIDPath(0).ToString)
            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            objOpenVault.Dispose()
        End Try
    End Sub

#Region "Outlook Events"
    ''Before Sending 
    Private Sub outApp_ItemSend(ByVal Item As Object, ByRef Cancel As Boolean) Handles outApp.ItemSend
        Dim myMail As Redemption.SafeMailItem
        Try
            ' Marks the direction as outgoing before createDS runs, so only send rules (I_O = 1)
            ' are loaded and the Sender condition is tested against the current user's address.
            filterSendReceive = 1
            myMail = CreateObject("Redemption.SafeMailItem")
            myMail.Item = Item

            ' Both version paths end in _showFilteredMails with False. The rules are loaded and
            ' noRuleToFilter is set, but the Inbox is not scanned.
            If CInt(outApp.Version.Substring(0, 2)) >= 11 Then
                _showFilteredMailsOL2k2(False)
            Else
                _showFilteredMails(False)
            End If

            If IsConneted() = False Then
                Exit Sub
            End If

            ' With no active send rule nothing is filtered; otherwise this one outgoing mail runs
            ' through the rules. Cancel is never set, so filtering does not stop the send.
            If noRuleToFilter Then
            Else
                filterMails(myMail)
            End If


        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            dsRuleTables.Dispose()

        End Try

    End Sub

    Private Sub outApp_NewMail() Handles outApp.NewMail
        Try
            ' Received mail uses direction 0, and the Inbox is scanned for mails later than the
            ' stored mark rather than only the newest one.
            filterSendReceive = 0 '''recetved mail
            _showFilteredMails(True)
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            dsRuleTables.Dispose()
        End Try
    End Sub

    Private Sub outApp_OptionsPagesAdd(ByVal Pages As Outlook.PropertyPages) Handles outApp.OptionsPagesAdd
        Try
            ' Adds the add-in's page to Outlook's Options dialog under the caption given here.
            Pages.Add(New DVSBProppage, "ZenriMex")
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user's active rules for the direction in filterSendReceive (createDS);
    ''' noRuleToFilter tells when there is none. With blnFilterInbox the Inbox mails received after
    ''' the last one filed (OUTLOOKUSERMASTER.OLMAXDATE and OLMAXENTRYID of this Outlook user; the
    ''' stored time is coarser than Outlook's, so the last mail is also known by its entry id) are
    ''' run through the rules, and the newest one's time and entry id are kept for the next run.
    ''' </summary>
    Private Sub _showFilteredMails(ByVal blnFilterInbox As Boolean)
        createDS()
        noRuleToFilter = dsRuleTables.Tables("RuleMaster") Is Nothing OrElse dsRuleTables.Tables("RuleMaster").Rows.Count = 0
        If noRuleToFilter OrElse Not blnFilterInbox Then
            Exit Sub
        End If
        If IsConneted() = False Then
            Exit Sub
        End If

        Dim lastDate As Date = Date.MinValue
        Dim lastEntryId As String = ""
        Dim blnKnownUser As Boolean = dsRuleTables.Tables("OUTLOOKUSERMASTER").Rows.Count > 0
        If blnKnownUser AndAlso Not IsDBNull(dsRuleTables.Tables("OUTLOOKUSERMASTER").Rows(0).Item("OLMAXDATE")) Then
            lastDate = CDate(dsRuleTables.Tables("OUTLOOKUSERMASTER").Rows(0).Item("OLMAXDATE"))
            lastEntryId = dsRuleTables.Tables("OUTLOOKUSERMASTER").Rows(0).Item("OLMAXENTRYID").ToString
        End If
        Dim newestDate As Date = lastDate
        Dim newestEntryId As String = Nothing

        For Each item As Object In Main.applicationObject.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items
            ' Non-mail Inbox items such as reports are skipped by the TypeOf test. Each new mail
            ' gets a fresh SafeMailItem wrapper before filtering.
            If TypeOf item Is Outlook.MailItem AndAlso CDate(item.ReceivedTime) > lastDate AndAlso item.EntryID <> lastEntryId Then
                Dim myMail As Redemption.SafeMailItem = CreateObject("Redemption.SafeMailItem")
                myMail.Item = item
                filterMails(myMail)
                ' Keeps the latest received time among the filtered mails, together with its entry
                ' id, as the mark for the next run.
                If CDate(item.ReceivedTime) > newestDate Then
                    newestDate = CDate(item.ReceivedTime)
                    newestEntryId = item.EntryID
                End If
            End If
        Next

        ' When no new mail was found nothing is written, so the stored mark stays as it was.
        If newestEntryId Is Nothing Then
            Exit Sub
        End If
        Dim arrParam As New ArrayList
        Dim arrValue As New ArrayList
        arrParam.Add("@OLMAXDATE")
        arrValue.Add(newestDate)
        arrParam.Add("@OLMAXENTRYID")
        arrValue.Add(newestEntryId)
        arrParam.Add("@USERNAME")
        arrValue.Add(strOlUserName)
        ' This write uses Main.connectionString, while createDS and IsConneted build their
        ' connection string from the registry.
        objDBOperation = New DBOperation.clsDBOperation(Main.connectionString)
        Try
            ' blnKnownUser comes from the OUTLOOKUSERMASTER row read by createDS. An existing row
            ' is updated, and the first run for this Outlook user inserts one.
            If blnKnownUser Then
                objDBOperation.cmdExecuteNonQuery("UPDATE OUTLOOKUSERMASTER SET OLMAXDATE = @OLMAXDATE, OLMAXENTRYID = @OLMAXENTRYID WHERE USERNAME = @USERNAME", arrParam, arrValue)
            Else
                objDBOperation.cmdExecuteNonQuery("INSERT INTO OUTLOOKUSERMASTER (OLMAXDATE, OLMAXENTRYID, USERNAME) VALUES (@OLMAXDATE, @OLMAXENTRYID, @USERNAME)", arrParam, arrValue)
            End If
        Finally
            objDBOperation.closeConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Outlook 2002 and later: the same as _showFilteredMails, the items being read through
    ''' Redemption's safe wrappers either way.
    ''' </summary>
    Private Sub _showFilteredMailsOL2k2(ByVal blnFilterInbox As Boolean)
        _showFilteredMails(blnFilterInbox)
    End Sub

    ''' <summary>
    ''' The explorer's save buttons are usable while items are selected: Save Items for any item,
    ''' Save Attachments when a mail is among them.
    ''' </summary>
    Private Sub myexplorer_SelectionChange() Handles myexplorer.SelectionChange
        Try
            Dim blnAny As Boolean = myexplorer.Selection.Count > 0
            Dim blnMail As Boolean = False
            For Each item As Object In myexplorer.Selection
                If TypeOf item Is Outlook.MailItem Then blnMail = True
            Next
            ' The _tlb buttons stay Nothing when no Standard toolbar was found, hence the Nothing
            ' checks on every entry.
            For Each btn As Office.CommandBarButton In New Office.CommandBarButton() {btnSaveMail, btnSaveMail_tlb}
                If btn IsNot Nothing Then btn.Enabled = blnAny
            Next
            For Each btn As Office.CommandBarButton In New Office.CommandBarButton() {btnSaveAttachments, btnSaveAttachments_tlb}
                If btn IsNot Nothing Then btn.Enabled = blnMail
            Next
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'This function waits for the user login.
    Private Function manual_IsLoggedIn() As Boolean
        Try
            ' Polls the registry value LIn until it reads "True". DoEvents lets the host handle
            ' pending window messages before each five-second Sleep, and each Sleep blocks the
            ' calling thread.
            Do Until Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") = "True"
                System.Windows.Forms.Application.DoEvents()
                ' A value of "2" ends the wait with False instead of looping on.
                If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") = "2" Then
                    Return False
                End If
                Threading.Thread.Sleep(5000)
            Loop

            Return True
        Catch ex As Exception
            ' An error, such as a missing registry key, is logged and the function returns its
            ' default False.
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Function
    'Check if PIVOT is running and IO has permission to start the Docsvault and wait for the user to login.
    Private Function Manual_check_DV_OUTLOOK(Optional ByVal ForcefullyOpenDV As Boolean = False, Optional ByVal messageQustion As String = "The Docsvault small business client needs to be started to perform this action. Do you want to continue?") As Boolean
        Try
            Dim answer As Microsoft.VisualBasic.MsgBoxResult
            Dim handle As Integer
            Dim userregKey As Microsoft.Win32.RegistryKey
            Dim mysendermessageobj As clsDVIPC
            handle = GetForegroundWindow()
            mysendermessageobj = New clsDVIPC()
            Manual_check_DV_OUTLOOK = False

            ' When the client is running but not logged in, its window (handle from DVHandle) is
            ' restored so the user can log in, and then the polling wait starts.
            If mysendermessageobj.DOCSVAULT_exists() = True Then
                If Not Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") = "True" Then
                    ShowWindow(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True).GetValue("DVHandle"), SW_SHOWNORMAL)
                End If
                Manual_check_DV_OUTLOOK = manual_IsLoggedIn()
            Else
                ' When ForcefullyOpenDV is True, no question is asked and the client is started at
                ' once. The callers pass True when the ShowOpenDV registry value is 0.
                If ForcefullyOpenDV = False Then
                    ' The box is shown over the current foreground window.
                    answer = MessageBox(handle, messageQustion, "Docsvault", MB_ICONQUESTION Or MB_YESNO)

                    ' Any answer other than No goes on to start the client.
                    If answer = MsgBoxResult.No Then
                        Exit Function
                    End If
                Else

                End If
                userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                ' Starts the client executable found in the registry AppPath folder with the
                ' argument "A", then waits for its login flag.
                System.Diagnostics.Process.Start(userregKey.GetValue("AppPath").ToString & "dvClient.exe", "A")
                Manual_check_DV_OUTLOOK = manual_IsLoggedIn()
            End If

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Function

    'Check for PIVOT start and login and ask user for permission to start Docsvault.
    Private Function check_DV_OUTLOOK(Optional ByVal ForcefullyOpenDV As Boolean = False, Optional ByVal notFromRuleWiz As Boolean = True) As Boolean
        Try
            Dim userregKey As Microsoft.Win32.RegistryKey

            Dim clsdvIPCMO As clsDVIPC
            Dim handle As Integer
            handle = GetForegroundWindow()
            clsdvIPCMO = New clsDVIPC()  '''ClsDVIPC
            check_DV_OUTLOOK = False




            ' If the client is running, only the login state is checked, through IsLoggedIn and
            ' its own prompt.
            If clsdvIPCMO.DOCSVAULT_exists() = True Then  '''DV is running
                check_DV_OUTLOOK = IsLoggedIn(notFromRuleWiz)
            Else
                If ForcefullyOpenDV = True Then

                Else
                    ' After one No, askQuestion stays False. Every later silent save in this
                    ' session then returns False without asking and without starting the client.
                    If askQuestion = True Then
                        If objfrmMsgbox Is Nothing = False Then check_DV_OUTLOOK = False
                        objfrmMsgbox = New frmMsgBox

                        If objfrmMsgbox.ShowDialog() = DialogResult.Yes Then
                            objfrmMsgbox.Dispose()
                            objfrmMsgbox = Nothing
                        Else
                            askQuestion = False
                            check_DV_OUTLOOK = False
                            Exit Function
                        End If
                    Else
                        Exit Function
                    End If
                End If
                check_DV_OUTLOOK = True
                userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                ' Same start-up as in Manual_check_DV_OUTLOOK: the client executable from AppPath
                ' with "A", followed by the polling wait whose result is returned.
                System.Diagnostics.Process.Start(userregKey.GetValue("AppPath").ToString & "dvClient.exe", "A")
                check_DV_OUTLOOK = manual_IsLoggedIn()

            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)

            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Function
    'Check if PIVOT is running and user is login
    Private Function IsLoggedIn(Optional ByVal notFromRuleWiz As Boolean = True) As Boolean
        Try
            ' Any LIn value other than "True" counts as not logged in. While AskForLogin is True,
            ' the user gets a topmost login prompt, and Yes leads into the polling wait. With
            ' AskForLogin False the function returns its default False without a prompt.
            If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") <> "True" Then
                Application.DoEvents()
                If AskForLogin = True Then


                    If Not objfrmMsgbox Is Nothing Then
                        IsLoggedIn = False
                    End If

                    objfrmMsgboxL = New frmMsgBox
                    objfrmMsgboxL.LoginConvert()
                    objfrmMsgboxL.TopMost = True
                    If objfrmMsgboxL.ShowDialog() = DialogResult.Yes Then
                        AskForLogin = True
                        IsLoggedIn = manual_IsLoggedIn()
                    Else
                        ' A No turns off further login prompts until a new instance of this class
                        ' is created.
                        AskForLogin = False
                        IsLoggedIn = False
                    End If
                    Exit Function
                End If

            Else
                Return True
            End If

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If objfrmMsgboxL Is Nothing = False Then objfrmMsgboxL = Nothing
        End Try
    End Function
    'Check if the PIVOT is running and user has logged in.
    Private Function check_DV_Before() As Boolean
        Try

            Dim userregKey As Microsoft.Win32.RegistryKey
            Dim clsdvIPCMO As clsDVIPC
            clsdvIPCMO = New clsDVIPC    '''ClsDVIPC
            check_DV_Before = False


            ' Check used by the Office hosts. It has no session latch, so the question comes back
            ' on every click while the client is not running.
            If clsdvIPCMO.DOCSVAULT_exists() = True Then  '''DV is running
                If Not Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("LIn") = "True" Then
                    ShowWindow(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True).GetValue("DVHandle"), SW_SHOWNORMAL)
                End If
                check_DV_Before = manual_IsLoggedIn()
            Else
                If MsgBox("The Docsvault small business client needs to be started to perform this action. Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Docsvault") = MsgBoxResult.Yes Then
                    userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
                    System.Diagnostics.Process.Start(userregKey.GetValue("AppPath").ToString & "dvClient.exe", "A")
                    check_DV_Before = manual_IsLoggedIn()
                Else
                    check_DV_Before = False
                End If

            End If

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    'Checks if Firebird Server is connected
    Private Function IsConneted() As Boolean
        Try
            Dim strDBIP As String
            ' Opens and closes a Firebird connection as a probe. Any failure, including a missing
            ' registry key, gives False and is only logged, with no message box.
            strDBIP = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("Server")

            Dim fbconnect As FirebirdSql.Data.FirebirdClient.FbConnection
            fbconnect = New FirebirdSql.Data.FirebirdClient.FbConnection("Server=" & strDBIP & ";Database=ZenriMex;User=SYSDBA;Password=" & Main.dbPwd)
            fbconnect.Open()
            fbconnect.Close()
            IsConneted = True

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            IsConneted = False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds dsRuleTables for the current Outlook user and direction. It loads the user's
    ''' OUTLOOKUSERMASTER mark, then the active rules (RuleStatus 1, I_O equal to
    ''' filterSendReceive), then each rule's RuleAction and RuleCon rows, appended in rule order.
    ''' When no rule is active, the RuleAction and RuleCon tables are not created. After an error
    ''' the tables loaded so far stay in place, and the connection is closed in Finally.
    ''' </summary>
    Private Sub createDS()
        Try
            Dim EmailProp As Outlook.Items
            Dim EmailFolder As Outlook.MAPIFolder
            Dim objOutApp As Outlook.NameSpace
            Dim RuleMaster_i As Integer
            Dim objda As FirebirdSql.Data.FirebirdClient.FbDataAdapter
            Dim strDBIP As String

            ' Clearing first drops the previous event's tables. Tables.Add below would raise an
            ' error on a name that already exists.
            dsRuleTables.Tables.Clear()

            objOutApp = Main.applicationObject.GetNamespace("MAPI")
            EmailFolder = objOutApp.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
            EmailProp = EmailFolder.Items
            ' The user name is read again here, so rules follow the profile currently open in
            ' Outlook.
            strOlUserName = New Redemption.SafeCurrentUser().Name

            strDBIP = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("Server")
            objDBOperation = New DBOperation.clsDBOperation("Server=" & strDBIP & ";Database=ZenriMex;User=SYSDBA;Password=" & Main.dbPwd)
            If objDBOperation.blnConOpen = False Then
                Exit Sub
            End If

            objda = Nothing
            ' Single quotes in the user name are doubled before the name is placed in the SQL
            ' text.
            objda = New FirebirdSql.Data.FirebirdClient.FbDataAdapter("Select OLMAXDATE,OLMAXENTRYID from OUTLOOKUSERMASTER where UserName='" & Replace(strOlUserName, "'", "''") & "'", objDBOperation.fbcon)
            dsRuleTables.Tables.Add("OUTLOOKUSERMASTER")
            objda.Fill(dsRuleTables.Tables("OUTLOOKUSERMASTER"))

            'RuleMaster
            objda = Nothing
            ' The direction number goes in unquoted. Only rules of this direction and this Outlook
            ' user are loaded, and their columns are read by position later: 0 RuleId, 1 ANDOR.
            objda = New FirebirdSql.Data.FirebirdClient.FbDataAdapter("Select RuleId,ANDOR,DVUserId,RuleName from RuleMaster where I_O = " & filterSendReceive & " and RuleStatus = 1 and OlUserName='" & Replace(strOlUserName, "'", "''") & "'", objDBOperation.fbcon)
            dsRuleTables.Tables.Add("RuleMaster")
            objda.Fill(dsRuleTables.Tables("RuleMaster"))

            If dsRuleTables.Tables("RuleMaster").Rows.Count = 0 Then
                Exit Sub
            End If

            dsRuleTables.Tables.Add("RuleAction")

            dsRuleTables.Tables.Add("RuleCon")

            For RuleMaster_i = 0 To dsRuleTables.Tables("RuleMaster").Rows.Count - 1
                objda = Nothing
                ' RuleAction rows are added one rule after another in RuleMaster order. Savethings
                ' depends on this when it reads RuleAction at the same index as the rule.
                objda = New FirebirdSql.Data.FirebirdClient.FbDataAdapter("Select RuleId, MailPath, AttPath,Menable,Aenable from RuleAction where RuleId = '" & dsRuleTables.Tables("RuleMaster").Rows(RuleMaster_i).Item(0) & "'", objDBOperation.fbcon)
                objda.Fill(dsRuleTables.Tables("RuleAction"))

                objda = Nothing
                objda = New FirebirdSql.Data.FirebirdClient.FbDataAdapter("Select CONDITION,VALU,RuleId from RuleCon where RuleId = '" & dsRuleTables.Tables("RuleMaster").Rows(RuleMaster_i).Item(0) & "'", objDBOperation.fbcon)
                objda.Fill(dsRuleTables.Tables("RuleCon"))
            Next

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            objDBOperation.fbcon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs one mail through every loaded rule in RuleMaster order. It calls Savethings with the
    ''' rule's index for each rule that matches, so one mail can be saved once per matching rule.
    ''' Subject, Body and Sender are case-insensitive substring tests. To and Cc must equal the
    ''' value as a whole, ignoring case. Priority compares the text of Importance with the Outlook
    ''' enum names. An error stops the remaining rules for this mail.
    ''' </summary>
    Private Sub filterMails(ByVal myMail As Redemption.SafeMailItem)
        Dim filteredMail As Boolean = False
        Try


            Dim view As DataView
            Dim i As Integer
            Dim j As Integer
            Dim sender As Redemption.AddressEntry
            Dim address As String
            For j = 0 To dsRuleTables.Tables("RuleMaster").Rows.Count - 1

                ' DataView of this rule's conditions. The rule id goes into the filter unquoted,
                ' and RuleCon columns are read by position: 0 is the condition name, 1 the value.
                view = New DataView(dsRuleTables.Tables("RuleCon"), "RULEID = " & dsRuleTables.Tables("RuleMaster").Rows(j).Item(0) & "", "RULEID", DataViewRowState.CurrentRows)

                ' If all the mail's values should match the condition
                If dsRuleTables.Tables("RuleMaster").Rows(j).Item(1) = "0" Then
                    ' ANDOR "0": the first matching condition saves the mail, and Exit For leaves
                    ' this rule's conditions, so a single match is enough. A rule without
                    ' conditions saves nothing here.
                    For i = 0 To view.Count - 1
                        '   -----------------------------------------------
                        Select Case view.Item(i).Row(0)
                            Case "Subject"
                                ' InStr with CompareMethod.Text returns a 1-based position or 0. A
                                ' subject "Invoice 42" with the value "invoice" gives 1, which
                                ' counts as a match.
                                If InStr(myMail.Item.Subject.ToString(), view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then

                                    Savethings(myMail, j)
                                    Exit For

                                End If

                            Case "Priority"
                                Select Case view.Item(i).Row(1)
                                    Case "Low"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceLow", 1) = 0 Then

                                            Savethings(myMail, j)
                                            Exit For

                                        End If
                                    Case "Normal"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceNormal", 1) = 0 Then

                                            Savethings(myMail, j)
                                            Exit For

                                        End If
                                    Case "High"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceHigh", 1) = 0 Then

                                            Savethings(myMail, j)
                                            Exit For

                                        End If
                                End Select


                            Case "Sender"
                                ' For outgoing mail the sender is the current user, so the value
                                ' is searched for in the current user's address.
                                If filterSendReceive = 1 Then
                                    Dim myUser As New Redemption.SafeCurrentUser()
                                    If InStr(myUser.Address, view.Item(i).Row(1).ToString, CompareMethod.Text) Then

                                        Savethings(myMail, j)
                                        Exit For

                                    End If
                                Else
                                    ' For received mail the address comes from
                                    ' AddressEntry.Address for SMTP senders and from the PR_EMAIL
                                    ' field for EX senders. The value may match either that
                                    ' address or the sender's display name.
                                    strType = myMail.Fields(PR_SENDER_ADDRTYPE)
                                    sender = myMail.Sender
                                    If sender Is Nothing = False Then
                                        If strType = "SMTP" Then
                                            address = sender.Address
                                        ElseIf strType = "EX" Then
                                            address = sender.Fields(PR_EMAIL)
                                        End If
                                    End If
                                    If InStr(address, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Or _
                                        InStr(myMail.SenderName.ToString, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then

                                        Savethings(myMail, j)
                                        Exit For

                                    End If
                                End If

                            Case "Body"
                                If InStr(myMail.Item.Body().ToString, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then

                                    Savethings(myMail, j)
                                    Exit For


                                End If

                            Case "To"
                                ' StrComp with compare mode 1 tests the whole field ignoring case.
                                ' A To line that holds two recipients does not match a value
                                ' naming only one of them.
                                If StrComp(myMail.Item.To.ToString, view.Item(i).Row(1).ToString, 1) = 0 Then

                                    Savethings(myMail, j)
                                    Exit For

                                End If


                            Case "Cc"
                                If StrComp(myMail.Item.CC.ToString, view.Item(i).Row(1).ToString, 1) = 0 Then

                                    Savethings(myMail, j)
                                    Exit For

                                End If
                        End Select

                        'END of case
                    Next   'End for first for loops

                    'If all the mail's values should not match the condition
                Else
                    ' Any other ANDOR value requires every condition. Each match sets filteredMail
                    ' to True, the first miss sets it to False and stops, and the mail is saved
                    ' after the loop only if the flag is still True.
                    For i = 0 To view.Count - 1
                        '   -------------------------------------------------
                        Select Case view.Item(i).Row(0)
                            Case "Subject"
                                If InStr(myMail.Item.Subject.ToString(), view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then
                                    filteredMail = True
                                Else
                                    filteredMail = False
                                    Exit For
                                End If

                            Case "Priority"
                                Select Case view.Item(i).Row(1)
                                    Case "Low"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceLow", 1) = 0 Then
                                            filteredMail = True
                                        Else
                                            filteredMail = False
                                            Exit For
                                        End If
                                    Case "Normal"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceNormal", 1) = 0 Then
                                            filteredMail = True
                                        Else
                                            filteredMail = False
                                            Exit For
                                        End If

                                    Case "High"
                                        If StrComp(myMail.Item.Importance.ToString, "olImportanceHigh", 1) = 0 Then
                                            filteredMail = True
                                        Else
                                            filteredMail = False
                                            Exit For
                                        End If
                                End Select


                            Case "Sender"
                                If filterSendReceive = 1 Then
                                    Dim myUser As New Redemption.SafeCurrentUser()
                                    If InStr(myUser.Address, view.Item(i).Row(1).ToString, CompareMethod.Text) Then
                                        filteredMail = True
                                    Else
                                        filteredMail = False
                                        Exit For
                                    End If
                                Else
                                    strType = myMail.Fields(PR_SENDER_ADDRTYPE)
                                    sender = myMail.Sender
                                    If sender Is Nothing = False Then
                                        If strType = "SMTP" Then
                                            address = sender.Address
                                        ElseIf strType = "EX" Then
                                            address = sender.Fields(PR_EMAIL)
                                        End If
                                    End If
                                    If InStr(address, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Or _
                                        InStr(myMail.SenderName.ToString, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then

                                        filteredMail = True
                                    Else
                                        filteredMail = False
                                        Exit For
                                    End If
                                End If
                            Case "Body"
                                If InStr(myMail.Item.Body().ToString, view.Item(i).Row(1).ToString, CompareMethod.Text) <> 0 Then
                                    filteredMail = True
                                Else
                                    filteredMail = False
                                    Exit For
                                End If

                            Case "To"
                                If StrComp(myMail.Item.To.ToString, view.Item(i).Row(1).ToString, 1) = 0 Then
                                    filteredMail = True
                                Else
                                    filteredMail = False
                                    Exit For
                                End If

                            Case "Cc"
                                If StrComp(myMail.Item.CC.ToString, view.Item(i).Row(1).ToString, 1) = 0 Then
                                    filteredMail = True
                                Else
                                    filteredMail = False
                                    Exit For
                                End If
                        End Select

                    Next

                    If filteredMail = True Then
                        Savethings(myMail, j)
                    End If

                End If

            Next j
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the mail, its attachments or both into freshly emptied temp folders for one matched
    ''' rule. Each folder is then passed to silentSaveToDocsVault with the rule's destination id
    ''' path and rule id. RuleAction columns are read by position: 1 mail path, 2 attachment path, 3
    ''' mail flag, 4 attachment flag. The RuleAction row at the rule's own index is used, which
    ''' holds while createDS loads one action row per rule.
    ''' </summary>
    Public Sub Savethings(ByVal myMail As Redemption.SafeMailItem, ByVal RuleMaster_i As Integer)
        Dim strPath As String
        Dim saveFileName As String

        Try

            ' Emptying both folders on every call means each message refers only to this rule's
            ' files.
            PrepareFoldersForFilter()
            ' Makes the received time usable in a file name. changeString turns characters such as
            ' ":" and "/" into spaces, then Replace turns every space into "-", so 10:05:00 AM
            ' becomes 10-05-00-AM.
            Dim receiveTime As String = Replace(changeString(myMail.Item.ReceivedTime), " ", "-")

            If StrComp(dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(3), "1", 1) = 0 Then
                'Save the item

                If Not dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(1) = "" Then

                    strPath = changeString(myMail.Item.Subject & "-" & receiveTime)

                    Try
                        ' The item is saved first. A failure here is ignored, and SaveAs still
                        ' runs.
                        myMail.Item.save()
                    Catch ex As Exception

                    End Try

                    saveFileName = outlookMailPath & "\" & strPath & ".msg"
                    ' A name over 218 characters is cut to 212 and .msg is added again, giving 216
                    ' characters.
                    If saveFileName.Length > 218 Then
                        saveFileName = saveFileName.Substring(0, 212)
                        saveFileName = saveFileName & ".msg"
                        myMail.SaveAs("" & saveFileName & "")
                    Else
                        myMail.SaveAs("" & outlookMailPath & "\" & strPath & ".msg" & "")
                    End If

                    ' Flag "1" marks a mail save; the attachment call below passes "0".
                    silentSaveToDocsVault(outlookMailPath, dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(1), dsRuleTables.Tables("RuleMaster").Rows(RuleMaster_i).Item(0), "1")

                End If
            End If


            If StrComp(dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(4), "1", 1) = 0 Then
                'Save the attachments
                If dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(2) = "" Then
                    ' With no attachment destination the method ends here. The mail save above has
                    ' already been sent by then.
                    Exit Sub
                End If

                Dim j As Integer

                If myMail.Item.Attachments.Count > 0 Then
                    For j = 1 To myMail.Item.Attachments.Count
                        ' Each attachment is saved as name-time.ext, so report.pdf received at
                        ' 10:05:00 AM becomes report-10-05-00-AM.pdf. Two attachments with the
                        ' same name end up at the same path, and the second replaces the first.
                        myMail.Item.Attachments.Item(j).SaveAsFile("" & outlookAttPath & "\" & IO.Path.GetFileNameWithoutExtension(myMail.Item.Attachments.Item(j).FileName) & "-" & receiveTime & IO.Path.GetExtension(myMail.Item.Attachments.Item(j).FileName) & "")
                    Next
                End If


                ' The attachment folder is sent even when the mail had no attachments.
                silentSaveToDocsVault(outlookAttPath, dsRuleTables.Tables("RuleAction").Rows(RuleMaster_i).Item(2), dsRuleTables.Tables("RuleMaster").Rows(RuleMaster_i).Item(0), "0")

            End If


        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub PrepareFoldersForFilter()
        Try
            ' Both folders sit under the user's temp path. Delete with True removes what the
            ' previous rule left before the folder is created again.
            outlookMailPath = IO.Path.GetTempPath() & "Docsvault" & "\OLMail"
            If System.IO.Directory.Exists(outlookMailPath) Then
                System.IO.Directory.Delete(outlookMailPath, True)
                System.IO.Directory.CreateDirectory(outlookMailPath)
            Else
                System.IO.Directory.CreateDirectory(outlookMailPath)
            End If
            ' Attributes are reset to Normal on the new folder before files are written into it.
            System.IO.File.SetAttributes(outlookMailPath, IO.FileAttributes.Normal)


            outlookAttPath = IO.Path.GetTempPath() & "Docsvault" & "\OLAttachement"
            If System.IO.Directory.Exists(outlookAttPath) Then
                System.IO.Directory.Delete(outlookAttPath, True)
                System.IO.Directory.CreateDirectory(outlookAttPath)
            Else
                System.IO.Directory.CreateDirectory(outlookAttPath)
            End If
            System.IO.File.SetAttributes(outlookAttPath, IO.FileAttributes.Normal)

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    'This function enables the save mail to DV without asking user
    Private Sub silentSaveToDocsVault(ByVal folderPath_Source As String, ByVal idPath_Destination As String, ByVal filtered_by_ruleId As String, ByVal filter_mail_attachment_flag As String)
        Try
            ' ForcefullyOpenDV is True when ShowOpenDV is 0, so the client is started without
            ' asking. Otherwise check_DV_OUTLOOK may ask, at most until the user once declines.
            If Not check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False), True) Then
                Exit Sub
            End If
            Dim mysendermessageobj As clsDVIPC
            Dim splitMsg As String

            mysendermessageobj = New clsDVIPC()
            mysendermessageobj.CreateWindowParam()

            Try

                '$!Lentfolderpath?idpath?1
                splitMsg = "$!Lent" & folderPath_Source & "?" & idPath_Destination & "?" & filtered_by_ruleId & "?" & filter_mail_attachment_flag
                mysendermessageobj.setAndSendMessage(splitMsg)
            Catch ex As Exception
                If Main.show_error = True Then
                    MsgBox(ex.ToString)
                End If
            Finally
                ' The sender object is disposed even when the send fails.
                mysendermessageobj.Dispose()

            End Try
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After the database and client checks, sends "@#$%" followed by the Outlook user name through
    ''' clsDVIPC. The name is read again from Redemption on each click.
    ''' </summary>
    Private Sub btnRuleWizard_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean)
        Dim mysendermessageobj As clsDVIPC
        Try

            If IsConneted() = False Then
                Exit Sub
            End If

            If Manual_check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False)) = False Then
                Exit Sub
            End If

            mysendermessageobj = New clsDVIPC
            mysendermessageobj.CreateWindowParam()
            System.Windows.Forms.Application.DoEvents()
            strOlUserName = New Redemption.SafeCurrentUser().Name
            mysendermessageobj.setAndSendMessage("@#$%" & strOlUserName)

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If mysendermessageobj IsNot Nothing Then mysendermessageobj.Dispose()
        End Try
    End Sub
    'Returns extension for the filter in the Browse menu
    Private Function getExtensionString(ByVal selectedItem As Object) As String
        Dim extentionString As String
        Try
            ' Item types not listed here leave the result Nothing.
            If TypeOf selectedItem Is Outlook.MailItem Then
                extentionString = "*.msg,*.eml,*.htm,*.html,*.txt"
            ElseIf TypeOf selectedItem Is Outlook.NoteItem Then
                extentionString = "*.msg,*.oft,*.rtf,*txt"
            ElseIf TypeOf selectedItem Is Outlook.TaskItem Then
                extentionString = "*.msg,*.oft,*.rtf,*txt"
            ElseIf TypeOf selectedItem Is Outlook.JournalItem Then
                extentionString = "*.msg,*.rtf,*.oft,*.txt"
            ElseIf TypeOf selectedItem Is Outlook.ContactItem Then
                extentionString = "*.msg,*.oft,*.rtf,*.txt,*.vcf"
            ElseIf TypeOf selectedItem Is Outlook.AppointmentItem Then
                extentionString = "*.msg,*.ics,*.oft,*.vcs"
            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
        Return extentionString
    End Function

    ''' <summary>
    ''' Saves the selected explorer items as .msg files in an emptied temp folder, then sends "?_?"
    ''' and the chosen id path. A single item takes the name the user confirms in frmOpenvault.
    ''' Several items are named by their subjects, cleaned by changeString, and a repeated subject
    ''' gets the item's position appended. Mail, note, task, journal, contact and appointment items
    ''' are saved through their Redemption wrappers, and other types are skipped.
    ''' </summary>
    Private Sub btnSaveMail_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveMail.Click, btnSaveMail_tlb.Click
        Dim strFileName As String = ""
        Dim strPath As String
        Dim arrListNote As New System.Collections.ArrayList

        Dim objOpenVault As Openvault.frmOpenvault = Nothing
        Dim userregKey As Microsoft.Win32.RegistryKey
        Dim intCount As Integer

        Dim mySenderDlg As clsDVIPC
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()

        Try
            If IsConneted() = False Then
                Exit Sub
            End If

            If Manual_check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False)) = False Then
                Exit Sub
            End If

            userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
            Try
                ' If the explorer was closed, Selection raises an error with the quoted text and
                ' the click ends. Any other error leaves intCount at 0, which shows the selection
                ' notice.
                intCount = Main.applicationObject.ActiveExplorer.Selection.Count
            Catch ex As Exception
                If ex.Message = "The Explorer has been closed and cannot be used for further operations. Review your code and restart Outlook." Then
                    Exit Sub
                End If
            End Try

            If intCount = 0 Then
                MsgBox("Please select an item to save", MsgBoxStyle.Information, "Docsvault")
                Exit Sub
            ElseIf intCount > 1 Then
                ' With several items, the dialog gets a placeholder name and True as its fourth
                ' argument. The real file names come from the subjects below.
                strFileName = "Multiple Files Will Be Save By Their Mail Names"
                objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS_O", strFileName, True, "*.msg", "DV", False)
            Else
                strFileName = changeString(Main.applicationObject.ActiveExplorer.Selection.Item(intCount).Subject)
                ' One item: its cleaned subject plus .msg is proposed, and the extension filter
                ' depends on the item type.
                objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS_O", strFileName & ".msg", False, getExtensionString(Main.applicationObject.ActiveExplorer.Selection.Item(intCount)), "DV", False)
            End If

            If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else
                ' The temp outlook folder is wiped and recreated, so only this click's files are
                ' in it when the message is sent.
                strPath = System.IO.Path.GetTempPath & "Docsvault" & "\outlook\"

                If intCount = 1 Then
                    ' For one item, the name typed in the dialog replaces the subject.
                    strFileName = objOpenVault.strFileName
                End If

                If System.IO.Directory.Exists(strPath) Then
                    System.IO.Directory.Delete(strPath, True)
                    System.IO.Directory.CreateDirectory(strPath)
                Else
                    System.IO.Directory.CreateDirectory(strPath)
                End If

                System.IO.File.SetAttributes(strPath, IO.FileAttributes.Normal)
                For intCount = 1 To Main.applicationObject.ActiveExplorer.Selection.Count
                    If TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.MailItem Then

                        myMailSafe = New Redemption.SafeMailItem
                        myMailSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myMailSafe.Subject)
                        End If

                        ' Handles duplicate names. The first item with subject "Report" is saved
                        ' as Report.msg. A later item at position 3 with the same subject is
                        ' recorded as Report3 and saved as Report3.msg.
                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If

                        ' The stem is cut by nameLengthProblemSolver before the extension is added
                        ' back, so the .msg suffix survives the cut.
                        myMailSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))

                    ElseIf TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.NoteItem Then

                        myNoteSafe = New Redemption.SafePostItem
                        myNoteSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myNoteSafe.Subject)
                        End If

                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If

                        myNoteSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))
                        myNoteSafe = Nothing

                    ElseIf TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.TaskItem Then

                        myTaskSafe = New Redemption.SafeTaskItem
                        myTaskSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myTaskSafe.Subject)
                        End If

                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If Not strFileName.EndsWith(".msg") Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If
                        myTaskSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))
                        myTaskSafe = Nothing

                    ElseIf TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.JournalItem Then

                        myJournalSafe = New Redemption.SafeJournalItem
                        myJournalSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myJournalSafe.Subject)
                        End If

                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If
                        myJournalSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))
                        myJournalSafe = Nothing

                    ElseIf TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.ContactItem Then

                        myContactSafe = New Redemption.SafeContactItem
                        myContactSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myContactSafe.Subject)
                        End If

                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If
                        myContactSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))
                        myContactSafe = Nothing

                    ElseIf TypeOf Main.applicationObject.ActiveExplorer.Selection.Item(intCount) Is Outlook.AppointmentItem Then
                        myCalendarSafe = New Redemption.SafeAppointmentItem
                        myCalendarSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(intCount)

                        If Main.applicationObject.ActiveExplorer.Selection.Count > 1 Then
                            strFileName = Me.changeString(myCalendarSafe.Subject)
                        End If

                        If arrListNote.Contains(strFileName) Then
                            arrListNote.Add(strFileName & intCount)
                            strFileName = strFileName & intCount
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        Else
                            arrListNote.Add(strFileName)
                            If strFileName.EndsWith(".msg") = False Then
                                strFileName = strFileName & ".msg"
                            End If
                        End If
                        myCalendarSafe.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IO.Path.GetExtension(strFileName))
                        myCalendarSafe = Nothing
                    End If
                Next
            End If
            Application.DoEvents()
            ' Sent once, after all files are written. The message carries "?_?" and the id path,
            ' with no file path in front.
            mySenderDlg.setAndSendMessage("?_?" & objOpenVault.arrIDPath(0).ToString)

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If objOpenVault IsNot Nothing Then objOpenVault.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Cuts a string of 218 or more characters to its first 212. Callers pass the path without its
    ''' extension and add the extension afterwards, so a 230-character stem plus .msg comes out at
    ''' 216 characters.
    ''' </summary>
    Private Function nameLengthProblemSolver(ByVal strToChkNModify As String) As String
        Try
            If strToChkNModify.Length >= 218 Then
                strToChkNModify = strToChkNModify.Substring(0, 212)

            End If
            Return strToChkNModify
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Lists every attachment of the selected mails in frmSelectAttachement and lets the user pick.
    ''' The picked attachments are saved into the emptied temp folder, each mail being reopened with
    ''' MAPIUtils.GetItemFromID, and then "?_?" and the chosen id path are sent. Only the first
    ''' selected item is checked to be a mail.
    ''' </summary>
    Private Sub btnSaveAttachments_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveAttachments.Click, btnSaveAttachments_tlb.Click
        Dim strFileName As String = ""
        Dim strPath As String
        Dim arrAttName As New System.Collections.ArrayList

        Dim mySenderDlg As clsDVIPC
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()

        Dim arrListAtt As System.Collections.ArrayList
        Dim objOpenVault As Openvault.frmOpenvault = Nothing
        Dim frmSelectAttachement1 As frmSelectAttachement = Nothing
        Try
            If IsConneted() = False Then
                Exit Sub
            End If

            If Manual_check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False)) = False Then
                Exit Sub
            End If

            If Main.applicationObject.ActiveExplorer.Selection.Count = 0 Then
                MsgBox("Please select mail item to save", MsgBoxStyle.Information, "Docsvault")
                Exit Sub
            ElseIf Not TypeOf (Main.applicationObject.ActiveExplorer.Selection.Item(1)) Is Outlook.MailItem Then
                MsgBox("Please select mail item", MsgBoxStyle.Information, "Docsvault")
                Exit Sub
            End If

            ' Column order matters: rows are filled by index below (0 selected, 1 name, 2 size, 3
            ' entry id, 4 attachment position, 5 subject), followed by store id and extension by
            ' name.
            Dim dtAttachments As New DataTable("AttachmentData")
            Dim dcAttSelector As DataColumn = New DataColumn("Selected")
            Dim dcAttName As DataColumn = New DataColumn("Attachment Name")
            Dim dcAttSize As DataColumn = New DataColumn("Size")
            Dim dcMailEntryId As DataColumn = New DataColumn("EntryID")
            Dim dcAttachmentId As DataColumn = New DataColumn("AttachmentID")
            Dim dcMailName As DataColumn = New DataColumn("Mail Name")
            Dim dcStoreId As DataColumn = New DataColumn("StoreId")
            Dim dcFileExtension As DataColumn = New DataColumn("FileExtension")
            Dim dr As DataRow

            dtAttachments.Columns.Add(dcAttSelector)
            dtAttachments.Columns.Add(dcAttName)
            dtAttachments.Columns.Add(dcAttSize)
            dtAttachments.Columns.Add(dcMailEntryId)
            dtAttachments.Columns.Add(dcAttachmentId)
            dtAttachments.Columns.Add(dcMailName)
            dtAttachments.Columns.Add(dcStoreId)
            dtAttachments.Columns.Add(dcFileExtension)


            Dim myMAPI As Redemption.MAPIUtils = New Redemption.MAPIUtils
            Dim i As Integer
            Dim AttachmentFileName As String
            Dim attCount As Integer = 1


            For i = 1 To Main.applicationObject.ActiveExplorer.Selection.Count
                myMailSafe = New Redemption.SafeMailItem
                myMailSafe.Item = Main.applicationObject.ActiveExplorer.Selection.Item(i)
                If myMailSafe.Attachments.Count > 0 Then
                    Dim j As Integer
                    Dim strEntryID As String

                    For j = 1 To myMailSafe.Attachments.Count
                        dr = dtAttachments.NewRow
                        dr(0) = True
                        AttachmentFileName = myMailSafe.Attachments.Item(j).FileName

                        ' Duplicate names across the whole selection get "_n" from one shared
                        ' counter, so three a.pdf attachments become a.pdf, a_1.pdf and a_2.pdf.
                        If arrAttName.Contains(AttachmentFileName) Then
                            AttachmentFileName = IO.Path.GetFileNameWithoutExtension(AttachmentFileName) & "_" & attCount & IO.Path.GetExtension(AttachmentFileName)
                            arrAttName.Add(AttachmentFileName)
                            attCount += 1
                        Else
                            arrAttName.Add(AttachmentFileName)
                        End If

                        strEntryID = myMailSafe.EntryID

                        ' The name column holds the name without its extension here; the extension
                        ' goes into the FileExtension column.
                        dr(1) = IO.Path.GetFileNameWithoutExtension(AttachmentFileName)
                        dr(2) = myMailSafe.Attachments.Item(j).Size
                        dr(3) = myMailSafe.EntryID
                        ' The 1-based attachment position, used later with Attachments.Item to
                        ' find the attachment again.
                        dr(4) = j
                        dr(5) = myMailSafe.subject
                        dr.Item("StoreId") = myMailSafe.Parent.StoreID().ToString
                        dr.Item("FileExtension") = IO.Path.GetExtension(AttachmentFileName)
                        dtAttachments.Rows.Add(dr)

                    Next
                Else

                    ' A single selected mail without attachments ends the click with no message.
                    ' In a larger selection such mails are simply skipped.
                    If Main.applicationObject.ActiveExplorer.Selection.Count = 1 Then
                        Exit Sub
                    End If

                End If
            Next i
            Dim userregKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
            Dim intCount As Integer = Main.applicationObject.ActiveExplorer.Selection.Count
            strFileName = "Docsvault"
            objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "SCAN", strFileName, True, "*.msg", "DV", True)

            If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else

                strPath = System.IO.Path.GetTempPath() & "Docsvault" & "\outlook\"

                If System.IO.Directory.Exists(strPath) Then
                    System.IO.Directory.Delete(strPath, True)
                    System.IO.Directory.CreateDirectory(strPath)

                Else
                    System.IO.Directory.CreateDirectory(strPath)
                End If
                System.IO.File.SetAttributes(strPath, IO.FileAttributes.Normal)


                frmSelectAttachement1 = New frmSelectAttachement()
                frmSelectAttachement1.loadGrid(dtAttachments)

                If frmSelectAttachement1.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                Else
                    arrListAtt = frmSelectAttachement1.getAttachementList
                    If arrListAtt.Count = 0 Then
                        Exit Sub
                    Else
                        Dim strArr() As String
                        Dim myMail As Redemption.MessageItem

                        For i = 0 To arrListAtt.Count - 1
                            ' Each returned entry is split on ";". Field 0 is the mail's entry id
                            ' and field 3 its store id for GetItemFromID; field 2 is the
                            ' attachment position and field 1 the file name to save under.
                            strArr = CStr(arrListAtt.Item(i)).Split(CChar(";"))
                            myMail = myMAPI.GetItemFromID(strArr(0), strArr(3))
                            If strArr(1) = "" Then
                                ' An empty name becomes "Untitled Mail". That name has no
                                ' extension, so the file is saved without one.
                                strArr(1) = "Untitled Mail"
                            End If
                            myMail.Attachments.Item(CInt(strArr(2))).SaveAsFile(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strArr(1))) & IO.Path.GetExtension(strArr(1)))
                        Next

                    End If
                End If

            End If

            Application.DoEvents()

            mySenderDlg.setAndSendMessage("?_?" & objOpenVault.arrIDPath(0).ToString)

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If frmSelectAttachement1 IsNot Nothing Then frmSelectAttachement1.Dispose()
            If objOpenVault IsNot Nothing Then objOpenVault.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Replaces each of the nine characters that Windows does not allow in file names with a space,
    ''' so "Re: Q1/Q2?" becomes "Re  Q1 Q2 ". The string's length stays the same.
    ''' </summary>
    Public Function changeString(ByVal strName As String) As String
        Try
            strName = Replace(strName, "\", " ")
            strName = Replace(strName, "/", " ")
            strName = Replace(strName, ":", " ")
            strName = Replace(strName, "*", " ")
            strName = Replace(strName, "?", " ")
            strName = Replace(strName, "<", " ")
            strName = Replace(strName, ">", " ")
            strName = Replace(strName, "|", " ")
            strName = Replace(strName, """", " ")
            Return strName
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region "Outlook Inspector Save Item and Save Attachment"
    ''' <summary>
    ''' Adds a popup with Save Item and Save Attachments to the File menu of each new inspector that
    ''' does not use Word as its editor. The WithEvents fields are replaced each time, so they hold
    ''' the latest inspector's buttons.
    ''' </summary>
    Private Sub allInspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles allInspectors.NewInspector
        Try
            objInspector = Inspector
            If Inspector.IsWordMail Then
                Exit Sub
            End If
            inspectorCmdBars = CType(objInspector.CommandBars, Office.CommandBars)

            tempBar = DirectCast(DirectCast(inspectorCmdBars("Menu Bar"), Office.CommandBar).Controls("File"), Office.CommandBarPopup)

            For i As Integer = 1 To tempBar.Controls.Count - 1
                If tempBar.Controls(i).Caption = "&ZenriMex" Then
                    tempBar.Controls(i).Delete()
                End If
            Next
            ' Placed before the fifth control of the File menu and marked temporary, so the host
            ' does not keep it.
            oPopupInspector = DirectCast(tempBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlPopup, 1, "", 5, True), Microsoft.Office.Core.CommandBarPopup)

            With oPopupInspector
                .Caption = "&ZenriMex"
                .Visible = True
                .Tag = "ZenriMex_Inspector"
                .TooltipText = "Docsvault-Addin"
            End With

            btnSaveMailInspector = DirectCast(oPopupInspector.CommandBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton), Office.CommandBarButton)
            With btnSaveMailInspector
                .Caption = "Save &Item"
                .Visible = True
                .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "ZenriMex_Inspector_Save_Mail"
                Try
                    .Picture = getImage("icoSaveItem.png")
                Catch ex As Exception

                End Try

                .TooltipText = "Save Mail to ZenriMex"
            End With

            btnSaveAttachmentsInspector = DirectCast(oPopupInspector.CommandBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, 1, "", 2, True), Office.CommandBarButton)
            With btnSaveAttachmentsInspector
                .Caption = "Save &Attachments"
                .Visible = True
                .Style = Microsoft.Office.Core.MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "ZenriMex_Inspector_Save_Attachements"
                .OnAction = "!<Inspector_Save_Mail>"
                Try
                    .Picture = getImage("icoSaveAtt.png")
                Catch ex As Exception

                End Try

                .TooltipText = "Save Attachment to ZenriMex"
            End With
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the item open in the active inspector as a .msg in the emptied temp folder, under the
    ''' name confirmed in frmOpenvault. It then sends "?_?" and the chosen id path.
    ''' </summary>
    Private Sub btnSaveMailInspector_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveMailInspector.Click
        Dim strFileName As String = "default"
        Dim strFolderPath As String
        Dim strPath As String

        Dim mySenderDlg As clsDVIPC
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()

        Try
            If IsConneted() = False Then
                Exit Sub
            End If

            If Manual_check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False)) = False Then
                Exit Sub
            End If

            strFileName = Main.applicationObject.activeInspector.currentItem.subject
            strFileName = Me.changeString(strFileName)

            Dim userregKey As Microsoft.Win32.RegistryKey
            userregKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)
            Dim objOpenVault As Openvault.frmOpenvault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "ADDINS_O", strFileName, False, getExtensionString(Main.applicationObject.activeInspector.currentItem), "DV", False)

            If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else

                strPath = System.IO.Path.GetTempPath() & "Docsvault" & "\outlook\"
                strFileName = objOpenVault.strFileName

                If System.IO.Directory.Exists(strPath) Then

                    System.IO.Directory.Delete(strPath, True)
                    System.IO.Directory.CreateDirectory(strPath)

                Else
                    System.IO.Directory.CreateDirectory(strPath)

                End If
                System.IO.File.SetAttributes(strPath, IO.FileAttributes.Normal)

                Dim myMail As Redemption.SafeMailItem = New Redemption.SafeMailItem
                myMail.Item = Main.applicationObject.activeInspector.currentItem
                Try
                    ' The item has to save before it is written out. A read-only or busy item
                    ' shows a notice, and any save error ends the click without writing a file.
                    myMail.Item.save()
                Catch ex As Exception
                    If ex.Message = "A resource is busy or you lack sufficient access rights or permissions." Or Main.applicationObject.activeInspector.caption.ToString.EndsWith("Read-Only)") Then
                        MsgBox("A resource is busy or you lack sufficient access rights or permissions.", MsgBoxStyle.Exclamation)
                    End If
                    Exit Sub
                End Try

                ' A dialog name without an extension gets .msg, and one with an extension keeps
                ' it, while the saved format is always MSG.
                myMail.SaveAs(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strFileName)) & IIf(IO.Path.GetExtension(strFileName) = "", ".msg", IO.Path.GetExtension(strFileName)), Outlook.OlSaveAsType.olMSG)
            End If
            mySenderDlg.setAndSendMessage("?_?" & objOpenVault.arrIDPath(0).ToString)

        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inspector version of the attachment save, working on the one open mail. It builds the same
    ''' table and uses the same dialogs, but the name column keeps the extension here.
    ''' </summary>
    Private Sub btnSaveAttachmentsInspector_Click(ByVal Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles btnSaveAttachmentsInspector.Click
        Dim strFileName As String = ""
        Dim strPath As String
        Dim intCount As Integer = 1
        Dim arrAttName As New System.Collections.ArrayList

        Dim mySenderDlg As clsDVIPC
        mySenderDlg = New clsDVIPC
        mySenderDlg.CreateWindowParam()

        Dim arrListAtt As System.Collections.ArrayList
        Dim objOpenVault As Openvault.frmOpenvault = Nothing
        Dim frmSelectAttachement1 As frmSelectAttachement = Nothing
        Try
            If IsConneted() = False Then
                Exit Sub
            End If

            If Manual_check_DV_OUTLOOK(IIf(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).GetValue("ShowOpenDV") = 0, True, False)) = False Then
                Exit Sub
            End If

            If Not TypeOf (Main.applicationObject.activeInspector.currentItem) Is Microsoft.Office.Interop.Outlook.MailItem Then
                MsgBox("This is not a mail item", MsgBoxStyle.Information, "Docsvault")
                Exit Sub
            End If

            Dim dtAttachments As New DataTable("AttachmentData")
            Dim dcAttSelector As DataColumn = New DataColumn("Selected")
            Dim dcAttName As DataColumn = New DataColumn("Attachment Name")
            Dim dcAttSize As DataColumn = New DataColumn("Size")
            Dim dcMailEntryId As DataColumn = New DataColumn("EntryID")
            Dim dcAttachmentId As DataColumn = New DataColumn("AttachmentID")
            Dim dcMailName As DataColumn = New DataColumn("Mail Name")
            Dim dcStoreId As DataColumn = New DataColumn("StoreId")
            Dim dcFileExtension As DataColumn = New DataColumn("FileExtension")
            Dim dr As DataRow

            dtAttachments.Columns.Add(dcAttSelector)
            dtAttachments.Columns.Add(dcAttName)
            dtAttachments.Columns.Add(dcAttSize)
            dtAttachments.Columns.Add(dcMailEntryId)
            dtAttachments.Columns.Add(dcAttachmentId)
            dtAttachments.Columns.Add(dcMailName)
            dtAttachments.Columns.Add(dcStoreId)
            dtAttachments.Columns.Add(dcFileExtension)

            Dim myMAPI As Redemption.MAPIUtils = New Redemption.MAPIUtils
            Dim AttachmentFileName As String

            myMailSafe = New Redemption.SafeMailItem
            myMailSafe.Item = Main.applicationObject.activeInspector.currentItem
            Try
                ' Saving the open mail first is required before continuing. Any failure ends the
                ' click, and a read-only item or the quoted MAPI error shows a notice first.
                myMailSafe.Item.save()
            Catch ex As Exception
                If Main.applicationObject.activeInspector.caption.ToString.EndsWith("Read-Only)") Or ex.Message = "Internal MAPI error: An invalid parameter was passed to a MAPI function. Contact your administrator." Then
                    MsgBox("You can not save attachments.", MsgBoxStyle.Information, "Docsvault")
                    Exit Sub
                End If
                Exit Sub
            End Try


            If myMailSafe.Attachments.Count > 0 Then
                Dim j As Integer
                Dim strEntryID As String

                For j = 1 To myMailSafe.Attachments.Count
                    dr = dtAttachments.NewRow
                    dr(0) = True
                    AttachmentFileName = myMailSafe.Attachments.Item(j).FileName

                    ' Duplicate names within this mail get "_n" from a counter starting at 1, the
                    ' same scheme as the explorer version.
                    If arrAttName.Contains(AttachmentFileName) Then
                        AttachmentFileName = IO.Path.GetFileNameWithoutExtension(AttachmentFileName) & "_" & intCount & IO.Path.GetExtension(AttachmentFileName)
                        arrAttName.Add(AttachmentFileName)
                        intCount += 1
                    Else
                        arrAttName.Add(AttachmentFileName)

                    End If

                    strEntryID = myMailSafe.EntryID

                    dr(1) = AttachmentFileName
                    dr(2) = myMailSafe.Attachments.Item(j).Size
                    dr(3) = myMailSafe.EntryID
                    dr(4) = j
                    dr(5) = myMailSafe.subject
                    dr.Item("StoreId") = myMailSafe.Parent.StoreID().ToString
                    dr.Item("FileExtension") = IO.Path.GetExtension(AttachmentFileName)
                    dtAttachments.Rows.Add(dr)

                Next
            Else
                ' A mail without attachments gets a notice naming its subject, and no dialog is
                ' shown.
                MsgBox("No Attachment Found in " & myMailSafe.subject, MsgBoxStyle.Information, "Save Attachment")
                Exit Sub
            End If


            Dim userregKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Melranex\DVSB", True)

            strFileName = "Docsvault"
            objOpenVault = New Openvault.frmOpenvault(userregKey.GetValue("UserId").ToString, "SCAN", strFileName, True, "*.msg", "DV", True)

            If objOpenVault.ShowDialog() = DialogResult.Cancel Then
                Exit Sub
            Else

                strPath = System.IO.Path.GetTempPath() & "Docsvault" & "\outlook\"

                If System.IO.Directory.Exists(strPath) Then
                    System.IO.Directory.Delete(strPath, True)
                    System.IO.Directory.CreateDirectory(strPath)
                Else
                    System.IO.Directory.CreateDirectory(strPath)
                End If
                System.IO.File.SetAttributes(strPath, IO.FileAttributes.Normal)

                frmSelectAttachement1 = New frmSelectAttachement()
                frmSelectAttachement1.loadGrid(dtAttachments)

                If frmSelectAttachement1.ShowDialog() = DialogResult.Cancel Then
                    Exit Sub
                Else
                    arrListAtt = frmSelectAttachement1.getAttachementList
                    If arrListAtt.Count = 0 Then
                        Exit Sub
                    Else
                        Dim strArr() As String
                        Dim myMail As Redemption.MessageItem
                        ' Same ";" layout as the explorer version: entry id, name, attachment
                        ' position and store id.
                        For i As Integer = 0 To arrListAtt.Count - 1
                            strArr = CStr(arrListAtt.Item(i)).Split(CChar(";"))
                            myMail = myMAPI.GetItemFromID(strArr(0), strArr(3))
                            If strArr(1) = "" Then
                                strArr(1) = "Untitled Mail"
                            End If
                            myMail.Attachments.Item(CInt(strArr(2))).SaveAsFile(nameLengthProblemSolver(strPath & IO.Path.GetFileNameWithoutExtension(strArr(1))) & IO.Path.GetExtension(strArr(1)))
                        Next
                    End If
                End If
            End If
            mySenderDlg.setAndSendMessage("?_?" & objOpenVault.arrIDPath(0).ToString)
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            If frmSelectAttachement1 IsNot Nothing Then frmSelectAttachement1.Dispose()
            If objOpenVault IsNot Nothing Then objOpenVault.Dispose()
        End Try
    End Sub

    Private Sub my_inspector_Activate() Handles my_inspector.Activate
        ' Handles the Classic Inspector Activate event.
        Try
            Dim myDoc As Redemption.SafeInspector = CreateObject("Redemption.SafeInspector")
            Dim outlookDoc As Word.Document = myDoc.WordEditor
            Dim windowApp As Word.Application = outlookDoc.Application
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' When Word quits with no documents left, the two save buttons' runtime wrappers are released
    ''' and a collection is forced, so they no longer hold the host's button objects.
    ''' </summary>
    Private Sub wordapp_Quit() Handles wordapp.Quit
        Try
            If DirectCast(Main.applicationObject, Word.Application).Documents.Count = 0 Then
                If Not DocsSMBSave Is Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(DocsSMBSave)
                If Not DocsSMBSave_tlb Is Nothing Then System.Runtime.InteropServices.Marshal.ReleaseComObject(DocsSMBSave_tlb)
                GC.Collect()
            End If
        Catch ex As Exception
            Main.WriteLog(ex.ToString)
            If Main.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
