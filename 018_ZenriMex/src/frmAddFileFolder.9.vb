' Runs an AI capture over PDF files away from the UI thread and stores the returned datasets,
' keyed by file path, in the shared dsAICap dictionary and in PropProf. GetAIData takes a whole
' file list and returns a Boolean for success. The button handler captures only the focused tree
' node, after checking the timestamp, the tool status in SERVERSETTINGS and the profile's capture
' settings. It then reloads the profile and copies its values into the form fields.
' AICaptureException messages are shown to the user, and other errors are logged.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Math
Imports System.Threading
Imports DevExpress.Utils
Imports DevExpress.Utils.VisualEffects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Drawing
Imports DevExpress.Data
Imports DevExpress.Pdf
Imports Microsoft.Win32
Imports MelranexBL
Imports DVCommon


Partial Public Class frmAddFileFolder
	Inherits DevExpress.XtraEditors.XtraForm


	''' <summary>
	''' Returns True only when the capture and both updates finish; on any exception it returns
	''' False after showing the AICaptureException message or logging the error, and also displaying
	''' it when show_error is set.
	''' </summary>
	Private Async Function GetAIData(ByVal filelist As ArrayList, ByVal Optional token As CancellationToken = Nothing) As Task(Of Boolean)
		Dim blnresult As Boolean = False
		Try
			Dim objAICapture As New AICapturePrompt.AICapturePrompt(MainModule.connectionString, MainModule.strUserId)
			' Task.Run keeps the capture off the UI thread, and the await resumes on the form's
			' context, so the loop below can update form state.
			Dim _result = Await Task.Run(Async Function()
											 Dim _data As Dictionary(Of String, DataSet) = objAICapture.RunAICaptureCore(objAICapture.GetFilePathDictionary(filelist))
											 Return _data
										 End Function)
			For Each dic As KeyValuePair(Of String, DataSet) In _result
				' The indexer adds new paths and overwrites existing ones, so capturing the same
				' file again replaces its earlier dataset.
				dsAICap(dic.Key) = dic.Value
			Next
			PropProf.setAICaptureData(filelist, _result)
			blnresult = True
		Catch aiex As AICaptureException
			DevExpress.XtraEditors.XtraMessageBox.Show(aiex.Message, Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error = True Then
				MsgBox(ex.ToString)
			End If
		End Try

		Return blnresult
	End Function
	Private Async Sub PropProf_btnAICapture_clicked(profileId As String) Handles PropProf.btnAICapture_clicked
		Try
			Using objAISettings As New AICaptureSettings
				' A failed timestamp check stops the click before any database or capture work.
				If objAISettings.CheckAITimeStamp() = False Then
					DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI8"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				End If
			End Using

			' The status value is stored encrypted; only INTRIAL and ACTIVE go on to capture, four
			' known states exit with their own messages, and any other value exits silently.
			Dim strAactivation As String = Global.DVCommon.ModMain.DecryptString(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='AITOOLSTATUS'"))
			Select Case strAactivation
				Case "INSTALLED"
					DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI1"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				Case "TRIALEXPIRED"
					DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI2"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				Case "EXCEEDED"
					DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI3"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				Case "CANCELLED"
					DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI4"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Exit Sub
				Case "INTRIAL", "ACTIVE"
				Case Else
					Exit Sub
			End Select

			Dim filestoProcess As New ArrayList
			Dim objDS As DataSet
			Using objCaptureSettings As New AICaptureSettings
				objDS = objCaptureSettings.GetAICaptureSettings(PropProf.ProfileId)
			End Using
			' An empty settings table means the profile has no capture configuration, so AI5 is
			' shown and nothing runs.
			If objDS.Tables(0).Rows.Count > 0 Then
				' Only FF or DF nodes qualify; for any other node the list stays empty and capture
				' is skipped without a message.
				If trvAdd.FocusedNode("FILEFOLDER").ToString = "FF" Or trvAdd.FocusedNode("FILEFOLDER").ToString = "DF" Then
					' The comparison is case-insensitive through ToUpper, so "scan.pdf" becomes
					' "SCAN.PDF" and passes.
					If trvAdd.FocusedNode("PATH").ToString.ToUpper(Cl_En).EndsWith(".PDF") Then
						FilesToProcess.Add(trvAdd.FocusedNode("PATH").ToString)
					Else
						DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI6"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
						Exit Sub
					End If
				End If

			Else
				DevExpress.XtraEditors.XtraMessageBox.Show(Message("AI5"), Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If

			If FilesToProcess.Count > 0 Then
				Try
					Me.Invoke(ShowPanel, New Object() {1})
					' A new token source is stored in the cts field for each click, and the same
					' one goes to both capture steps.
					cts = New System.Threading.CancellationTokenSource
					Dim objAICapture As New AICapturePrompt.AICapturePrompt(MainModule.connectionString, MainModule.strUserId)
					Dim result = Await Task.Run(Async Function() As Task(Of Dictionary(Of String, DataSet))
													Dim filemaplist As Dictionary(Of String, String) = objAICapture.GetFilePathDictionary(FilesToProcess, cts)
													Dim _result As Dictionary(Of String, DataSet) = objAICapture.RunAICaptureCore(filemaplist, cts)
													Return _result
												End Function)
					Dim strFile As String = trvAdd.FocusedNode("PATH").ToString()
					' --> add result to global DS object (dsAICap).
					If result.ContainsKey(strFile) Then
						If dsAICap.ContainsKey(strFile) = True Then
							dsAICap(strFile) = result(strFile)
						Else
							dsAICap.Add(strFile, result(strFile))
						End If

						PropProf.setAICaptureData(FilesToProcess, result)
						' The flag is raised around the reload so profile-change handling does not
						' run while PropProf is refilled.
						blnDoNotFireProfileChng = True
						PropProf.getFileDetailsprofiledata(trvAdd.FocusedNode("PATH"))
						blnDoNotFireProfileChng = False
						FillWF()
						Dim iIndex As Short
						'profile changed event

						txtDesc.Text = PropProf.Desc
						lkupSection.EditValue = PropProf.Sectionid
						txtNotes.Text = PropProf.Notes
						txtFilename.Text = PropProf.FileName
						cmbIcon.EditValue = CInt(PropProf.FlagID)
						If PropProf.FolderNamePath <> "" Then
							cmdPath.Text = PropProf.FolderNamePath
							cmdPath.ToolTip = PropProf.FolderNamePath
							cmdPath.Tag = PropProf.FolderPath
						End If
						' Finds the item whose Value equals the flag ID so that SelectedIndex
						' agrees with EditValue; if none matches, SelectedIndex is not changed.
						For iIndex = 0 To cmbIcon.Properties.Items.Count - 1
							If cmbIcon.EditValue = cmbIcon.Properties.Items(iIndex).Value Then
								cmbIcon.SelectedIndex = iIndex
								Exit For
							End If
						Next

						lkupWF.EditValue = PropProf.WFID
						SETLOCKED_FILENAMEDESCNOTE()
					End If
				Catch aiex As AICaptureException
					DevExpress.XtraEditors.XtraMessageBox.Show(aiex.Message, Global.DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
				Catch ex As Exception
					WriteLogError(LogLocation.Client, ex)
				Finally
					' The panel shown with 1 above is hidden here whether the capture succeeds or
					' fails.
					Me.ShowPanelVisible(0)
				End Try
			End If
		Catch ex As Exception
			WriteLogError(LogLocation.Client, ex)
		Finally
			Me.ShowPanelVisible(0)
		End Try
	End Sub
End Class
