' Adds save commands to Outlook and passes the saved files to a separate import process. On
' Outlook versions other than 14 it adds a classic toolbar popup; on every version it adds
' context-menu entries. Selection, context-menu and inspector events enable or disable the
' buttons, or refresh the ribbon on newer versions. Each click handler copies the active
' explorer's selection into an ArrayList and passes it to a save method. The save methods write
' the files to a temporary folder with de-duplicated names, call Main, and send clsIPC a
' question-mark separated message listing the folder, file names, a file pattern and dates.
' ArrAttchment links the attachment menu display to its click, and objRibbon is set only once the
' host asks for the ribbon.
Imports System.Deployment.Application
Imports Microsoft.Office.Interop.Outlook
Imports Microsoft.Office.Core
Imports DVImport
Imports DVCommon.ModMain
Imports DVCommon
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Collections

''' <summary>
''' The FullTrust permission demand means any caller without full trust fails the demand when this
''' add-in class is used.
''' </summary>
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.Outlook.OutlookAddInBase

    ''' <summary>
    ''' Created in InitializeControls, wrapped in BeginInit/EndInit during data binding, and
    ''' disposed in OnShutdown, so it is usable only between those points.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection

    ''' <summary>
    ''' Set in Initialize from the host. Declared WithEvents so the context-menu handlers below
    ''' attach to it.
    ''' </summary>
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Outlook.Application

    Private clsRecieveIpc As New clsReceiveIPC
    ''' <summary>
    ''' Set at startup from ActiveExplorer. It stays Nothing when Outlook starts without an explorer
    ''' window, and then no SelectionChange events are handled.
    ''' </summary>
    Public WithEvents currentExplorer As Explorer = Nothing
    ''' <summary>
    ''' Holds the whole Inspectors collection rather than one inspector, so NewInspector fires for
    ''' every item window that opens.
    ''' </summary>
    Private WithEvents currentInspector As Inspectors = Nothing
    ''' <summary>
    ''' Holds the most recently opened mail inspector. Each new mail inspector replaces it, so Close
    ''' is handled only for the latest one.
    ''' </summary>
    Public WithEvents mailInspector As Inspector

    ''' <summary>
    ''' Set when the attachment context menu is shown, then read by PopUPAttachment_Click, which
    ''' sets it back to Nothing after a successful send.
    ''' </summary>
    Private ArrAttchment As AttachmentSelection
    ''' <summary>
    ''' Only ever reset to Nothing on context-menu close. The Selection parameter of
    ''' ItemContextMenuDisplay shadows this field inside that handler.
    ''' </summary>
    Private Selection As Global.Microsoft.Office.Interop.Outlook.Selection

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Outlook.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
        ' The factory is stored in Globals here because InitializeControls later reads
        ' Globals.Factory to build the task pane collection.
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Application must be fetched before the Startup handler runs, since that handler reads it
        ' at once. Globals.ThisAddIn is set next so that code going through Globals can reach this
        ' instance.
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Outlook.Application)(GetType(Global.Microsoft.Office.Interop.Outlook.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        ' Order matters: cached data is filled before the task pane collection is created, then
        ' components and data follow.
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises Startup, which ThisAddIn_Startup handles, so that handler runs only
        ' after every Initialize step has finished.
        Me.OnStartup()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Protected Overrides Sub InitializeDataBindings()
        ' The add-in and its task panes enter init mode, binding runs, and EndInitialization
        ' closes them in reverse order.
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeCachedData()
        ' Without a data host this returns silently. With one, cached members are filled only once
        ' the host reports its cache as initialized.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        ' These caching helpers forward to DataHost, passing this instance and the member name, so
        ' each expects DataHost to be set.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub InitializeControls()
        ' Globals.Factory is cast to the Tools factory to create the task pane collection, with no
        ' host item or control and this add-in as owner.
        Me.CustomTaskPanes = CType(Globals.Factory, Global.Microsoft.Office.Tools.Factory).CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        ' The panes are disposed before the base shutdown runs.
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' objApplication is assigned here before CreateMenuItem runs, because CreateMenuItem walks
        ' objApplication's explorer command bars.
        objApplication = Me.Application
        Me.currentExplorer = Me.Application.ActiveExplorer()
        Me.currentInspector = Me.Application.Inspectors
        ' The first two characters of Version are compared with 14 as a number, so a version
        ' beginning "12" builds the toolbar and one beginning "14" skips it. No explorer also
        ' skips it.
        If Not Me.Application.ActiveExplorer() Is Nothing AndAlso Me.Application.Version.Substring(0, 2) <> 14 Then
            CreateMenuItem()
        End If
    End Sub
    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub
    Dim objRibbon As RibbonManage
    ''' <summary>
    ''' The host calls this to get the ribbon object. Keeping it in objRibbon lets SelectionChange
    ''' and NewInspector call RefreshRibbon later; objRibbon stays Nothing until this runs.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        objRibbon = New RibbonManage
        Return objRibbon
    End Function


#Region "Variables - RightClick Popup"

    ''' <summary>
    ''' The two context-menu buttons are replaced each time an item menu opens. The two toolbar
    ''' buttons are built once in CreateMenuItem.
    ''' </summary>
    Private WithEvents PopUpSaveMail As CommandBarButton

    Private WithEvents PopUpSaveAttachments As CommandBarButton

    Private WithEvents TlbPopUpSaveMail As CommandBarButton

    Private WithEvents TlbPopUpSaveAttachments As CommandBarButton

    Private WithEvents PopUPAttachment As CommandBarButton

#End Region

#Region "Events - Rightclick popup"


    ''' <summary>
    ''' Runs on every item context menu. It adds a new temporary popup with two buttons and
    ''' reassigns the WithEvents fields, so Click events reach the newest buttons.
    ''' </summary>
    Private Sub Application_ItemContextMenuDisplay(ByVal CommandBar As Microsoft.Office.Core.CommandBar, ByVal Selection As Microsoft.Office.Interop.Outlook.Selection) Handles Application.ItemContextMenuDisplay
        Try
            Dim objItem As Object
            Dim cntrMenu As CommandBarPopup 'To add new menu

            ' Controls.Add takes Type, Id, Parameter, Before and Temporary. Before 3 puts the
            ' popup third on the menu, and Temporary True keeps it from persisting with the
            ' command bar.
            cntrMenu = CommandBar.Controls.Add(MsoControlType.msoControlPopup, Type.Missing, Type.Missing, 3, True)

            With cntrMenu
                .Caption = My.Resources.Menu_SaveTo
                .BeginGroup = True
                .Visible = True
                .Tag = "Docsvault"
                .TooltipText = My.Resources.ToolTipAddins
            End With

            ' All optional arguments are left missing, so the button is appended at the end of the
            ' popup.
            Me.PopUpSaveMail = cntrMenu.CommandBar.Controls.Add(MsoControlType.msoControlButton, Type.Missing, Type.Missing, Type.Missing, Type.Missing)


            With Me.PopUpSaveMail
                ' The caption names the type of the first item in the selection the menu was shown for.
                .Caption = My.Resources.Menu_Save & " " & If(Selection.Count > 0, GetItemTypeSB(Selection(1)), "")
                .Visible = True
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "DVSB Save Item From RightClick"
                .TooltipText = My.Resources.Tooltip_SaveMail
                Try

                Catch ex As System.Exception

                End Try
            End With

            ' Id 1 and Before 2 place this button second in the popup, after the save-item button
            ' added above.
            Me.PopUpSaveAttachments = cntrMenu.CommandBar.Controls.Add(MsoControlType.msoControlButton, 1, "", 2, True)

            With Me.PopUpSaveAttachments
                .Caption = My.Resources.Menu_SaveAttachment
                .Visible = True
                .Style = MsoButtonStyle.msoButtonIconAndCaption
                .Tag = "DVSB Save Attachment From RightClick"
                .TooltipText = My.Resources.ToolTip_SaveAttachment
                Try

                Catch ex As System.Exception
                End Try
            End With
            ' Only the first selected item decides the state. The attachments button is enabled
            ' only when that item is a mail with at least one attachment, and an empty selection
            ' disables both buttons. The click handlers still act on the whole explorer selection.
            If Selection.Count > 0 Then
                objItem = Selection(1)
                PopUpSaveMail.Enabled = True
                If TypeOf objItem Is MailItem Then
                    PopUpSaveAttachments.Enabled = IIf(CType(objItem, MailItem).Attachments.Count > 0, True, False)
                Else
                    PopUpSaveAttachments.Enabled = False
                End If
            Else
                PopUpSaveAttachments.Enabled = False
                PopUpSaveMail.Enabled = False
            End If
        Catch ex As System.Exception
            ' Every error is logged. A message box appears only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds one temporary button in third position and keeps the attachment selection for
    ''' PopUPAttachment_Click, which runs later when the button is clicked.
    ''' </summary>
    Private Sub Application_AttachmentContextMenuDisplay(ByVal CommandBar As Microsoft.Office.Core.CommandBar, ByVal Attachments As Microsoft.Office.Interop.Outlook.AttachmentSelection) Handles Application.AttachmentContextMenuDisplay
        Try
            Me.PopUPAttachment = CommandBar.Controls.Add(MsoControlType.msoControlButton, Type.Missing, Type.Missing, 3, True)
            With Me.PopUPAttachment
                .Caption = My.Resources.Menu_SaveTo
                .BeginGroup = True
                .Visible = True
                .Tag = "DVSB Save Attachments From RightClick Attchment"
                .TooltipText = My.Resources.ToolTipAddins
            End With
            ArrAttchment = Attachments
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub Application_ContextMenuClose(ByVal ContextMenu As Microsoft.Office.Interop.Outlook.OlContextMenu) Handles Application.ContextMenuClose
        Selection = Nothing
    End Sub

#End Region

    Dim OlStandardToolbar As CommandBar

#Region "Variables - Toolbar button"
    Dim TLBZenriMex As CommandBarPopup
#End Region
    ''' <summary>
    ''' Below version 14 this sets the toolbar buttons; otherwise it only asks the ribbon to
    ''' refresh. The save button's caption and enabled state come from the first item's kind. The
    ''' attachments button ends enabled if any selected mail has attachments.
    ''' </summary>
    Public Sub currentExplorer_SelectionChange() Handles currentExplorer.SelectionChange
        Dim objAction As Microsoft.Office.Interop.Outlook.Action
        Dim objItem As Object
        Try
            ' For version 14 and later the ribbon carries these commands, so only the ribbon is
            ' refreshed here.
            If CType(Application.Version.Substring(0, 2), Double) < 14 Then
                ' If CreateMenuItem built no buttons, the failure on the lines below goes to the
                ' general handler, which tests each button for Nothing before disabling it.
                If currentExplorer.Selection.Count > 0 Then
                    objItem = currentExplorer.Selection(1)
                    Dim strItemKind As String = GetItemTypeSB(objItem)
                    If strItemKind <> "" Then
                        TlbPopUpSaveMail.Caption = My.Resources.Menu_Save & " " & strItemKind
                        TlbPopUpSaveMail.Enabled = True
                    Else
                        TlbPopUpSaveMail.Enabled = False
                    End If
                    If Not TypeOf objItem Is MailItem Then Exit Sub
                    ' The scan stops at the first mail with attachments. For a selection of a mail
                    ' without attachments then a mail with two, the first pass sets False and the
                    ' second sets True and exits.
                    For iCount As Integer = 1 To currentExplorer.Selection.Count
                        objItem = currentExplorer.Selection(iCount)
                        TlbPopUpSaveAttachments.Enabled = If(TypeOf objItem Is MailItem, CType(objItem, MailItem).Attachments.Count > 0, False)
                        If TlbPopUpSaveAttachments.Enabled Then
                            Exit For
                        End If
                    Next
                Else
                    TlbPopUpSaveAttachments.Enabled = False
                    TlbPopUpSaveMail.Enabled = False
                End If
            Else
                objRibbon.RefreshRibbon()
            End If
        Catch exc As System.Runtime.InteropServices.COMException
            Err.Clear()
            exc = Nothing

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If TlbPopUpSaveAttachments IsNot Nothing Then TlbPopUpSaveAttachments.Enabled = False
            If TlbPopUpSaveMail IsNot Nothing Then TlbPopUpSaveMail.Enabled = False
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            objItem = Nothing
            objAction = Nothing
        End Try

    End Sub

#Region "Events - Toolbar Command"
    ''' <summary>
    ''' Toolbar and context buttons share this handler. It copies the active explorer's current
    ''' selection (1-based) into a zero-based ArrayList rather than using the selection the menu was
    ''' shown for.
    ''' </summary>
    Private Sub MnuBtnSavemail_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles TlbPopUpSaveMail.Click, PopUpSaveMail.Click
        Dim allItems As ArrayList
        Try

            allItems = New ArrayList
            For iCount As Integer = 1 To Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count
                allItems.Add(Globals.ThisAddIn.Application.ActiveExplorer.Selection(iCount))
            Next
            SaveItemsToMelranex(allItems)

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            allItems = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Same collection step as the save-item handler, but the list is passed to the attachment save
    ''' routine.
    ''' </summary>
    Private Sub MnuBtnSaveAttachments_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles TlbPopUpSaveAttachments.Click, PopUpSaveAttachments.Click
        Try

            Dim allItems As ArrayList = New ArrayList
            For iCount As Integer = 1 To Globals.ThisAddIn.Application.ActiveExplorer.Selection.Count
                allItems.Add(Globals.ThisAddIn.Application.ActiveExplorer.Selection(iCount))
            Next
            SaveAttachmentToMelranex(allItems)
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Saves every attachment in the stored selection to the temporary folder under unique names,
    ''' then sends one import request listing the names and the parent item's date.
    ''' </summary>
    Private Sub PopUPAttachment_Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean) Handles PopUPAttachment.Click
        Dim strDocName As String = ""
        Dim AttachFilename As String
        Dim strAttchmentName As String = ""
        Dim arrNameAttchment As New ArrayList
        Try
            If Not check_DV_Before() Then Exit Sub
            Dim newFileName As String
            ' The folder sits under the user's temporary path and is created on first use, so the
            ' saves below have a target.
            Dim strTempFolderNameSB As String = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If Not System.IO.Directory.Exists(strTempFolderNameSB) Then
                System.IO.Directory.CreateDirectory(strTempFolderNameSB)
            End If


            For i As Integer = 1 To ArrAttchment.Count

                AttachFilename = ArrAttchment.Item(i).FileName
                Dim num As Integer = 1

                newFileName = AttachFilename
                ' Repeated names get a counter before the extension. Three attachments all named
                ' a.pdf become a.pdf, a-1.pdf and a-2.pdf, since each new candidate is checked
                ' against the names already kept.
                Do While arrNameAttchment.Contains(newFileName)
                    newFileName = IO.Path.GetFileNameWithoutExtension(AttachFilename) & "-" & num & IO.Path.GetExtension(AttachFilename)
                    num += 1
                Loop
                If Not num = 1 Then
                    AttachFilename = newFileName
                End If
                arrNameAttchment.Add(AttachFilename)
                ArrAttchment.Item(i).SaveAsFile(strTempFolderNameSB & AttachFilename)
            Next

            AttachFilename = ""
            ' The parent mail's received time, or another parent item's creation time, is converted
            ' to text with the current culture. The same date is added once per attachment so that
            ' the name list and the date list have equal lengths.
            Dim strDateSendFile As String
            If TypeOf ArrAttchment.Parent Is MailItem Then
                strDateSendFile = CType(CType(ArrAttchment.Parent, MailItem).ReceivedTime, String)
            Else
                strDateSendFile = CType(ArrAttchment.Parent.CreationTime, String)
            End If
            ' Both lists end each entry with "<". Two files a.pdf and a-1.pdf give
            ' "a.pdf<a-1.pdf<" and the date twice, each followed by "<".
            For iNameFile As Integer = 0 To arrNameAttchment.Count - 1
                AttachFilename = AttachFilename & arrNameAttchment(iNameFile) & "<"
                strDocName = strDocName & strDateSendFile & "<"
            Next

            ' Main receives a one-element array whose only element is Nothing. The message fields,
            ' split by "?", are the command, the folder ending in a backslash, the name list, an
            ' empty pattern, the date list and a fixed trailing token.
            Dim arrParamer(0) As String
            Main(arrParamer)  'Start connect data import
            Dim objIPC As New clsIPC
            objIPC.MessageParse("ADSO?" & strTempFolderNameSB & "?" & AttachFilename & "?" & strAttchmentName & "?" & strDocName & "?DOCSVAULT_TO_OUTLOOK")
            ' Cleared only on success; after an exception the old attachment selection stays
            ' stored.
            ArrAttchment = Nothing
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Only mail inspectors are tracked. blnAttachent is set from the mail's attachment count
    ''' before the ribbon refresh, so that flag is current when the refresh runs.
    ''' </summary>
    Private Sub currentInspector_NewInspector(ByVal Inspector As Microsoft.Office.Interop.Outlook.Inspector) Handles currentInspector.NewInspector
        Try
            If Not TypeOf Inspector.CurrentItem Is MailItem Then Exit Sub
            mailInspector = Inspector
            If CType(mailInspector.CurrentItem, MailItem).Attachments.Count > 0 Then
                blnAttachent = True
            Else
                blnAttachent = False
            End If

            objRibbon.RefreshRibbon()
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally


        End Try
    End Sub
    ''' <summary>
    ''' Drops the inspector reference, then forces a collection and waits for finalizers so wrappers
    ''' no longer referenced can release their Outlook objects while Outlook keeps running.
    ''' </summary>
    Private Sub mailInspector_Close() Handles mailInspector.Close


        Try


            mailInspector = Nothing


            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally


        End Try


    End Sub

#Region "Functions - command bar"
    ''' <summary>
    ''' Builds a popup on the "Standard" toolbar with two buttons that start disabled;
    ''' SelectionChange enables them later.
    ''' </summary>
    Private Sub CreateMenuItem()

        Try
            OlStandardToolbar = Me.Application.ActiveExplorer.CommandBars.ActiveMenuBar  'Outlook application objects know the instance of active office command bar assigned by users
            ' The loop reuses OlStandardToolbar as its variable. A match exits with the bar kept,
            ' and each non-match sets Nothing, so no match ends with Nothing. An empty collection
            ' never enters the loop and leaves the active menu bar assigned above.
            For Each OlStandardToolbar In objApplication.ActiveExplorer().CommandBars
                If OlStandardToolbar.Name = "Standard" Then
                    Exit For
                Else
                    OlStandardToolbar = Nothing
                End If
            Next
            If Not OlStandardToolbar Is Nothing Then
                ' Temporary True keeps the popup from being saved with the toolbar.
                TLBZenriMex = OlStandardToolbar.Controls.Add(MsoControlType.msoControlPopup, Type.Missing, "", Type.Missing, True)

                With TLBZenriMex
                    .BeginGroup = True
                    .Caption = My.Resources.Menu_SaveTo
                    .Visible = True
                    .Tag = "Docsvault Toolbar"
                    .TooltipText = My.Resources.ToolTipAddins
                End With

                ' Both toolbar buttons start disabled so nothing can be clicked before a selection
                ' change has checked the items.
                TlbPopUpSaveMail = TLBZenriMex.Controls.Add(MsoControlType.msoControlButton, Type.Missing, "", Type.Missing, True)

                With TlbPopUpSaveMail
                    .Caption = My.Resources.Menu_SaveItems
                    .Visible = True
                    .Style = MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "DVSB Save Mail From ToolBar"
                    .TooltipText = My.Resources.Tooltip_SaveMail
                    .Enabled = False

                    Try

                    Catch ex As System.Exception

                    End Try
                End With


                TlbPopUpSaveAttachments = TLBZenriMex.CommandBar.Controls.Add(MsoControlType.msoControlButton, 1, "", Type.Missing, True)


                With TlbPopUpSaveAttachments
                    .Caption = My.Resources.Menu_SaveAttachment
                    .Visible = True
                    .Style = MsoButtonStyle.msoButtonIconAndCaption
                    .Tag = "DVSB Save Attachment From ToolBar"
                    .Enabled = False
                    .TooltipText = My.Resources.ToolTip_SaveAttachment
                    Try

                    Catch ex As System.Exception

                    End Try
                End With
            End If


        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves each listed item as a file named from its subject, de-duplicating names, then sends
    ''' one import request. The items are untyped Objects, so Subject, ReceivedTime and SaveAs are
    ''' resolved at run time.
    ''' </summary>
    Public Sub SaveItemsToMelranex(ByVal SelectedItemArray As ArrayList)
        Dim objItem As Object
        Dim strMailName As String = ""
        Dim AttachFilename As String
        Dim strDocName As String = ""
        Dim arrNameItems As New ArrayList
        Try
            If Not check_DV_Before() Then Exit Sub
            Try
                ' Errors while reading the selection count are ignored, so the save goes on with
                ' the list it was given.
                If Globals.ThisAddIn.Application.ActiveExplorer.Selection().Count = 0 Then
                    MsgBox(My.Resources.msg2, vbInformation, strDVTitleClient)
                    Exit Sub
                End If
            Catch ex As System.Exception

            End Try
            Dim newFileName As String
            Dim strTempFolderNameSB As String = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If Not System.IO.Directory.Exists(strTempFolderNameSB) Then
                System.IO.Directory.CreateDirectory(strTempFolderNameSB)
            End If


            For i As Integer = 0 To SelectedItemArray.Count - 1

                ' The subject passes through changeString. A missing or blank result falls back to
                ' the no-subject resource text plus the received time, also passed through
                ' changeString.
                AttachFilename = changeString(SelectedItemArray(i).Subject)

                If AttachFilename Is Nothing OrElse AttachFilename.Trim() = "" Then
                    AttachFilename = changeString(My.Resources.NoSubject & " - " & SelectedItemArray(i).ReceivedTime)
                Else
                    AttachFilename = AttachFilename.ToString.Trim
                End If

                Dim num As Integer = 1

                newFileName = AttachFilename
                ' Duplicates are checked on names without ".msg". Two items with subject Report
                ' give Report and Report-1, saved as Report.msg and Report-1.msg.
                Do While arrNameItems.Contains(newFileName)
                    newFileName = AttachFilename & "-" & num
                    num += 1
                Loop
                If Not num = 1 Then
                    AttachFilename = newFileName
                End If
                ' arrNameItems holds the name without the extension appended below. The list built
                ' after the loop adds ".msg" to each entry not already ending with it, then "<".
                arrNameItems.Add(AttachFilename)
                If Not AttachFilename.EndsWith(".msg") Then AttachFilename = AttachFilename & ".msg"
                objItem = SelectedItemArray(i)
                ' SaveAs is given only a path, so the item's default save format is used.
                objItem.SaveAs(strTempFolderNameSB & AttachFilename)
                Try
                    ' An item whose ReceivedTime cannot be read adds its creation time instead.
                    strMailName = strMailName & SelectedItemArray(i).ReceivedTime & "<"
                Catch ex As System.Exception
                    strMailName = strMailName & SelectedItemArray(i).CreationTime & "<"
                End Try
            Next
            AttachFilename = ""
            ' For the example above this builds "Report.msg<Report-1.msg<", matching the file
            ' names written by SaveAs.
            For iNameFile As Integer = 0 To arrNameItems.Count - 1
                AttachFilename = AttachFilename & arrNameItems(iNameFile) & If(CStr(arrNameItems(iNameFile)).EndsWith(".msg"), "<", ".msg<")
            Next
            ' The pattern "*.msg" fills the fourth message field, where the attachment routines
            ' send their own pattern.
            Dim strAttchmentName As String = "*.msg"

            Dim arrParamer(0) As String
            Main(arrParamer)  'Start connect data import
            Dim objIPC As New clsIPC
            objIPC.MessageParse("ADSO?" & strTempFolderNameSB & "?" & AttachFilename & "?" & strAttchmentName & "?" & strMailName & "?DOCSVAULT_TO_OUTLOOK")
            ' The reply text from the IPC object is handed to a new clsReceiveIPC to process.
            Dim strResultIPC As String = objIPC.ReturnMessageIPC
            Dim objReceiveIPCMesg As New clsReceiveIPC
            objReceiveIPCMesg.ReceiveIPCMessage(strResultIPC)

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sends the "ADAF" command with no file fields and passes the reply to clsReceiveIPC. No path
    ''' assigns the result, so every caller gets False.
    ''' </summary>
    Public Function AttchFileFromMelranex() As Boolean
        Try
            If Not check_DV_Before() Then Exit Function
            Dim arrParamer(0) As String
            Main(arrParamer)  'Start connect data import
            Dim objIPC As New clsIPC


            objIPC.MessageParse("ADAF?DOCSVAULT_TO_OUTLOOK")
            Dim objReceiveIPCMesg As New clsReceiveIPC
            Dim strResultIPC As String = objIPC.ReturnMessageIPC
            objReceiveIPCMesg.ReceiveIPCMessage(strResultIPC)
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally

        End Try

    End Function

    Public Sub SaveAttachmentToMelranex(ByVal selectedItems As ArrayList)
        Dim AttachFilename As String
        Dim arrNameAttchment As New ArrayList()
        Try
            ' Unlike the other save routines, this one shows a formatted message when
            ' check_DV_Before fails.
            If Not check_DV_Before() Then
                MsgBox(String.Format(My.Resources.msg1, strDVTitleLongClient), vbOKOnly, strDVTitleClient)

                Exit Sub
            End If

            Dim attachments As Attachments
            Dim mail As MailItem
            If Globals.ThisAddIn.Application.ActiveExplorer.Selection().Count = 0 Then
                MsgBox(My.Resources.msg2, vbInformation, strDVTitleClient)
                Exit Sub
            End If
            ' Only the first selected item is type-checked here. A later non-mail item is
            ' skipped in the loop.
            If Not TypeOf Globals.ThisAddIn.Application.ActiveExplorer.Selection().Item(1) Is MailItem Then
                MsgBox(My.Resources.msg3, vbInformation, strDVTitleClient)
                Exit Sub
            End If
            Dim newFileName As String

            Dim strTempFolderNameSB As String = System.IO.Path.GetTempPath() & "Docsvault\Addins\Dest\"
            If Not System.IO.Directory.Exists(strTempFolderNameSB) Then
                System.IO.Directory.CreateDirectory(strTempFolderNameSB)
            End If

            Dim strMailName As String = ""
            ' Names are de-duplicated across all mails, not per mail: x.doc in mail A and x.doc in
            ' mail B become x.doc and x-1.doc. A date is appended per attachment, so both lists
            ' have equal length.
            For mailCount As Integer = 0 To selectedItems.Count - 1
                If Not TypeOf selectedItems(mailCount) Is MailItem Then Continue For
                mail = selectedItems(mailCount)
                attachments = mail.Attachments
                For i As Integer = 1 To attachments.Count
                    AttachFilename = attachments.Item(i).FileName
                    Dim num As Integer = 1

                    newFileName = AttachFilename
                    Do While arrNameAttchment.Contains(newFileName)
                        newFileName = IO.Path.GetFileNameWithoutExtension(AttachFilename) & "-" & num & IO.Path.GetExtension(AttachFilename)
                        num += 1
                    Loop
                    If Not num = 1 Then
                        AttachFilename = newFileName
                    End If
                    arrNameAttchment.Add(AttachFilename)
                    mail.Attachments.Item(i).SaveAsFile(strTempFolderNameSB & AttachFilename)
                    strMailName = strMailName & selectedItems(mailCount).ReceivedTime & "<"
                Next
            Next
            AttachFilename = ""
            For iNameFile As Integer = 0 To arrNameAttchment.Count - 1
                AttachFilename = AttachFilename & arrNameAttchment(iNameFile) & "<"
            Next
            ' The pattern "*.*" is sent because attachments can have any extension.
            Dim strAttchmentName As String = "*.*"

            Dim arrParamer(0) As String
            Main(arrParamer)  'Start connect data import
            Dim objIPC As New clsIPC
            objIPC.MessageParse("ADSO?" & strTempFolderNameSB & "?" & AttachFilename & "?" & strAttchmentName & "?" & strMailName & "?DOCSVAULT_TO_OUTLOOK")
            Dim strResultIPC As String = objIPC.ReturnMessageIPC
            Dim objReceiveIPCMesg As New clsReceiveIPC
            objReceiveIPCMesg.ReceiveIPCMessage(strResultIPC)

        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the kinds in this order and returns the first match's resource text. Any other kind
    ''' gives "", which disables the toolbar save button and leaves the context caption ending in a
    ''' space.
    ''' </summary>
    Public Function GetItemTypeSB(ByVal ObjItem As Object) As String
        Try
            Dim kind As String
            If TypeOf ObjItem Is MailItem Then
                kind = My.Resources.Item_Mail
            ElseIf TypeOf ObjItem Is TaskItem Then
                kind = My.Resources.Item_Task
            ElseIf TypeOf ObjItem Is ContactItem Then
                kind = My.Resources.Item_Contact
            ElseIf TypeOf ObjItem Is JournalItem Then
                kind = My.Resources.Item_journal
            ElseIf TypeOf ObjItem Is NoteItem Then
                kind = My.Resources.Item_Note
            ElseIf TypeOf ObjItem Is AppointmentItem Then
                kind = My.Resources.Item_Appointment
            Else
                kind = ""
            End If
            Return kind
        Catch ex As System.Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
