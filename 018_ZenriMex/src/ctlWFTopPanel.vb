' Lets the user choose between showing all records and filtering by one workflow, and reports the
' choice to its host through two events. FillWF binds the workflow list to the lookup and restores
' a saved default: its first character picks the mode, and the rest is the workflow id. The radio
' group and lookup handlers raise events as the selection changes, and each method logs exceptions
' instead of propagating them.
Imports MelranexBL
Imports DVCommon

Public Class ctlWFTopPanel
  Public Event WFValueChanged(ByVal wfid As String)
  Public Event ShowAllRecords()
  Private Sub rdShowOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdShowOption.SelectedIndexChanged
    Try
      ' Index 0 means all records, so the lookup is disabled. Any other index re-raises the
      ' current workflow, if one is chosen.
      If rdShowOption.SelectedIndex = 0 Then
        lkupWF.Enabled = False
        RaiseEvent ShowAllRecords()
      Else
        lkupWF.Enabled = True
        If Not lkupWF.EditValue Is Nothing Then
          RaiseEvent WFValueChanged(lkupWF.EditValue)
        End If
      End If


    Catch ex As Exception
      WriteLogError(ModMain.LogLocation.Controls, ex)
    End Try
  End Sub

  Public Sub FillWF()
    Try
      Dim objWF As New MelranexWorkflow.Workflow
      Dim dt As DataTable = objWF.GetWorkflowData(DataFillFormat.Dataset)
      lkupWF.Properties.DataSource = dt
      lkupWF.Properties.PopulateColumns()
      lkupWF.Properties.DisplayMember = "WFNAME"
      lkupWF.Properties.ValueMember = "WFID"
      lkupWF.Properties.Columns("WFID").Visible = False
      lkupWF.Properties.ShowHeader = False

      Dim strTagValue As String = objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.UserDefault_WorkflowAll_WorkflowId, Nothing)
      ' A saved value such as "112" selects filter mode, and Substring(1) yields workflow id "12".
      If strTagValue.StartsWith("0") Then
        rdShowOption.SelectedIndex = 0
      Else
        rdShowOption.SelectedIndex = 1
        If dt.Rows.Count > 0 Then
          lkupWF.EditValue = strTagValue.Substring(1)
          RaiseEvent WFValueChanged(lkupWF.EditValue)
        End If
      End If

      dt.Dispose()
      objWF.Dispose()

    Catch ex As Exception
      WriteLogError(ModMain.LogLocation.Controls, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Forwards each new selection's WFID value member to the host.
  ''' </summary>
  Private Sub lkupWF_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupWF.EditValueChanged
    Try
      RaiseEvent WFValueChanged(lkupWF.EditValue)

    Catch ex As Exception
      WriteLogError(ModMain.LogLocation.Controls, ex)
    End Try
  End Sub
End Class
