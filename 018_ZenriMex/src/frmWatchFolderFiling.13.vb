' Runs AI index capture on the selected watch-folder grid rows and hands the results to the
' profile property panel. The button handler gathers file paths from rows tagged "c" and checks
' the AI timestamp and the decrypted tool status from server settings. Only for trial or active
' status does it show the panel, await GetAIData with a new cancellation source, and then refresh
' values. GetAIData runs the capture off the UI thread and trims each result key and each list
' entry to the text after "\WF\", so the two match when passed to ProfPropWF.setAICaptureData.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraGrid.Views.Base
Imports DVAttachment
Imports DVCommon
Imports MelranexBL
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.ButtonsPanelControl



Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Returns True on success. After a caught exception it shows or logs the error and ends
    ''' without a Return, so the task yields the default False.
    ''' </summary>
    Private Async Function GetAIData(filelist As ArrayList, Optional token As Threading.CancellationToken = Nothing) As Task(Of Boolean)
        Try
            Dim objAICapture As AICapturePrompt.AICapturePrompt = New AICapturePrompt.AICapturePrompt(MainModule.connectionString, MainModule.strUserId)

            Dim ds
            ' Task.Run keeps the capture call off the UI thread. ds is late-bound, so the loop
            ' below assumes it enumerates KeyValuePair(Of String, DataSet) items.
            ds = Await Task.Run(Function() objAICapture.RunProfileIndexCapture(ProfPropWF.ProfileId, ProfPropWF.lkpProfile.Text, filelist, MainModule.strUserId, token))

            Dim dicTemp As Dictionary(Of String, DataSet) = New Dictionary(Of String, DataSet)()

            For Each item As KeyValuePair(Of String, DataSet) In ds
                Dim filekey As String = item.Key
                If item.Key.ToString().Contains("\WF\") Then
                    ' For example, "C:\Data\WF\sub\a.pdf" becomes "sub\a.pdf". Only the first
                    ' "\WF\" counts, and if nothing follows it the full key is kept.
                    Dim filepath_temp As String = item.Key.Substring(item.Key.IndexOf("\WF\") + 4)
                    If filepath_temp <> "" Then
                        filekey = filepath_temp
                    End If
                End If
                ' Add throws on duplicate keys, such as two paths with the same text after "\WF\".
                ' That exception is handled by the generic catch.
                dicTemp.Add(filekey, item.Value)
            Next

            ' The caller's list is changed in place, so the handler's listFilepath also holds the
            ' shortened paths afterwards.
            For i As Integer = 0 To filelist.Count - 1
                If filelist(i).ToString().Contains("\WF\") Then
                    Dim filepath_temp As String = filelist(i).substring(filelist(i).indexof("\WF\") + 4)
                    If filepath_temp <> "" Then
                        filelist(i) = filepath_temp
                    End If
                End If
            Next

            ProfPropWF.setAICaptureData(filelist, dicTemp)
            Return True

        Catch ex As AICaptureException
            XtraMessageBox.Show(ex.Message, DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As System.Exception
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Private Async Sub PropProf_btnAICapture_clicked(profileId As String) Handles ProfPropWF.btnAICapture_clicked
        Try
            Dim listFilepath As ArrayList = New ArrayList()

            Dim selectedRows As Array = gvFiledata.GetSelectedRows()
            Dim filepath As String

            For i = 0 To selectedRows.Length - 1
                Dim TAG = gvFiledata.GetRowCellValue(selectedRows(i), "TAG").ToString()
                ' Only rows whose TAG is "c" are sent. An empty path from GetFileForAI is skipped.
                If TAG = "c" Then
                    filepath = GetFileForAI(selectedRows(i))
                    If filepath <> "" Then
                        listFilepath.Add(filepath)
                    End If
                End If
            Next

            If (listFilepath.Count > 0) Then

                Dim aitoolStatus As String
                Using AICaptureSettings As MelranexBL.AICaptureSettings = New MelranexBL.AICaptureSettings
                    ' A failed timestamp check stops here, before the server status is read.
                    If AICaptureSettings.CheckAITimeStamp() = False Then
                        XtraMessageBox.Show(MainModule.Message("AI8"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return
                    End If
                End Using

                Dim serverSetting As String = MainModule.objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='AITOOLSTATUS'", False)
                aitoolStatus = DVCommon.ModMain.DecryptString(serverSetting, "", False)
                ' INSTALLED, TRIALEXPIRED, EXCEEDED and CANCELLED each show their own message and
                ' go no further. Any unlisted value does nothing.
                Select Case aitoolStatus
                    Case "INSTALLED"
                        XtraMessageBox.Show(MainModule.Message("AI1"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case "TRIALEXPIRED"
                        XtraMessageBox.Show(MainModule.Message("AI2"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case "EXCEEDED"
                        XtraMessageBox.Show(MainModule.Message("AI3"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case "CANCELLED"
                        XtraMessageBox.Show(MainModule.Message("AI4"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Case "INTRIAL", "ACTIVE"

                        Invoke(ShowPanel, 1)

                        ' A new source is made for each run and stored in the form field cts,
                        ' replacing any earlier one.
                        cts = New Threading.CancellationTokenSource()
                        ' The Boolean result is ignored, so the update steps below run even when
                        ' GetAIData failed.
                        Await GetAIData(listFilepath, cts.Token)

                        DVCommon.ModMain.WriteLog("AI Data fetched")
                        Me.updateValuesAfterAICap()
                        DVCommon.ModMain.WriteLog("AI Data updated")
                        ShowPanelVisible(0)
                End Select
            End If
        Catch ex As System.Exception
            ' Catches failures of the settings query, decryption and grid reads. Errors inside
            ' GetAIData are handled there.
            DVCommon.ModMain.WriteLog(ex.ToString())
            If DVCommon.ModMain.show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
