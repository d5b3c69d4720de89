Imports DVCommon.ModMain
Imports DVImport.MainModule
Imports SQLiteDataAccess
Imports MelranexBL
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Windows
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Linq
Imports System.Timers
Imports System.Threading
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.Office
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic


<Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Public NotInheritable Class ThisAddIn
    Inherits Microsoft.Office.Tools.AddInBase

#Region "variable and Declaration"
    Friend WithEvents CustomTaskPanes As Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Microsoft.Office.Tools.SmartTagCollection
    Friend WithEvents Application As Microsoft.Office.Interop.Word.Application

    Public WithEvents _taskPane As Microsoft.Office.Tools.CustomTaskPane
    Dim objdbAddin As DatabaseOperation
    Dim strPath As String
    Dim header As String
    Dim clsRecieveIpc As New clsReceiveIPC()
    Dim StrTag As String
    Dim objThread As System.Threading.Thread
    Public blnAddinStarted As Boolean = False
    Dim ctp As Microsoft.Office.Tools.CustomTaskPane
    Dim ctpWindow As Word.Window
    Dim ctpDVTaspPane As Microsoft.Office.Tools.CustomTaskPane
    ''' <summary>
    ''' Set by CheckInFile and read by DocumentBeforeClose to cancel the close.
    ''' </summary>
    Public CheckInFailed As Boolean = False
    Dim objSessionStart As DVImport.SessionStart
    Dim tRaiseIdle As New System.Windows.Forms.Timer()
    Public ribbonObj As Object
    Public dvPanel As MelranexPanel
    Public myTaskPaneCollection As Microsoft.Office.Tools.CustomTaskPaneCollection
    Public CheckOutforEditFlag As Boolean
    ''' <summary>
    ''' While True, DocumentBeforeClose does not prompt, because the add-in is closing the document
    ''' itself.
    ''' </summary>
    Public blnCheckinClose As Boolean

    Private Declare Function DestroyWindow Lib "user32" (ByVal hWnd As IntPtr) As Boolean
#End Region

#Region "Ribbon"
    ''' <summary>
    ''' ribbonObj is typed as Object, so its InvalidateRibbon calls are bound at run time.
    ''' </summary>
    Protected Overrides Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        ribbonObj = New RibbonDV
        Return ribbonObj
    End Function

#End Region

#Region "AddIn Startup and Connections"
    Private Sub ThisAddIn_Startup() Handles Me.Startup
        'Inilize objApplication

        Try
            appVersion = Mid(Application.Version.ToString, 1, 2)
            objApplication = Application
            myTaskPaneCollection = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)

            Try
                ' New String(0) {} is a one-element array whose only item is Nothing. Failures
                ' here are ignored so the rest of startup still runs.
                DVImport.MainModule.Main(New String(0) {})
            Catch ex As Exception

            End Try
            Try
                CreateConnection()
                GetMSOfficeIntegrationSettings()
            Catch ex As Exception

            End Try
            'Start Timer 
            IsbtnCheckout_enabled = True
            IsbtnView_enabled = True
            tRaiseIdle.Interval = 25
            AddHandler tRaiseIdle.Tick, AddressOf TimerEventProcessor
            tRaiseIdle.Start()

            ' Startup and the first DocumentOpen can run in either order. Whichever runs first
            ' only sets blnAddinStarted. The second one builds the pane, here using the strPath
            ' that DocumentOpen stored.
            If blnAddinStarted = True Then
                StrTag = FindXMlText(strPath)
                If (Not StrTag Is Nothing) Then
                    If Not CheckOutforEditFlag Then
                        dvPanel = New MelranexPanel(StrTag, True)
                        ctpDVTaspPane = CustomTaskPanes.Add(dvPanel, My.Resources.dvTaskPane)
                        ctpDVTaspPane.Control.Dock = DockStyle.Left
                        ctpDVTaspPane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionRight
                        ' The pane may be docked left or right but never at the top or bottom.
                        ctpDVTaspPane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoHorizontal
                        ' Usertileshownsetting is a comma list of at least seven fields: 0
                        ' profile, 1 notes, 2 description, 3 show pane, 6 pane width. For
                        ' "1,1,0,1,x,y,300" the profile and notes are shown and the pane is 300
                        ' wide.
                        Dim objUserPanel As String() = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, Nothing).ToString.Split(",")
                        ctpDVTaspPane.Width = objUserPanel(6)
                        ctpDVTaspPane.Visible = True

                        Application.ActiveDocument.BuiltInDocumentProperties.Parent.ActiveWindow.Caption = strPath.Split("\"c).Last.ToString & " - " & My.Resources.dvDocsID & ": " & StrTag & " - " & My.Resources.dvVersion & " " & dvPanel.version

                    End If
                End If
            Else
                blnAddinStarted = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Word runs the message loop, so WinForms never raises Application.Idle on its own. This
    ''' raises it every 25 ms, forty times a second, for controls in the task panes that wait on it.
    ''' </summary>
    Private Sub TimerEventProcessor(ByVal myObject As Object, ByVal myEventArgs As EventArgs)


        System.Windows.Forms.Application.RaiseIdle(EventArgs.Empty)
    End Sub
    ''' <summary>
    ''' The server settings are cached in the registry as "True" or "False" so they can be read back
    ''' when the database query fails.
    ''' </summary>
    Public Sub GetMSOfficeIntegrationSettings()
        Try
            ' TAGVAL must convert to Boolean, otherwise the registry fallback is used.
            blnMSOfficeRmvLocalSave = CBool(objdb.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='MSOFFICERMVLOCALSAVE'", False))
            blnMSOfficeSaveOverride = CBool(objdb.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='MSOFFICESAVEOVERRIDE'", False))
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("MSOFFICERMVLOCALSAVE", blnMSOfficeRmvLocalSave.ToString)
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", True).SetValue("MSOFFICESAVEOVERRIDE", blnMSOfficeSaveOverride.ToString)
        Catch ex As Exception
            ' This fallback has no handler of its own, so a missing key or value throws to the
            ' caller. Startup's surrounding Try absorbs it.
            blnMSOfficeRmvLocalSave = CBool(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("MSOFFICERMVLOCALSAVE").ToString)
            blnMSOfficeSaveOverride = CBool(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB", False).GetValue("MSOFFICESAVEOVERRIDE").ToString)
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        Try
            RemoveAllDVTaskPanes()
            tRaiseIdle.Dispose()
        Catch

        End Try
    End Sub
    Private Sub Application_DocumentBeforeClose(Doc As Word.Document, ByRef Cancel As Boolean) Handles Application.DocumentBeforeClose
        Try
            ' Yes is the default, so closing a checked-out document counts as not cancelled for
            ' the ribbon reset below.
            Dim Result As DialogResult = System.Windows.Forms.DialogResult.Yes
            Dim filename As String

            ' A document listed in ArrCheckOutDocument is checked in on close instead of prompted.
            ' blnCheckinClose is set first, so the Close calls inside CheckInFile raise this event
            ' again but skip both branches. CheckInFile clears the flag afterwards.
            If Not (ArrCheckOutDocument(Doc.FullName) Is Nothing) Then
                filename = Doc.FullName
                If Not blnCheckinClose Then
                    blnCheckinClose = True
                    Doc.Activate()
                    CheckInFile(blnCheckinClose)
                    ' Also when CheckInFile left early, before its own reset.
                    blnCheckinClose = False
                    If CheckInFailed Then
                        Cancel = True
                    End If
                End If
            ElseIf blnMSOfficeSaveOverride AndAlso ((Application.Documents.Count > 0) And Not blnCheckinClose And Not Doc.ReadOnly And Not Doc.Saved) Then
                Result = ShowMessageBox()
                If Result = DialogResult.Yes Then
                    If blnMSOfficeRmvLocalSave Then
                        blnEnableLocalSave = False
                    Else
                        blnEnableLocalSave = True
                    End If
                    If SavetoMelranex("SV") Then
                        Cancel = True
                    Else
                        NewDocSaveAsDoc()
                        If blnSaveToLocal_fromImport = False Then
                            Cancel = True
                        Else
                            Cancel = True
                            Try
                                Application.ActiveDocument.Close(Word.WdSaveOptions.wdSaveChanges)
                            Catch
                            End Try
                        End If
                        blnSaveToLocal_fromImport = False
                    End If
                ElseIf Result = DialogResult.Cancel Then
                    Cancel = True
                Else
                    If Result = DialogResult.No Then
                        Cancel = True         'close the document
                        Try
                            Application.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                        Catch
                        End Try
                    ElseIf Result = DialogResult.Ignore Then
                        Cancel = True
                        Try
                            Application.ActiveDocument.Close(Word.WdSaveOptions.wdSaveChanges)
                        Catch
                        End Try
                    End If
                End If
            End If

            ' Closing the last document returns the ribbon to its no-document state unless the
            ' user cancelled. With other documents still open, the entry is dropped from
            ' ArrOpenDocument only when the close goes ahead.
            If Application.Documents.Count = 1 Then
                If Not Result = DialogResult.Cancel Then
                    IsbtnCheckin_enabled = False
                    IsbtnSave_enabled = False
                    IsbtnUndoCheckout_enabled = False
                    IsbtnSaveasNew_enabled = False
                    IsbtnDVSave_Enabled = False
                    IsbtnDVSaveAs_Enabled = False
                    IsbtnCheckout_enabled = True
                    IsbtnView_enabled = True
                    ribbonObj.InvalidateRibbon()
                End If
            Else
                If Cancel = False Then
                    RemoveHashTableData(ArrOpenDocument, Doc.FullName, False)
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub Application_WindowActivate(Doc As Word.Document, Wn As Word.Window) Handles Application.WindowActivate


        If Application.Documents.Count > 0 Then
            IsbtnSave_enabled = True
            'release objApplication.Documents
            If Runtime.InteropServices.Marshal.IsComObject(Application.Documents) Then Runtime.InteropServices.Marshal.ReleaseComObject(Application.Documents)
        End If
        ' A checked-out document allows check-in and undo check-out but not plain save or a new
        ' check-out.
        If ArrCheckOutDocument.Contains(Doc.FullName) Then
            IsbtnCheckin_enabled = True
            IsbtnSave_enabled = False
            IsbtnUndoCheckout_enabled = True
            IsbtnSaveasNew_enabled = True
            IsbtnCheckout_enabled = False
            IsbtnView_enabled = True
            If Not dvPanel Is Nothing Then
                If Not dvPanel.Disposing Then
                    IsbtnPanel_enabled = True
                End If
            End If
        Else

            IsbtnCheckin_enabled = False
            IsbtnSave_enabled = True
            IsbtnUndoCheckout_enabled = False
            IsbtnSaveasNew_enabled = False
            IsbtnCheckout_enabled = True
            IsbtnView_enabled = True
            IsbtnPanel_enabled = False
        End If
        ribbonObj.InvalidateRibbon()
    End Sub

    Private Sub Application_DocumentOpen(Doc As Word.Document) Handles Application.DocumentOpen
        strPath = Doc.FullName
        'Add dv taskPane
        Try
            ' When check_DV_Before(False) fails, the document opens with no add-in state recorded.
            If Not check_DV_Before(False) Then
                Return
            End If
            If strPath <> "" Then

                Dim CheckOutFileValue As String

                StrTag = FindXMlText(strPath)
                If (Not StrTag Is Nothing) Then

                    ' The key is stored in its RemovePeriodFromFolderName form, while lookups use
                    ' Doc.FullName. Both forms must agree for the document to be seen as checked
                    ' out.
                    AddHashTableData(ArrCheckOutDocument, RemovePeriodFromFolderName(strPath), StrTag)
                    IsbtnCheckin_enabled = True
                    IsbtnSave_enabled = False
                    IsbtnUndoCheckout_enabled = True
                    IsbtnSaveasNew_enabled = True
                    IsbtnDVSave_Enabled = True
                    IsbtnDVSaveAs_Enabled = True
                    IsbtnView_enabled = True
                    IsbtnCheckout_enabled = False
                    IsbtnPanel_enabled = True
                    Dim StrTitle As String = Application.ActiveDocument.FullName.ToString

                    If blnAddinStarted Then
                        RemoveOrphanedDVTaskPanes()
                        ' Panes are bound to a document window and are added only when each
                        ' document has its own taskbar window.
                        If Application.ShowWindowsInTaskbar = True Then
                            AddDVTaskPane(Doc, StrTag, True)
                        End If
                        Application.ActiveDocument.BuiltInDocumentProperties.Parent.ActiveWindow.Caption = StrTitle.Split("\"c).Last.ToString & " - " & My.Resources.dvDocsID & ": " & StrTag & " - " & My.Resources.dvVersion & " " & dvPanel.version
                    Else
                        Dim activeDoc As Word.Document = Application.ActiveDocument
                        blnAddinStarted = True
                    End If
                    SetRightPanel()
                    blnOpenToView = False
                    ribbonObj.InvalidateRibbon()
                Else
                    CheckOutFileValue = FindViewFileXmlValue(strPath)
                    If CheckOutFileValue IsNot Nothing Then
                        DVImport.MainModule.Main(New String(0) {})
                        AddHashTableData(HashOpenDocuments, RemovePeriodFromFolderName(strPath), CheckOutFileValue)
                    End If
                    IsbtnCheckin_enabled = False
                    IsbtnSave_enabled = True
                    IsbtnUndoCheckout_enabled = False
                    IsbtnSaveasNew_enabled = False
                    IsbtnDVSave_Enabled = True
                    IsbtnDVSaveAs_Enabled = True
                    IsbtnView_enabled = True
                    IsbtnCheckout_enabled = True
                    IsbtnPanel_enabled = False
                    blnOpenToView = True
                    ribbonObj.InvalidateRibbon()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub Application_NewDocument(Doc As Word.Document)
    End Sub
    ''' <summary>
    ''' Without a return type this returns Object. An exception, such as when no document is active,
    ''' yields Nothing instead of False.
    ''' </summary>
    Public Function IsDocumentPathEmpty()
        Try
            If Application.ActiveDocument.Path = "" Then
                Return True
            End If
            Return False
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Counts as checked out when the name is in ArrCheckOutDocument or the full name contains the
    ''' Certficatenode setting, compared case-insensitively. Exceptions yield Nothing.
    ''' </summary>
    Public Function IsDocumentCheckedout()
        Try
            If Not ArrCheckOutDocument.Contains(Application.ActiveDocument.FullName) Then
                If Application.ActiveDocument.FullName.ToString.ToUpperInvariant.Contains(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Certficatenode, Nothing).ToString.ToUpperInvariant) Then
                    Return True
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try
    End Function
    'Check Any Document is Open or Not
    Public Function IsAnyDocumentOpen() As Boolean

        If objApplication.Documents.Count = 0 Then

            MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
            Return False

        End If
        Return True
    End Function
    Public Function SavetoMelranex(ByVal param As String) As Boolean
        Dim strCheckoutFileValue As String
        Dim strCheckOutFilePath As String = String.Empty
        Dim blnCheckedOutFromDV As Boolean = False
        Dim strDocPath As String = String.Empty
        Dim strPathTemp As Object = ""

        Try
            If Not check_DV_Before(True) Then
                Return False
            End If
            If IsAnyDocumentOpen() = False Then Return False


            If (Application.ActiveDocument.Path = "") Then
                If strPathTemp = "" Then
                    Dim DocSrcPath As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.VaultPath, Nothing)
                    ' VaultPath is joined with no separator, so it must end in a backslash.
                    ' CreateDirectory does nothing when the folder already exists.
                    Directory.CreateDirectory(DocSrcPath & "Docsvault\Addins\Src")
                    strPathTemp = DocSrcPath & "Docsvault\Addins\Src\" & Application.ActiveDocument.Name
                    Application.ActiveDocument.SaveAs(strPathTemp)
                    ' SaveAs without a format lets Word append the extension of its default save
                    ' format. The same extension is appended here so the path sent to the importer
                    ' names the real file. Only the empty-format case checks for an extension
                    ' already present; the named formats always append.
                    Select Case Application.DefaultSaveFormat
                        Case ""
                            ' appVersion holds the first two characters of Application.Version, so
                            ' "16.0" gives 16, which maps to .docx. Values of 11 or below map to
                            ' .doc.
                            If (appVersion > 11) Then
                                If Not strPathTemp.EndsWith(".docx") Then
                                    strPathTemp = strPathTemp & ".docx"
                                End If
                            Else
                                If Not strPathTemp.EndsWith(".doc") Then
                                    strPathTemp = strPathTemp & ".doc"
                                End If
                            End If
                        Case "Doc"
                            strPathTemp = strPathTemp & ".doc"
                        Case "MacroEnabledDocument"
                            strPathTemp = strPathTemp & ".docm"
                        Case "Template"
                            strPathTemp = strPathTemp & ".dotx"
                        Case "MacroEnabledTemplate"
                            strPathTemp = strPathTemp & ".dotm"
                        Case "Dot"
                            strPathTemp = strPathTemp & ".dot"
                        Case "WebArchive"
                            strPathTemp = strPathTemp & ".mht"
                        Case "Html"
                            strPathTemp = strPathTemp & ".htm"
                        Case "ReducedHtml"
                            strPathTemp = strPathTemp & ".htm"
                        Case "Rtf"
                            strPathTemp = strPathTemp & ".rtf"
                        Case "Text"
                            strPathTemp = strPathTemp & ".txt"
                        Case "FlatXML"
                            strPathTemp = strPathTemp & ".xml"
                        Case "XML"
                            strPathTemp = strPathTemp & ".xml"
                        Case "ODT"
                            strPathTemp = strPathTemp & ".odt"
                        Case "MSWorksWin9"
                            strPathTemp = strPathTemp & ".wps"
                    End Select
                End If
            Else
                ' A document missing from ArrCheckOutDocument yields an empty path here, which
                ' turns off the undo-check-out step below.
                strCheckOutFilePath = ArrCheckOutDocument(Application.ActiveDocument.FullName)
                strDocPath = Application.ActiveDocument.FullName
                blnCheckedOutFromDV = True
                strPathTemp = Application.ActiveDocument.FullName
            End If
            DVImport.MainModule.Main(New String(0) {})
            Dim objIPC As New DVImport.clsIPC()
            objIPC.EnableLocalSave = blnEnableLocalSave
            Dim objMessage As New clsReceiveIPC
            ' Fields are separated by '?', which Windows paths cannot contain. The order is
            ' command, path, Word version, save mode ("SV" or "SN") and direction.
            objIPC.MessageParse("ADSV?" & strPathTemp & "?" & appVersion & "?" & param & "?" & "DOCSVAULT_TO_WORD")
            strCheckoutFileValue = objIPC.ReturnMessageIPC
            objMessage.ReceiveIPCMessage(strCheckoutFileValue)
            IsbtnSaveasNew_enabled = True
            ' Blocks Word's UI thread for one second before the active document is read again.
            System.Threading.Thread.Sleep(1000)
            Dim objDocument As Word.Document = Application.ActiveDocument
            ' A reply of exactly "DVSV||||0" or "DVSV||||2" means nothing was stored. Any other
            ' reply is split on '|' and read by position: index 2 is the path, 3 the tag and 4 the
            ' version. For "DVSV|a|C:\v\Report.docx|15|3" the caption becomes "Report.docx -
            ' <dvDocsID>: 15 - <dvVersion> 3".
            If (strCheckoutFileValue <> "DVSV||||0") AndAlso (strCheckoutFileValue <> "DVSV||||2") Then
                Dim arr As String() = strCheckoutFileValue.Split("|")
                If arr.Length > 0 Then
                    strPath = arr(2).ToString
                    StrTag = arr(3).ToString
                    objDocument.BuiltInDocumentProperties.Parent.ActiveWindow.Caption = strPath.Split("\"c).Last.ToString & " - " & My.Resources.dvDocsID & ": " & StrTag & " - " & My.Resources.dvVersion & " " & arr(4).ToString
                End If
            End If
            ' The undo-check-out message follows a save only for a document that already had a
            ' path and an entry in ArrCheckOutDocument. For a document staged from an empty path,
            ' strCheckOutFilePath stays empty and this step is skipped.
            If ((strCheckoutFileValue <> "DVSV||||0") AndAlso (strCheckoutFileValue <> "DVSV||||2")) And blnCheckedOutFromDV And Not String.IsNullOrEmpty(strCheckOutFilePath) And Not String.IsNullOrEmpty(strDocPath) Then

                objIPC.MessageParse("ADUC?" & strDocPath & "?" & strCheckOutFilePath & "?DOCSVAULT_TO_WORD")
                strCheckoutFileValue = objIPC.ReturnMessageIPC
                objMessage.ReceiveIPCMessage(strCheckoutFileValue)
                IsbtnCheckin_enabled = True
                IsbtnSave_enabled = False
                IsbtnUndoCheckout_enabled = True
                IsbtnSaveasNew_enabled = True
                Application.ActiveDocument.SaveAs2()

            End If
            ' Reply 2 sets blnSaveToLocal_fromImport, which tells DocumentBeforeClose to close
            ' with a local save. Replies 0 and 2 both return False, so callers treat the document
            ' as not stored.
            If strCheckoutFileValue = "DVSV||||2" Then
                blnSaveToLocal_fromImport = True
                Return False
            ElseIf strCheckoutFileValue = "DVSV||||0" Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
    Public Function NewDocSaveAsDoc() As Boolean
        Try
            Dim docPath As String = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.VaultPath, Nothing)
            docPath += "Docsvault\Addins\Src\"
            Dim docFullName As String = Application.ActiveDocument.FullName
            ' Only documents inside the Src staging folder are rebuilt. Any other document is left
            ' alone and reported as success.
            If Not docFullName.Contains(docPath) Then
                Return True
            End If
            ' Read before closing, because after Close the ActiveDocument refers to a different
            ' document.
            Dim template As Object = Application.ActiveDocument.AttachedTemplate.FullName()
            ' With blnCheckinClose raised, DocumentBeforeClose skips its save prompt for this
            ' staging copy. True converts to -1, which is wdSaveChanges, so the file is written
            ' before it is read back below.
            blnCheckinClose = True
            Application.ActiveDocument.Close(True)
            blnCheckinClose = False
            Dim objMissing As Object = System.Reflection.Missing.Value
            Dim targetDoc As Word.Document
            ' The content is rebuilt in a new, never-saved document based on the same template.
            ' The staging file is then deleted and the undo list cleared, so the user is left with
            ' an untitled document holding the same text.
            targetDoc = Application.Documents.Add(template, objMissing, objMissing, objMissing)
            Dim start As Object = 0
            Dim [end] As Object = 0
            Dim range As Word.Range = targetDoc.Range(start, objMissing)
            range.InsertFile(docFullName, objMissing, objMissing, objMissing, objMissing)
            System.IO.File.Delete(docFullName)
            Application.ActiveDocument.UndoClear()
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function
    Public Function CheckInFile(Optional blnClose As Boolean = True) As Boolean
        Try
            Dim strCheckoutFileValue As String
            Dim objresult As DialogResult
            Dim blnSaveClicked As Boolean = False
            If Not check_DV_Before(True) Then
                Exit Try
            End If
            If objApplication.Documents.Count = 0 Then
                MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
                Exit Try
            End If

            ' Taken before Close, because ActiveDocument changes once the document is closed.
            Dim StrCheckOutFilePath As String = ArrCheckOutDocument(Application.ActiveDocument.FullName)
            Dim strFullName As String = Application.ActiveDocument.FullName
            ' With blnClose False, blnCheckinClose keeps its previous value. The Close calls below
            ' then skip DocumentBeforeClose's handling only if a caller already set the flag.
            If blnClose = True Then
                blnCheckinClose = blnClose
            End If
            If Application.ActiveDocument.Saved Then
                IsbtnPanel_enabled = False
                RemoveDVTaskPane(Application.ActiveDocument)
                Application.ActiveDocument.Close()
                blnSaveClicked = True
            Else
                objresult = MessageBox.Show(String.Format(My.Resources.msg3, Application.ActiveDocument.Name), strDVTitleClient, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                ' On Cancel the document stays open and nothing is sent. On No the document closes
                ' unsaved and no check-in message is sent. In both cases the function returns
                ' False.
                Select Case objresult
                    Case DialogResult.Yes
                        save2DV = True
                        If Not dvPanel Is Nothing Then
                            If dvPanel.cmdsaveprof.Visible = True Then
                                dvPanel.profProperty.save_Property(False)
                            End If
                        End If
                        RemoveDVTaskPane(Application.ActiveDocument)
                        IsbtnPanel_enabled = False
                        Application.ActiveDocument.Close(Word.WdSaveOptions.wdSaveChanges)
                        save2DV = True
                        blnSaveClicked = True
                    Case DialogResult.No
                        IsbtnPanel_enabled = False
                        RemoveDVTaskPane(Application.ActiveDocument)
                        CheckInFailed = False
                        Application.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
                End Select
            End If

            blnCheckinClose = False
            If blnSaveClicked Then
                DVImport.MainModule.Main(New String(0) {})
                Dim objIPC As New DVImport.clsIPC()
                objIPC.EnableLocalSave = blnEnableLocalSave
                objIPC.MessageParse("ADCI?" & strFullName & "?" & StrCheckOutFilePath & "?" & "SV?" & "DOCSVAULT_TO_WORD")
                strCheckoutFileValue = objIPC.ReturnMessageIPC
                ' A reply starting with "DVCI|0|" marks a failed check-in. The full name is
                ' appended so the receiver knows which file it concerns, and CheckInFailed makes
                ' DocumentBeforeClose cancel the close.
                If strCheckoutFileValue.StartsWith("DVCI|0|") Then
                    strCheckoutFileValue = strCheckoutFileValue & "|" & strFullName
                    CheckInFailed = True
                Else
                    CheckInFailed = False
                End If
                Dim objMessage As New clsReceiveIPC
                objMessage.ReceiveIPCMessage(strCheckoutFileValue)
                Return True
            End If

        Catch ex As Exception
            CheckInFile = False
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function
    Public Function UndoCheckoutFile() As Boolean
        Try
            Dim strCheckOutFilePath As String
            If Not check_DV_Before(True) Then
                Exit Try
            End If

            strCheckOutFilePath = ArrCheckOutDocument(Application.ActiveDocument.FullName)
            Dim strFullName As String = Application.ActiveDocument.FullName
            blnCheckinClose = True
            RemoveDVTaskPane(Application.ActiveDocument)
            IsbtnPanel_enabled = False
            Try
                ' If Close throws, the document is still open, so its pane is rebuilt and no undo
                ' message is sent.
                Application.ActiveDocument.Close(Word.WdSaveOptions.wdDoNotSaveChanges)
            Catch ex As Exception
                RemoveOrphanedDVTaskPanes()
                If Application.ShowWindowsInTaskbar = True Then
                    AddDVTaskPane(Application.ActiveDocument, strCheckOutFilePath, True)
                End If
                IsbtnPanel_enabled = True
                Return False
            Finally
                blnCheckinClose = False
            End Try

            DVImport.MainModule.Main(New String(0) {})
            Dim objIPC As New DVImport.clsIPC()
            objIPC.EnableLocalSave = blnEnableLocalSave
            objIPC.MessageParse("ADUC?" & strFullName & "?" & strCheckOutFilePath & "?" & "DOCSVAULT_TO_WORD")
            Dim strCheckoutFileValue As String = objIPC.ReturnMessageIPC
            Dim objMessage As New clsReceiveIPC
            objMessage.ReceiveIPCMessage(strCheckoutFileValue)
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try

    End Function
    Public Function SaveasNewFile() As Boolean
        Try
            If SavetoMelranex("SN") Then
                RemoveDVTaskPane(Application.ActiveDocument)
                IsbtnPanel_enabled = False
                Return True
            End If
            Return False
        Catch ex As Exception
            SaveasNewFile = False
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function CheckOutToEdit() As Boolean
        Try
            Dim arrRes As String()
            Dim strChkOutFilePath As String
            Dim strCheckoutFileValue As String

            If Not check_DV_Before(True) Then
                Exit Try
            End If
            ' No document, or one already checked out, sends "0" and an empty path.
            If Application.Documents.Count = 0 Then
                strCheckoutFileValue = "0"
                strChkOutFilePath = ""
            ElseIf ArrCheckOutDocument.ContainsKey(Application.ActiveDocument.FullName) Then
                strCheckoutFileValue = "0"
                strChkOutFilePath = ""
            ElseIf Application.ActiveDocument.FullName.ToString.Contains(CStr(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.VaultPath, Nothing) & "Docsvault")) Then
                ' A document under the vault folder sends its ArrOpenDocument value. A missing
                ' entry concatenates as an empty field in the message.
                strCheckoutFileValue = ArrOpenDocument(Application.ActiveDocument.FullName)
                strChkOutFilePath = Application.ActiveDocument.FullName
            Else
                If ArrOpenDocument(Application.ActiveDocument.FullName) Is Nothing Then
                    strCheckoutFileValue = "0"
                    strChkOutFilePath = ""
                Else
                    strCheckoutFileValue = ArrOpenDocument(Application.ActiveDocument.FullName)
                    strChkOutFilePath = Application.ActiveDocument.FullName
                End If
            End If
            DVImport.MainModule.Main(New String(0) {})
            Dim objIPC As New DVImport.clsIPC()
            objIPC.EnableLocalSave = blnEnableLocalSave
            objIPC.MessageParse("ADCO?" & "Check out File Path" & "?" & appVersion & "?" & strCheckoutFileValue & "?" & strChkOutFilePath & "?" & "DOCSVAULT_TO_WORD")
            strCheckoutFileValue = objIPC.ReturnMessageIPC
            Dim objMessage As New clsReceiveIPC
            objMessage.ReceiveIPCMessage(strCheckoutFileValue)


            arrRes = strCheckoutFileValue.Split("|")
            ' Success needs at least three '|' fields: "A|B|C" passes, "A|B" returns False.
            If arrRes.Count > 2 Then
                CheckOutToEdit = True

                ' blnOpenToView is True when the active document was opened for viewing. Checking
                ' it out then gives it a pane and a caption with its tag and version.
                If blnOpenToView Then
                    RemoveOrphanedDVTaskPanes()
                    StrTag = FindXMlText(Application.ActiveDocument.FullName)

                    If Application.ShowWindowsInTaskbar = True Then
                        AddDVTaskPane(Application.ActiveDocument, StrTag, True)
                    End If

                    Application.ActiveDocument.BuiltInDocumentProperties.Parent.ActiveWindow.Caption = strChkOutFilePath.Split("\"c).Last.ToString & " - " & My.Resources.dvDocsID & ": " & StrTag & " - " & My.Resources.dvVersion & " " & dvPanel.version
                    blnOpenToView = False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            CheckOutToEdit = False
            ' Only the failure path clears CheckOutforEditFlag. Startup skips building the pane
            ' while the flag is True.
            CheckOutforEditFlag = False
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function ViewFile() As Boolean
        Try

            If Not check_DV_Before(True) Then
                Exit Try
            End If
            DVImport.MainModule.Main(New String(0) {})
            Dim objIPC As New DVImport.clsIPC
            objIPC.EnableLocalSave = blnEnableLocalSave
            objIPC.MessageParse("ADVF?" & "View File Path" & "?" & appVersion & "?" & "DOCSVAULT_TO_WORD")
            Dim strViewfileValue As String = objIPC.ReturnMessageIPC
            ' A Nothing reply falls through and returns False.
            If strViewfileValue IsNot Nothing Then
                Dim objMessage As New clsReceiveIPC
                objMessage.ReceiveIPCMessage(strViewfileValue)
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function

    Public Sub SetRightPanel()
        Try
            Dim arrValue() As String
            Dim objUserPanel() As String
            If Not dvPanel Is Nothing Then
                If Not dvPanel.Disposing Then
                    arrValue = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, Nothing).ToString.Split(",")

                    ' Fields 0 to 3 hold "1" or "0", the form written back below, and are
                    ' converted to Boolean on assignment.
                    IsckbProfile_checked = arrValue(0)

                    IsckbNotes_checked = arrValue(1)
                    IsckbDesc_checked = arrValue(2)
                    IsckbAll_checked = arrValue(3)

                    If (Not IsckbNotes_checked AndAlso Not IsckbProfile_checked AndAlso Not IsckbDesc_checked) Then
                        dvPanel.DockPanelProfile.Visible = False
                    Else
                        dvPanel.DockPanelProfile.Visible = True
                        dvPanel.pnlProfile.Visible = True
                    End If

                    ' Each of the seven non-empty combinations of profile, description and notes
                    ' has its own layout. The description is shown in pnlTask, and whichever panel
                    ' is last in the stack is set to Fill.
                    If (IsckbProfile_checked And IsckbDesc_checked And IsckbNotes_checked) Then
                        dvPanel.pnlNotes.Dock = DockStyle.Fill
                        dvPanel.pnlProperty.Dock = DockStyle.Top
                        dvPanel.SpiltpropertyNotes.Dock = DockStyle.Top
                        dvPanel.spiltNotesTasks.Dock = DockStyle.Bottom
                        dvPanel.pnlTask.Dock = DockStyle.Bottom
                        dvPanel.SpiltpropertyNotes.Visible = True
                        dvPanel.spiltNotesTasks.Visible = True
                        dvPanel.ctlDocsNote.Visible = True
                        dvPanel.pnlNotes.Visible = True
                        dvPanel.pnlTask.Visible = True
                        dvPanel.pnlProperty.Visible = True
                        dvPanel.ctlDocsDesc.Visible = True
                        'Profile selected then show only profile
                    ElseIf (IsckbProfile_checked And Not IsckbDesc_checked And Not IsckbNotes_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = False
                        dvPanel.ctlDocsNote.Visible = False
                        dvPanel.pnlNotes.Visible = False
                        dvPanel.spiltNotesTasks.Visible = False
                        dvPanel.pnlProperty.Dock = DockStyle.Fill
                        dvPanel.pnlProperty.Visible = True
                        dvPanel.pnlTask.Visible = False
                    ElseIf (IsckbProfile_checked And Not IsckbDesc_checked And IsckbNotes_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = True
                        dvPanel.ctlDocsNote.Visible = True
                        dvPanel.pnlNotes.Visible = True
                        dvPanel.spiltNotesTasks.Visible = False
                        dvPanel.pnlProperty.Visible = True
                        dvPanel.pnlTask.Visible = False
                        dvPanel.SpiltpropertyNotes.Dock = DockStyle.Top
                        dvPanel.pnlProperty.Dock = DockStyle.Top
                        dvPanel.pnlNotes.Dock = DockStyle.Fill
                    ElseIf (IsckbProfile_checked And IsckbDesc_checked And Not IsckbNotes_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = False
                        dvPanel.spiltNotesTasks.Visible = True
                        dvPanel.ctlDocsNote.Visible = False
                        dvPanel.pnlNotes.Visible = False
                        dvPanel.pnlProperty.Visible = True
                        dvPanel.pnlTask.Visible = True

                        dvPanel.spiltNotesTasks.Dock = DockStyle.Bottom
                        dvPanel.pnlTask.Dock = DockStyle.Bottom
                        dvPanel.pnlProperty.Dock = DockStyle.Fill
                        'Description selected then show task pane
                    ElseIf (Not IsckbProfile_checked And IsckbDesc_checked And Not IsckbNotes_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = False
                        dvPanel.ctlDocsNote.Visible = False
                        dvPanel.pnlNotes.Visible = False
                        dvPanel.spiltNotesTasks.Visible = False
                        dvPanel.pnlProperty.Visible = False
                        dvPanel.ctlDocsDesc.Visible = True
                        dvPanel.pnlTask.Visible = True
                        dvPanel.pnlTask.Dock = DockStyle.Fill
                    ElseIf (Not IsckbProfile_checked And IsckbDesc_checked And IsckbNotes_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = False
                        dvPanel.spiltNotesTasks.Visible = True
                        dvPanel.ctlDocsNote.Visible = True
                        dvPanel.pnlNotes.Visible = True
                        dvPanel.pnlProperty.Visible = False
                        dvPanel.ctlDocsDesc.Visible = True
                        dvPanel.pnlTask.Visible = True
                        dvPanel.spiltNotesTasks.Dock = DockStyle.Bottom
                        dvPanel.pnlNotes.Dock = DockStyle.Fill
                        dvPanel.pnlTask.Dock = DockStyle.Bottom
                    ElseIf (IsckbNotes_checked And Not IsckbDesc_checked And Not IsckbProfile_checked) Then
                        dvPanel.SpiltpropertyNotes.Visible = False
                        dvPanel.ctlDocsNote.Visible = True
                        dvPanel.pnlNotes.Visible = True
                        dvPanel.spiltNotesTasks.Visible = False
                        dvPanel.pnlNotes.Dock = DockStyle.Fill
                        dvPanel.spiltNotesTasks.Visible = False
                        dvPanel.pnlTask.Visible = False
                        dvPanel.pnlProperty.Visible = False
                    End If

                    If (Not IsckbNotes_checked AndAlso Not IsckbProfile_checked AndAlso Not IsckbDesc_checked) Then
                        Try
                            Globals.ThisAddIn.ctpDVTaspPane.Visible = False
                            IsckbAll_checked = False
                        Catch ex As Exception

                        End Try
                    End If

                    If IsckbAll_checked Then
                        Globals.ThisAddIn.ctpDVTaspPane.Visible = True
                        IsckbAll_checked = True
                    Else
                        Globals.ThisAddIn.ctpDVTaspPane.Visible = False
                        IsckbAll_checked = False
                    End If

                    ' This test always decides the final visibility of the pane and overrides the
                    ' two blocks above.
                    If objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.ChkUsertileshownsetting, Nothing) = "1" Then
                        Globals.ThisAddIn.ctpDVTaspPane.Visible = True
                        IsckbAll_checked = True
                        objUserPanel = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, Nothing).ToString.Split(",")
                        ' Rewrites only field 3 so that it matches the visibility just chosen; the
                        ' other six fields are copied back unchanged.
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, objUserPanel(0) & "," & objUserPanel(1) & "," & objUserPanel(2) & "," & "1" & "," & objUserPanel(4) & "," & objUserPanel(5) & "," & objUserPanel(6))
                    Else
                        Globals.ThisAddIn.ctpDVTaspPane.Visible = False
                        IsckbAll_checked = False
                        objUserPanel = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, Nothing).ToString.Split(",")
                        objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, objUserPanel(0) & "," & objUserPanel(1) & "," & objUserPanel(2) & "," & "0" & "," & objUserPanel(4) & "," & objUserPanel(5) & "," & objUserPanel(6))
                    End If
                    ribbonObj.InvalidateRibbon()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A pane whose window has closed has a Window of Nothing and is dropped.
    ''' </summary>
    Private Sub RemoveOrphanedDVTaskPanes()
        ' Counts down so that removing a pane does not shift the index of panes not yet visited.
        For Ctpsnumber As Integer = CustomTaskPanes.Count To 1 Step -1
            ctp = CustomTaskPanes(Ctpsnumber - 1)
            If ctp.Window Is Nothing Then
                CustomTaskPanes.Remove(ctp)
            End If
        Next Ctpsnumber
    End Sub

    ''' <summary>
    ''' Each call replaces dvPanel and ctpDVTaspPane with the newest pane, which later caption and
    ''' layout code then uses. The width comes from field 6 of Usertileshownsetting.
    ''' </summary>
    Public Sub AddDVTaskPane(ByVal doc As Word.Document, strTag As String, bln As Boolean)
        Try

            dvPanel = New MelranexPanel(strTag, bln)
            ctpDVTaspPane = CustomTaskPanes.Add(dvPanel, My.Resources.dvTaskPane, doc.ActiveWindow)
            ctpDVTaspPane.Control.Dock = DockStyle.Left
            ctpDVTaspPane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionRight
            ctpDVTaspPane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNoHorizontal
            Dim userpanel = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Usertileshownsetting, Nothing).ToString.Split(",")
            ctpDVTaspPane.Width = userpanel(6)
            ctpDVTaspPane.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes only panes titled exactly "Select a date", and nothing at all when no document is
    ''' open.
    ''' </summary>
    Public Sub RemoveAllDVTaskPanes()
        Try
            If Globals.ThisAddIn.Application.Documents.Count > 0 Then
                For Ctpsnumber As Integer = CustomTaskPanes.Count To 1 Step -1
                    ctp = CustomTaskPanes(Ctpsnumber - 1)
                    If ctp.Title = "Select a date" Then
                        CustomTaskPanes.RemoveAt(Ctpsnumber - 1)
                    End If
                Next Ctpsnumber
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub RemoveDVTaskPane(ByVal _doc As Word.Document)
        Try
            'Assigns rmctp to custom task pane to be removed
            Dim rmctp As Microsoft.Office.Tools.CustomTaskPane
            For Each rmctp In CustomTaskPanes
                'Assigns ctpWindow to window of the custom task pane
                ctpWindow = rmctp.Window
                'Checks to see if ctpWindow equals the active document
                If ctpWindow Is _doc.ActiveWindow Then
                    'If match, then remove custom task pane
                    CustomTaskPanes.Remove(rmctp)
                    ' Leaves the loop right after Remove so enumeration does not continue over the
                    ' changed collection. Only the first pane found on the window is removed.
                    Exit For
                End If
            Next 'Moves to next custom task pane
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "VSTO generated code"
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Word.ApplicationFactory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        Globals.Factory = factory
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Word.Application)(GetType(Global.Microsoft.Office.Interop.Word.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub FinishInitialization()
        ' Startup handlers run here, after Initialize has created CustomTaskPanes.
        Me.OnStartup()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeCachedData()
        If (Not (Me.DataHost) Is Nothing) AndAlso Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StartCaching(ByVal MemberName As String)
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub BeginInitialization()
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeControls()
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = Globals.Factory.CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "17.0.0.0"), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
    Protected Overrides Sub OnShutdown()
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub
#End Region
End Class
