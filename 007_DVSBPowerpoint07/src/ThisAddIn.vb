' Connects PowerPoint to an external document vault through the DVImport message library, running
' check-out, check-in, undo check-out, save, save-as-new and view actions from the ribbon. Each
' action calls check_DV_Before, then DVImport.MainModule.Main, sends a "?"-separated request
' through DVImport.clsIPC, and passes the reply string to clsReceiveIPC.ReceiveIPCMessage. Shared
' tables keyed by a presentation's full path (ArrCheckOutDocument, ArrOpenDocument) decide which
' of the four ribbon buttons are enabled as presentations open, activate, deactivate and close.
' The shared blnCheckinClose flag links CheckInFile, UndoCheckoutFile and the close handler, so a
' presentation closed by one of those actions is not checked in a second time.
Imports System.IO
Imports Microsoft.Office.Core
Imports DVCommon.ModMain
Imports DVImport.MainModule
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Threading
Imports DVImport.clsIPC
Imports System.Security
Imports Microsoft.Office.Tools.Ribbon
Imports System.ComponentModel
Imports Microsoft.Office.Interop.PowerPoint
Imports System.Runtime.InteropServices
Imports DVSBPowerpoint07.clsReceiveIPC
<Global.Microsoft.VisualStudio.Tools.Applications.Runtime.StartupObjectAttribute(0), _
 Global.System.Security.Permissions.PermissionSetAttribute(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public NotInheritable Class ThisAddIn
	Inherits Global.Microsoft.Office.Tools.AddInBase

	Friend WithEvents CustomTaskPanes As Global.Microsoft.Office.Tools.CustomTaskPaneCollection
	''' <summary>
	''' Declared WithEvents so the Handles clauses below can attach to PowerPoint events; it is
	''' assigned in Initialize, before startup runs.
	''' </summary>
	Friend WithEvents Application As Global.Microsoft.Office.Interop.PowerPoint.Application

	Dim clsRecieveIpc As New clsReceiveIPC
	''' <summary>
	''' Holds the presentation being closed, but only while the close handler calls CheckInFile, so
	''' that method saves that presentation rather than the active one; it is Nothing at all other
	''' times.
	''' </summary>
	Private objClosingPres As Presentation

	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never), _
	 Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
	Public Sub New(ByVal factory As Global.Microsoft.Office.Tools.Factory, ByVal serviceProvider As Global.System.IServiceProvider)
		MyBase.New(factory, serviceProvider, "AddIn", "ThisAddIn")
		' Globals.Factory must be set here because InitializeControls later uses it to build the
		' task pane collection.
		Globals.Factory = factory
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Protected Overrides Sub Initialize()
		MyBase.Initialize()
		' Takes the host PowerPoint Application; the event handlers and the startup code depend on
		' this reference.
		Me.Application = Me.GetHostItem(Of Global.Microsoft.Office.Interop.PowerPoint.Application)(GetType(Global.Microsoft.Office.Interop.PowerPoint.Application), "Application")
		Globals.ThisAddIn = Me
		Global.System.Windows.Forms.Application.EnableVisualStyles()
		Me.InitializeCachedData()
		' InitializeControls creates CustomTaskPanes, which InitializeDataBindings and OnShutdown
		' later use, so this call must run before either of them.
		Me.InitializeControls()
		Me.InitializeComponents()
		Me.InitializeData()
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Protected Overrides Sub FinishInitialization()
		Me.OnStartup()
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Protected Overrides Sub InitializeDataBindings()
		' Begin/End initialization wraps BindToData for both the add-in and its task pane
		' collection, with the collection closed before the add-in in reverse order.
		Me.BeginInitialization()
		Me.BindToData()
		Me.EndInitialization()
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Private Sub InitializeCachedData()
		' When there is no data host there is nothing to fill, so cached members keep their
		' defaults.
		If (Me.DataHost Is Nothing) Then
			Return
		End If
		If Me.DataHost.IsCacheInitialized Then
			Me.DataHost.FillCachedData(Me)
		End If
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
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
		Me.DataHost.StartCaching(Me, MemberName)
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Private Sub StopCaching(ByVal MemberName As String)
		Me.DataHost.StopCaching(Me, MemberName)
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Private Function IsCached(ByVal MemberName As String) As Boolean
		Return Me.DataHost.IsCached(Me, MemberName)
	End Function

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Private Sub BeginInitialization()
		Me.BeginInit()
		Me.CustomTaskPanes.BeginInit()
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Private Sub EndInitialization()
		Me.CustomTaskPanes.EndInit()
		Me.EndInit()
	End Sub

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Private Sub InitializeControls()
		Me.CustomTaskPanes = Globals.Factory.CreateCustomTaskPaneCollection(Nothing, Nothing, "CustomTaskPanes", "CustomTaskPanes", Me)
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

	<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
	 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "10.0.0.0"), _
	 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Never)> _
	Protected Overrides Sub OnShutdown()
		' Task panes are disposed before the base shutdown runs.
		Me.CustomTaskPanes.Dispose()
		MyBase.OnShutdown()
	End Sub

	Private Sub ThisAddIn_Startup() Handles Me.Startup
		' Keeps the first two characters of the version string; for example "14.0" gives "14",
		' which SavetoDocsvault compares with 11 to choose .pptx or .ppt.
		Dim strPath1 As String = Application.Version.ToString
		appVersion = Mid(strPath1, 1, 2)
		' Shares the host application through the module so the presentation count checks in
		' SavetoDocsvault and CheckInFile can read it.
		objApplication = Application
	End Sub

	Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
	End Sub

	Private Sub Application_PresentationClose(ByVal Pres As Presentation) Handles Application.PresentationClose
		Try
			' Closing a checked-out presentation by hand triggers an automatic check-in; when
			' CheckInFile or UndoCheckoutFile already set blnCheckinClose before closing, this
			' step is skipped so the file is not checked in twice.
			If ArrCheckOutDocument(Pres.FullName) IsNot Nothing AndAlso Not blnCheckinClose Then
				objClosingPres = Pres
				' Passes False, which keeps CheckInFile from closing the presentation again;
				' objClosingPres makes it save and send the presentation that is closing.
				CheckInFile(blnCheckinClose)
				objClosingPres = Nothing
				' Marks the close as check-in driven so the branch below does not remove the path
				' from ArrOpenDocument.
				blnCheckinClose = True
			End If
			' When no presentations remain, all four buttons are disabled; otherwise the closed
			' path leaves ArrOpenDocument unless a check-in caused the close.
			If Application.Presentations.Count = 0 Then
				Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
			Else
				If Not blnCheckinClose Then
					RemoveHashTableData(ArrOpenDocument, Pres.FullName, False)
				End If
			End If
			' Resets the flag after every close so the next manual close is handled normally
			' again.
			blnCheckinClose = False
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub Application_WindowDeactivate(ByVal Pres As Presentation, ByVal Wn As DocumentWindow) Handles Application.WindowDeactivate
		Try
			' When the last remaining window loses focus there is no document left to act on, so
			' every vault button is disabled.
			If Application.Presentations.Count = 1 Then
				Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
				Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error Then
				MsgBox(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub Application_WindowActivate(ByVal Pres As Presentation, ByVal Wn As DocumentWindow) Handles Application.WindowActivate
		If Application.Presentations.Count > 0 Then
			Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
			' Releases the runtime wrapper for the Presentations collection once the count has
			' been read.
			If Marshal.IsComObject(Application.Presentations) Then Marshal.ReleaseComObject(Application.Presentations)
		End If
		' Checked-out presentations get check-in, undo and save-as-new, with plain save off; all
		' other presentations get the reverse.
		If ArrCheckOutDocument.Contains(Pres.FullName) Then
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

#Region "Save Vault Powerpoint"
	' save give file to the Docsvault 
	Public Function SavetoDocsvault(ByVal param As String) As Boolean
		' Set from the active presentation below and sent as the file path in the "ADSV" request.
		Dim strcheckinfilepath As String = ""
		Try
			If check_DV_Before(True) Then
				Dim strDVRelPath As String = String.Empty
				Dim strDVRelFilePath As String = String.Empty
				Dim blnPowerpointfileopen As Boolean = False
				' With no presentation open, a message is shown and the function exits, returning
				' False.
				If objApplication.Presentations.Count = 0 Then
					MsgBox(My.Resources.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
					Exit Function
				End If
				' An empty Path means the presentation has never been saved, so a copy is first
				' written to a fixed subfolder under the user temp path; GetTempPath ends with a
				' separator, so plain concatenation builds a valid path.
				If Application.ActivePresentation.Path = "" Then
					If strcheckinfilepath = "" Then
						System.IO.Directory.CreateDirectory(Path.GetTempPath & "Docsvault\Addins\Src")
						strcheckinfilepath = Path.GetTempPath & "Docsvault\Addins\Src\" & Application.ActivePresentation.Name
						' Chooses the extension by host version; for example "Presentation1"
						' becomes "Presentation1.pptx" when appVersion is 14 and
						' "Presentation1.ppt" when it is 11.
						If appVersion > 11 Then
							If Not strcheckinfilepath.EndsWith(".pptx") Then
								strcheckinfilepath = strcheckinfilepath & ".pptx"
							End If
							Application.ActivePresentation.SaveAs(strcheckinfilepath, PpSaveAsFileType.ppSaveAsDefault, MsoTriState.msoTriStateMixed)
						Else
							If Not strcheckinfilepath.EndsWith(".ppt") Then
								strcheckinfilepath = strcheckinfilepath & ".ppt"
							End If
							Application.ActivePresentation.SaveAs(strcheckinfilepath, PpSaveAsFileType.ppSaveAsDefault, MsoTriState.msoTriStateMixed)
						End If
					End If
				Else
					' A saved presentation is sent from where it is; its checked-out path, if any,
					' is kept for the undo request that may follow.
					strDVRelPath = ArrCheckOutDocument(Application.ActivePresentation.FullName)
					strDVRelFilePath = Application.ActivePresentation.FullName
					blnPowerpointfileopen = True
					strcheckinfilepath = Application.ActivePresentation.FullName
				End If
				Dim arrStartup(0) As String
				' Main is called with a one-element array whose only entry is Nothing, to set up
				' the import module before any IPC request is built.
				DVImport.MainModule.Main(arrStartup)
				Dim objClsipcAdd As New DVImport.clsIPC
				' Fields are joined with "?": request code, file path, version, the caller's mode
				' (for example "SN" from SaveasNewFile), and a fixed trailing tag.
				objClsipcAdd.MessageParse("ADSV?" & strcheckinfilepath & "?" & appVersion & "?" & param & "?DOCSVAULT_TO_POWERPOINT")
				Dim strIpcReturnMessageAdd = objClsipcAdd.ReturnMessageIPC
				Dim objClsRecvipcAdd As New clsReceiveIPC
				objClsRecvipcAdd.ReceiveIPCMessage(strIpcReturnMessageAdd)
				Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
				' Waits one second before deciding whether to send a second request.
				Thread.Sleep(1000)
				' When the reply is not exactly "DVSV||||0" and the saved file is a checked-out
				' file with both paths known, an "ADUC" request follows and the buttons return to
				' the checked-out state.
				If Not strIpcReturnMessageAdd = "DVSV||||0" And blnPowerpointfileopen = True And Not String.IsNullOrEmpty(strDVRelPath) And Not String.IsNullOrEmpty(strDVRelFilePath) Then
					objClsipcAdd.MessageParse("ADUC?" & strDVRelFilePath & "?" & strDVRelPath & "?DOCSVAULT_TO_POWERPOINT")
					strIpcReturnMessageAdd = objClsipcAdd.ReturnMessageIPC
					objClsRecvipcAdd.ReceiveIPCMessage(strIpcReturnMessageAdd)
					Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
					Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
					Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
					Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
				End If
				' Reaching here returns True; a failed check_DV_Before skips the block and returns
				' the default False.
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
#End Region
#Region "Check in"
	Public Function CheckInFile(Optional ByVal blnClose As Boolean = True) As Boolean
		Try
			If check_DV_Before(True) Then
				If objApplication.Presentations.Count = 0 Then
					MsgBox(My.Resources.Resources.msg2, MsgBoxStyle.Information, strDVTitleClient)
					Exit Function
				End If
				' Uses the closing presentation when called from the close handler, otherwise the
				' active one.
				Dim objPres As Presentation = If(objClosingPres, Application.ActivePresentation)
				objPres.Save()
				' Both paths are read before any close, because the presentation cannot be queried
				' once it has been closed.
				Dim strDvAttachedPath As String = ArrCheckOutDocument(objPres.FullName)
				Dim strDvFilePath As String = objPres.FullName
				' Setting the flag before Close makes the close handler skip its own check-in; it
				' is cleared right after.
				blnCheckinClose = blnClose
				If blnClose Then
					Application.ActivePresentation.Close()
				End If
				blnCheckinClose = False
				Dim arrStartup(0) As String
				DVImport.MainModule.Main(arrStartup)
				Dim objClsipcCheckin As New DVImport.clsIPC
				' The request carries the file path, the checked-out path and the fixed field
				' "SV".
				Dim strfilestr As String = "ADCI?" & strDvFilePath & "?" & strDvAttachedPath & "?SV?" & "DOCSVAULT_TO_POWERPOINT"
				objClsipcCheckin.MessageParse(strfilestr)
				Dim strIpcReturnMessage = objClsipcCheckin.ReturnMessageIPC
				' A reply that begins with "DVCI|0|" gets the local file path added as a final "|"
				' field before it is passed to the receiver.
				If strIpcReturnMessage.StartsWith("DVCI|0|") = True Then
					strIpcReturnMessage = strIpcReturnMessage & "|" & strDvFilePath
				End If
				Dim objClsRecvipc As New clsReceiveIPC
				objClsRecvipc.ReceiveIPCMessage(strIpcReturnMessage)
				Return True
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Return False
		End Try
	End Function
	
#End Region

#Region "UndoCheckout File"

	Public Function UndoCheckoutFile() As Boolean
		Try
			If check_DV_Before(True) Then
				Dim strDvAttachedPath As String = ArrCheckOutDocument(Application.ActivePresentation.FullName)
				Dim strDvFilePath As String = Application.ActivePresentation.FullName
				' The flag stops the close handler from checking the file in while undoing; the
				' close handler clears it afterwards.
				blnCheckinClose = True
				Application.ActivePresentation.Close()
				Dim arrStartup(0) As String
				DVImport.MainModule.Main(arrStartup)
				Dim objClsipcundo As New DVImport.clsIPC
				' Sends the local path and the checked-out path so the vault can drop the
				' check-out of this file.
				Dim strfilestr As String = "ADUC?" & strDvFilePath & "?" & strDvAttachedPath & "?" & "DOCSVAULT_TO_POWERPOINT"
				objClsipcundo.MessageParse(strfilestr)
				Dim strIpcReturnMessage = objClsipcundo.ReturnMessageIPC
				Dim objClsRecvipcUndo As New clsReceiveIPC
				objClsRecvipcUndo.ReceiveIPCMessage(strIpcReturnMessage)
				Return True
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Return False
		End Try
	End Function

#End Region
#Region "Save As New file"
	Public Function SaveasNewFile() As Boolean
		Try
			If check_DV_Before(True) Then
				Return SavetoDocsvault("SN")
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error Then
				MsgBox(ex.ToString)
			End If
			Return False
		End Try
	End Function
#End Region

#Region "Check Out"
	Public Function CheckOutToEdit() As Boolean
		Try
			If check_DV_Before(True) Then
				Dim strDvFilePath, strReturnval As String
				' Chooses the value and path sent with the request: "0" and an empty path when
				' nothing is open or the file is already checked out; the ArrOpenDocument entry
				' and full path when the file sits under the temp vault folder or blnOpenforview
				' is set; otherwise the entry when one exists, else "0".
				If Application.Presentations.Count = 0 Then
					strReturnval = "0"
					strDvFilePath = ""
				ElseIf ArrCheckOutDocument.ContainsKey(Application.ActivePresentation.FullName) Then
					strReturnval = "0"
					strDvFilePath = ""
				ElseIf (Application.ActivePresentation.FullName.ToString.Contains(Path.GetTempPath & "Docsvault")) OrElse blnOpenforview Then
					strReturnval = ArrOpenDocument(Application.ActivePresentation.FullName)
					strDvFilePath = Application.ActivePresentation.FullName
				Else
					If ArrOpenDocument(Application.ActivePresentation.FullName) Is Nothing = True Then
						strReturnval = "0"
						strDvFilePath = ""
					Else
						strReturnval = ArrOpenDocument(Application.ActivePresentation.FullName)
						strDvFilePath = Application.ActivePresentation.FullName
					End If
				End If
				Dim arrStartup(0) As String
				DVImport.MainModule.Main(arrStartup)
				Dim objClsipcCheckout As New DVImport.clsIPC
				' The second field is always the literal text shown; the request carries the
				' version, the chosen value and the path.
				objClsipcCheckout.MessageParse("ADCO?Check out File Path?" & appVersion & "?" & strReturnval & "?" & strDvFilePath & "?DOCSVAULT_TO_POWERPOINT")
				Dim strIpcReturnMessage = objClsipcCheckout.ReturnMessageIPC
				Dim objClsRecvipcCheckout As New clsReceiveIPC
				objClsRecvipcCheckout.ReceiveIPCMessage(strIpcReturnMessage)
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
#End Region

#Region "View File"
	Public Function ViewFile() As Boolean
		Try
			If check_DV_Before(True) Then
				Dim arrStartup(0) As String
				DVImport.MainModule.Main(arrStartup)
				Dim objClsipcViewfile As New DVImport.clsIPC
				' A view request carries only the host version besides the fixed fields.
				objClsipcViewfile.MessageParse("ADVF?View File Path?" & appVersion & "?" & "DOCSVAULT_TO_POWERPOINT")
				Dim strIpcReturnMessage = objClsipcViewfile.ReturnMessageIPC
				Dim objClsRecvipcViewFile As New clsReceiveIPC
				objClsRecvipcViewFile.ReceiveIPCMessage(strIpcReturnMessage)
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
#End Region

#Region "Presentation Open"
	Private Sub Application_PresentationOpen(ByVal Pres As Presentation) Handles Application.PresentationOpen
		Dim strDocPath As String = Pres.FullName
		Try
			' Passes False where the ribbon actions pass True; when the check fails, opening is
			' not tracked at all.
			If check_DV_Before(False) = False Then Exit Sub
			If strDocPath <> "" Then
				' A non-Nothing result marks the file as checked out; its path is recorded so the
				' close and activate handlers treat it as checked out.
				Dim strattachmentpath As String = FindXMlText(strDocPath)
				If strattachmentpath IsNot Nothing Then
					AddHashTableData(ArrCheckOutDocument, strDocPath, strattachmentpath)
					Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = True
					Globals.Ribbons.RibbonCtrl.btnSave.Enabled = False
					Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = True
					Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = True
				Else
					' Only the first presentation opened that is not a checkout is recorded.
					' This value is kept in the shared module.
					If dvfilenamepath = String.Empty Then
						dvfilenamepath = strDocPath
					End If
					' When a view-file value is found, the path is recorded in the import module's
					' open-document table, which requires Main to have run first.
					Dim strfilePath As String = FindViewFileXmlValue(strDocPath)
					If strfilePath IsNot Nothing Then
						Dim arrStartup(0) As String
						DVImport.MainModule.Main(arrStartup)
						AddHashTableData(DVImport.MainModule.HashOpenDocuments, strDocPath, strfilePath)
					End If

					' Files that are not checked out allow only plain save.
					Globals.Ribbons.RibbonCtrl.btnCheckin.Enabled = False
					Globals.Ribbons.RibbonCtrl.btnSave.Enabled = True
					Globals.Ribbons.RibbonCtrl.btnUndochkout.Enabled = False
					Globals.Ribbons.RibbonCtrl.btnSaveasNew.Enabled = False
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub
#End Region

End Class
