' Adds to the search form a routine that turns off the main window's menu bars and toolbar buttons
' through objMain. Any error is logged and swallowed, so a search never fails because of it.
Imports DVCommon

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Turns off the menu bars and toolbar buttons on objMain while a search runs; the menu bars
    ''' come back with the search commands when the search window closes (enable_disableonsearch).
    ''' </summary>
    Private Sub SearchMenuDisable()
        Try
            ' _Enable is fixed at False, so every assignment below disables its control and the If
            ' block always runs; setting it to True would enable them all except tbtnSaveSearch.
            Dim _Enable As Boolean = False
            objMain.barFile.Enabled = _Enable
            objMain.barEdit.Enabled = _Enable
            objMain.barView.Enabled = _Enable
            objMain.barTool.Enabled = _Enable
            objMain.barHelp.Enabled = _Enable

            If _Enable = False Then
                objMain.tbtnNewTask.Enabled = _Enable
                objMain.tbtnEditTask.Enabled = _Enable
                objMain.tbtnDeleteTask.Enabled = _Enable
                objMain.tbtnPriority.Enabled = _Enable
                objMain.tbtnPriority.Enabled = _Enable
                objMain.tbtnMarkDone.Enabled = _Enable
                objMain.tbtnFileTask.Enabled = _Enable

                objMain.tbtnNew.Enabled = _Enable
                objMain.tbtnImport.Enabled = _Enable
                objMain.tbtnScan.Enabled = _Enable

                objMain.tbtnCut.Enabled = _Enable
                objMain.tbtnCopy.Enabled = _Enable
                objMain.tbtnPaste.Enabled = _Enable
                objMain.tbtnDelete.Enabled = _Enable

                objMain.tbtnthumbnails.Enabled = _Enable
                objMain.tbtnSaveSearch.Enabled = _Enable
            End If
            ' tbtnSaveSearch is forced off here whatever _Enable holds.
            objMain.tbtnSaveSearch.Enabled = False
            objMain.tbtnRecycleBin.Enabled = _Enable
            objMain.tbtnTask.Enabled = _Enable
            objMain.tbtnLogout.Enabled = _Enable
            objMain.tbtnExplorer.Enabled = _Enable

        Catch ex As Exception
            ' The exception is not rethrown, so a failure midway leaves the earlier controls
            ' disabled and the later ones unchanged; the message box appears only when show_error
            ' is set.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
