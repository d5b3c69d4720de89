' Connects Word to an external document store through the add-in object. The generated half wires
' up the host Application and the task pane and smart tag collections. The handwritten half tracks
' documents as they open, activate and close, and exposes commands for the ribbon. The shared
' tables from ModMain split documents into two groups: ArrCheckOutDocument maps a full path to its
' checkout record, while ArrOpenDocument and HashOpenDocuments hold other known documents. Each
' command calls check_DV_Before, then Main, then sends a '?'-separated message through clsIPC and
' hands the reply to clsReceiveIPC. The ribbon buttons are toggled to match whether the active
' document is checked out.
Imports Microsoft.Office.Tools
Imports Microsoft.Office.Interop.Word
Imports System.Windows.Forms
Imports DVImport
Imports DVCommon.ModMain

<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0),
 Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")>
Public NotInheritable Class ThisAddIn
    Inherits Global.Microsoft.Office.Tools.AddInBase

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach. Application is only assigned in
    ''' Initialize, so its handlers cannot fire before then.
    ''' </summary>
    Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
    Friend WithEvents VstoSmartTags As Global.Microsoft.Office.Tools.SmartTagCollection
    Friend WithEvents Application As Global.Microsoft.Office.Interop.Word.Application

    Private clsRecieveIpc As New clsReceiveIPC()
    ''' <summary>
    ''' Re-entrancy guard. While True, Application_DocumentBeforeClose lets a close go through
    ''' without starting another check-in; CheckInFile and UndoCheckoutFile set it around their own
    ''' Close calls.
    ''' </summary>
    Private blnCheckinClose As Boolean
    Private Declare Function DestroyWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Word.ApplicationFactory, ByVal serviceProvider As Global.System.IServiceProvider)
        MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
        ' Stored before Initialize runs, because InitializeControls reads Globals.Factory to build
        ' the task pane and smart tag collections.
        Globals.Factory = factory
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' The order matters. Application and Globals.ThisAddIn are set first, and the collections
        ' are created in InitializeControls before InitializeDataBindings calls BeginInit on them.
        Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.Word.Application)(GetType(Global.Microsoft.Office.Interop.Word.Application), "Application")
        Globals.ThisAddIn = Me
        Global.System.Windows.Forms.Application.EnableVisualStyles()
        Me.InitializeCachedData()
        Me.InitializeControls()
        Me.InitializeComponents()
        Me.InitializeData()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Protected Overrides Sub FinishInitialization()
        ' OnStartup raises the Startup event, which ThisAddIn_Startup handles, so the shared
        ' globals are filled only at this point.
        Me.OnStartup()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeDataBindings()
        Me.BeginInitialization()
        Me.BindToData()
        Me.EndInitialization()
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.Diagnostics.DebuggerNonUserCode()>
    Private Sub InitializeCachedData()
        ' With no data host there is no cached data to restore, so the method returns. Data is
        ' filled only when the host reports its cache as initialized.
        If (Me.DataHost Is Nothing) Then
            Return
        End If
        If Me.DataHost.IsCacheInitialized Then
            Me.DataHost.FillCachedData(Me)
        End If
    End Sub

    <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Private Sub InitializeData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Private Sub BindToData()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Sub StartCaching(ByVal MemberName As String)
        ' StartCaching, StopCaching, IsCached and NeedsFill all forward to DataHost with this
        ' add-in as the owner. Each one assumes DataHost is not Nothing.
        Me.DataHost.StartCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Sub StopCaching(ByVal MemberName As String)
        Me.DataHost.StopCaching(Me, MemberName)
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Function IsCached(ByVal MemberName As String) As Boolean
        Return Me.DataHost.IsCached(Me, MemberName)
    End Function

    <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Private Sub BeginInitialization()
        ' BeginInit runs on the add-in first and then on the collections; EndInitialization undoes
        ' this in the reverse order.
        Me.BeginInit()
        Me.CustomTaskPanes.BeginInit()
        Me.VstoSmartTags.BeginInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Private Sub EndInitialization()
        Me.VstoSmartTags.EndInit()
        Me.CustomTaskPanes.EndInit()
        Me.EndInit()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeControls()
        ' Both collections get this add-in as their owner and are disposed in OnShutdown before
        ' the base shutdown runs.
        Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
        Me.VstoSmartTags = Globals.Factory.CreateSmartTagCollection(Nothing, Nothing, "VstoSmartTags", "VstoSmartTags", Me)
    End Sub

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never)>
    Private Sub InitializeComponents()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Private Function NeedsFill(ByVal MemberName As String) As Boolean
        Return Me.DataHost.NeedsFill(Me, MemberName)
    End Function

    <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Never),
     Global.System.Diagnostics.DebuggerNonUserCode(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0")>
    Protected Overrides Sub OnShutdown()
        ' Disposal happens before MyBase.OnShutdown, while the add-in is still in place.
        Me.VstoSmartTags.Dispose()
        Me.CustomTaskPanes.Dispose()
        MyBase.OnShutdown()
    End Sub

    Private Sub ThisAddIn_Startup() Handles Me.Startup
        ' Keeps the first two characters of the version string, so "14.0" becomes "14".
        ' SavetoDocsvault compares this value with 11 to choose between .docx and .doc.
        appVersion = Mid(Me.Application.Version.ToString, 1, 2)
        ' The shared reference that CheckInFile and SavetoDocsvault use to count open documents.
        objApplication = Me.Application
    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown

    End Sub
    ''' <summary>
    ''' Runs before Word closes a document. For a checked-out document it turns the close into a
    ''' check-in, then keeps the ribbon and ArrOpenDocument in step with the result.
    ''' </summary>
    Private Sub Application_DocumentBeforeClose(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByRef Cancel As Boolean) Handles Application.DocumentBeforeClose
        Try

            ' A non-Nothing entry marks the document as checked out; other documents skip the
            ' check-in.
            If Not ArrCheckOutDocument.Item(Doc.FullName) Is Nothing Then
                ' When CheckInFile or UndoCheckoutFile closes the document itself, this flag is
                ' already True. That nested close then proceeds without recursing into another
                ' check-in.
                If blnCheckinClose = False Then
                    blnCheckinClose = True
                    Doc.Activate()
                    ' CheckInFile works on the active document, so Activate comes first.
                    ' CheckInFile may close the document itself, or leave it open if the user
                    ' picks Cancel.
                    CheckInFile(blnCheckinClose)
                    ' Also when CheckInFile left early, before its own reset.
                    blnCheckinClose = False
                    ' The original close is always cancelled here, because any close has already
                    ' been done inside CheckInFile.
                    Cancel = True
                End If
            End If

            ' All buttons are disabled once no document remains, the closing document counting as
            ' gone when the close goes ahead. The closing document is dropped from ArrOpenDocument
            ' only when the close went ahead.
            If Me.Application.Documents.Count = 0 OrElse (Me.Application.Documents.Count = 1 AndAlso Not Cancel) Then
                Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
            End If
            If Not Cancel Then
                ModMain.RemoveHashTableData(ArrOpenDocument, Doc.FullName, False)
            End If


        Catch ex As Exception
            ' Errors are logged, and also shown when show_error is set. A failure before Cancel is
            ' set leaves the close going ahead.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the ribbon each time a window gains focus, so the buttons follow the newly active
    ''' document.
    ''' </summary>
    Private Sub Application_WindowActivate(ByVal Doc As Microsoft.Office.Interop.Word.Document, ByVal Wn As Microsoft.Office.Interop.Word.Window) Handles Application.WindowActivate
        If Application.Documents.Count > 0 Then
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
            ' Releases the COM wrapper for the Documents collection fetched by the Count call
            ' above.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(Application.Documents)

        End If
        ' A checked-out document can be checked in, un-checked-out or saved as new, but not saved
        ' with Save. Any other document gets only Save.
        If ArrCheckOutDocument.Contains(Doc.FullName) Then
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
        Else
            Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
            Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
            Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Classifies each newly opened document by the markers that FindXMlText and
    ''' FindViewFileXmlValue look up for its path, then sets the ribbon to match.
    ''' </summary>
    Private Sub Application_DocumentOpen(ByVal Doc As Microsoft.Office.Interop.Word.Document) Handles Application.DocumentOpen
        Dim sVaultXml As String
        Dim path As String = Doc.FullName
        Try

            ' The False argument is passed here, while the ribbon commands pass True. When the
            ' check fails, the document is not recorded and the buttons stay as they were.
            If Not check_DV_Before(False) Then Exit Sub
            ' A document with an empty full name is neither recorded nor given ribbon changes.
            If path = "" Then
            Else
                ' A non-Nothing result marks the document as checked out, and that value is kept
                ' as its checkout record for later check-in or undo.
                sVaultXml = FindXMlText(path)
                If Not sVaultXml Is Nothing Then
                    AddHashTableData(ArrCheckOutDocument, path, sVaultXml)

                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                Else
                    ' A document that is not checked out but has this value is recorded in
                    ' HashOpenDocuments. The buttons are set for a plain document either way.
                    Dim FilePath As String = FindViewFileXmlValue(path)
                    If Not FilePath Is Nothing Then
                        Dim arg(0) As String
                        Main(arg)
                        AddHashTableData(HashOpenDocuments, path, FilePath)
                    End If
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Unlike the other handlers, errors here are always shown and never written to the
            ' log.
            Windows.Forms.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the active document out with param as the save mode ("SN" from SaveasNewFile). Returns
    ''' False on exceptions, when check_DV_Before fails, or when no document is open.
    ''' </summary>
    Public Function SavetoDocsvault(ByVal param As String) As Boolean
        Dim outputFileName As Object = ""
        Try
            If check_DV_Before(True) Then


                Dim strReturnvalue As String = String.Empty
                Dim strDocFullName As String = String.Empty
                Dim saveAsEdit As Boolean = False
                ' The message box uses the shared objApplication set at startup, while the rest of
                ' the method reads Me.Application.
                If objApplication.Documents.Count = 0 Then
                    MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
                    Exit Function
                End If
                ' A document that has never been saved has an empty Path, so it is first written
                ' to a temporary folder to give it a file to send.
                If Me.Application.ActiveDocument.Path = "" Then
                    If outputFileName = "" Then
                        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath & "Docsvault\Addins\Src")
                        outputFileName = System.IO.Path.GetTempPath & "Docsvault\Addins\Src\" & Me.Application.ActiveDocument.Name
                        ' Example: an unsaved "Document1" with appVersion "14" is saved as
                        ' Document1.docx in the temp subfolder; with "11" it is saved as
                        ' Document1.doc. A name that already has the extension is left unchanged.
                        If appVersion > 11 Then
                            If Not outputFileName.EndsWith(".docx") Then
                                outputFileName = outputFileName & ".docx"
                            End If
                            Me.Application.ActiveDocument.SaveAs(outputFileName)
                        Else
                            If Not outputFileName.EndsWith(".doc") Then
                                outputFileName = outputFileName & ".doc"
                            End If
                            Me.Application.ActiveDocument.SaveAs(outputFileName)
                        End If
                    End If
                Else
                    ' For an already saved document, the checkout record is looked up by full
                    ' name. It is empty or Nothing when the document is not checked out, and this
                    ' blocks the follow-up message further down.
                    strReturnvalue = ArrCheckOutDocument.Item(Me.Application.ActiveDocument.FullName)
                    strDocFullName = Me.Application.ActiveDocument.FullName
                    saveAsEdit = True

                    outputFileName = Me.Application.ActiveDocument.FullName
                End If
                Dim arg(0) As String
                Main(arg)

                Dim clsIPC As New clsIPC()
                Dim clsRecieveIpc As New DVSBWord07.clsReceiveIPC()
                ' Fields are in this order: command, file name, version, save mode, target tag.
                ' ReturnMessageIPC then gives the reply that clsReceiveIPC processes.
                clsIPC.MessageParse("ADSV" & "?" & outputFileName & "?" & appVersion & "?" & param & "?" & "DOCSVAULT_TO_WORD")
                Dim strAdd As String = clsIPC.ReturnMessageIPC
                clsRecieveIpc.ReceiveIPCMessage(strAdd)
                Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True

                ' Pauses one second before the follow-up message.
                Threading.Thread.Sleep(1000)
                ' When the reply differs from that fixed string and the saved document had a
                ' checkout record, a second "ADUC" message is sent with that record. The ribbon
                ' then returns to its checked-out state.
                If strAdd <> "DVSV||||0" And saveAsEdit And Not String.IsNullOrEmpty(strReturnvalue) And Not String.IsNullOrEmpty(strDocFullName) Then
                    clsIPC.MessageParse("ADUC?" & strDocFullName & "?" & strReturnvalue & "?" & "DOCSVAULT_TO_WORD")
                    strAdd = clsIPC.ReturnMessageIPC
                    clsRecieveIpc.ReceiveIPCMessage(strAdd)
                    Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
                    Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
                    Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
                End If
                Return True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try

    End Function
#Region "Connects to DMS"


    ''' <summary>
    ''' Checks in the active document. It closes the document, saving first if the user chooses to,
    ''' and then sends "ADCI". It returns True only when that message was sent.
    ''' </summary>
    Public Function CheckInFile(Optional ByVal blnClose As Boolean = True) As Boolean
        Try
            If check_DV_Before(True) Then
                If objApplication.Documents.Count = 0 Then
                    MsgBox(My.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
                    ' Returns False by default when no document is open.
                    Exit Function
                End If

                ' Read before the document is closed, because the key is the active document's
                ' full name, which is gone after Close.
                Dim sCheckOutDocument As String = ArrCheckOutDocument.Item(Me.Application.ActiveDocument.FullName)

                Dim strPath As String = Me.Application.ActiveDocument.FullName
                ' With the default True, the guard is raised so the close below does not re-enter
                ' the check-in from Application_DocumentBeforeClose.
                If blnClose = True Then
                    blnCheckinClose = blnClose
                End If

                Dim checkIn As Boolean = False
                ' For a modified document the user picks one of three choices. Yes saves, closes
                ' and checks in. No closes without saving and sends nothing. Cancel leaves the
                ' document open, sends nothing and returns False.
                If Me.Application.ActiveDocument.Saved = False Then
                    Select Case MessageBox.Show(String.Format(My.Resources.msg3, Me.Application.ActiveDocument.Name), strDVTitleClient, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                        Case Windows.Forms.DialogResult.Yes
                            Me.Application.ActiveDocument.Close(WdSaveOptions.wdSaveChanges)
                            checkIn = True
                        Case Windows.Forms.DialogResult.No
                            Me.Application.ActiveDocument.Close(WdSaveOptions.wdDoNotSaveChanges)
                        Case Windows.Forms.DialogResult.Cancel
                        Case Windows.Forms.DialogResult.Abort

                        Case Windows.Forms.DialogResult.Retry

                        Case Windows.Forms.DialogResult.Ignore

                        Case Else
                    End Select
                Else
                    Me.Application.ActiveDocument.Close()
                    checkIn = True
                End If
                ' Cleared on every path that reaches here. Application_DocumentBeforeClose clears
                ' it again in case this method returns before this line.
                blnCheckinClose = False
                If checkIn = True Then


                    Dim arg(0) As String
                    Main(arg)
                    Dim clsIPC As New clsIPC()

                    ' Sends the path and checkout record captured before closing. The fixed "SV"
                    ' field sits before the target tag.
                    clsIPC.MessageParse("ADCI" & "?" & strPath & "?" & sCheckOutDocument & "?SV?" & "DOCSVAULT_TO_WORD")
                    Dim strAdd As String = clsIPC.ReturnMessageIPC
                    ' A reply starting with "DVCI|0|" gets the closed document's path appended
                    ' before it is handed to clsReceiveIPC.
                    If strAdd.StartsWith("DVCI|0|") Then
                        strAdd = strAdd & "|" & strPath
                    End If

                    Dim clsRecieveIpc As New DVSBWord07.clsReceiveIPC()
                    clsRecieveIpc.ReceiveIPCMessage(strAdd)

                    CheckInFile = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            ' The guard flag is not reset on this path; the caller in
            ' Application_DocumentBeforeClose resets it.
            CheckInFile = False
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Closes the active document without a check-in and sends "ADUC" with its path and checkout
    ''' record. This assumes a document is open, since ActiveDocument is read without a count check.
    ''' </summary>
    Public Function UndoCheckoutFile() As Boolean
        Try
            If Not check_DV_Before(True) Then Exit Function
            Dim sCheckOutDocument As String = ArrCheckOutDocument.Item(Me.Application.ActiveDocument.FullName)
            Dim strPath As String = Me.Application.ActiveDocument.FullName
            ' Raised around Close so the close handler does not check the document in. The close
            ' then goes ahead and removes the document from ArrOpenDocument.
            blnCheckinClose = True
            Me.Application.ActiveDocument.Close()
            blnCheckinClose = False

            Dim arg(0) As String
            Main(arg)
            Dim clsIPC As New clsIPC()
            clsIPC.MessageParse("ADUC" & "?" & strPath & "?" & sCheckOutDocument & "?DOCSVAULT_TO_WORD")
            Dim strAdd As String = clsIPC.ReturnMessageIPC
            Dim clsRecieveIpc As New DVSBWord07.clsReceiveIPC()
            clsRecieveIpc.ReceiveIPCMessage(strAdd)
            Return True

        Catch ex As Exception
            UndoCheckoutFile = False
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Same as SavetoDocsvault with the "SN" save mode.
    ''' </summary>
    Public Function SaveasNewFile() As Boolean
        Try
            Return SavetoDocsvault("SN")
        Catch ex As Exception
            SaveasNewFile = False
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Asks for a file to check out. It sends a file type and path taken from the active document
    ''' only when that document is known and not already checked out.
    ''' </summary>
    Public Function CheckOutToEdit() As Boolean
        Try
            If Not check_DV_Before(True) Then Exit Function
            Dim strFileType As String
            Dim strFilePath As String
            ' The pair "0" and an empty path is sent when no document is open, when the active
            ' document is already checked out, or when it is not in ArrOpenDocument.
            If Me.Application.Documents.Count = 0 Then
                strFileType = "0"
                strFilePath = ""
            Else
                If ArrCheckOutDocument.ContainsKey(Me.Application.ActiveDocument.FullName) Then
                    strFileType = "0"
                    strFilePath = ""
                ElseIf Me.Application.ActiveDocument.FullName.ToString.Contains(System.IO.Path.GetTempPath & "Docsvault") Then
                    strFileType = ArrOpenDocument(Me.Application.ActiveDocument.FullName)
                    strFilePath = Me.Application.ActiveDocument.FullName
                Else
                    If ArrOpenDocument(Me.Application.ActiveDocument.FullName) Is Nothing Then
                        strFileType = "0"
                        strFilePath = ""
                    Else
                        strFileType = ArrOpenDocument(Me.Application.ActiveDocument.FullName)
                        strFilePath = Me.Application.ActiveDocument.FullName
                    End If

                End If
            End If
            Dim arg(0) As String
            Main(arg)
            Dim clsIPC As New clsIPC
            ' The second field is a fixed placeholder string rather than a path; the real path, if
            ' any, goes in the fifth field.
            clsIPC.MessageParse("ADCO" & "?" & "Check out File Path" & "?" & CStr(appVersion) & "?" & strFileType & "?" & strFilePath & "?" & "DOCSVAULT_TO_WORD")
            Dim strAdd As String = clsIPC.ReturnMessageIPC
            Dim clsRecieveIpc As New DVSBWord07.clsReceiveIPC()
            clsRecieveIpc.ReceiveIPCMessage(strAdd)
            Return True

        Catch ex As Exception
            CheckOutToEdit = False
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Sends a request to view a file, with a fixed placeholder and the version. Unlike the other
    ''' commands, it does not depend on any open document.
    ''' </summary>
    Public Function ViewFile() As Boolean
        Try
            If Not check_DV_Before(True) Then Exit Function
            Dim arg(0) As String
            Main(arg)
            Dim clsIPC As New clsIPC()
            clsIPC.MessageParse("ADVF" & "?" & "View File Path" & "?" & CStr(appVersion) & "?" & "DOCSVAULT_TO_WORD")
            Dim strAdd As String = clsIPC.ReturnMessageIPC
            Dim clsRecieveIpc As New DVSBWord07.clsReceiveIPC()
            clsRecieveIpc.ReceiveIPCMessage(strAdd)
            Return True

        Catch ex As Exception
            ViewFile = False
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
#End Region

End Class
