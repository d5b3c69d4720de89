' Builds the workflow context menu (popWorkflow) for the rows selected in the main grid, with
' different entries for each workflow mode. GenerateWorkMenu clears the menu and then appends
' header captions, action buttons and the shared document-list, history and action-report grid
' items. Most action buttons are wired to WFItem_ItemClick and carry in their Tag a workflow id, a
' transition id or a command keyword. Enablement depends on the selection count in gvActiveView,
' on strUserId and blnIsAdmin, and on lock and manager data read from WFINSTANCEMASTER through
' objDB. WFItem and WFHeaderItem are form-level fields that always hold the item built most
' recently.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports WorkflowProcess = MelranexBL.MelranexWorkflow.Workflow
Imports WorkflowInstance = MelranexBL.MelranexWorkflow.WFInstance
Imports WorkflowSteps = MelranexBL.MelranexWorkflow.WFSteps
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' wfmode picks the layout. ProfileOrWFId is a profile id in Initiate mode, where an empty
    ''' string gives the "not available" header. In InProcess and InitiateInprocess it is parsed
    ''' with CInt as a workflow instance id.
    ''' </summary>
    Private Sub GenerateWorkMenu(ByVal wfmode As WorkflowMode, ByVal ProfileOrWFId As String)
        Try
            ' Starts False and becomes True only when initiable workflows were listed. The
            ' cancel-multiple entry therefore appears only when nothing can be initiated, which
            ' includes the empty-profile case.
            Dim blnCancelMWFAvailable As Boolean
            ' Clearing first keeps repeated calls from piling up links, since the shared grid
            ' items are added again on every call.
            popWorkflow.ItemLinks.Clear()
            Select Case wfmode

                Case WorkflowMode.Initiate
                    If ProfileOrWFId = "" Then 'when no profile info
                        WFHeaderItem = New DevExpress.XtraBars.BarHeaderItem
                        WFHeaderItem.Caption = My.Resources.WF_WFNotAvail
                        ' The Tag "DISABLED" marks an informational caption, not a command.
                        WFHeaderItem.Tag = "DISABLED"
                        popWorkflow.AddItem(WFHeaderItem)
                    Else 'when called by user
                        Dim objWFProcess As WorkflowProcess = New WorkflowProcess
                        Dim dtblAvailableWF As DataTable
                        ' Returns the workflows this profile allows the current user to start;
                        ' each row supplies WFNAME for the caption and WFID for the Tag.
                        dtblAvailableWF = objWFProcess.GetAvailableWorkflow(ProfileOrWFId, strUserId)
                        If dtblAvailableWF.Rows.Count = 0 Then
                            WFHeaderItem = New DevExpress.XtraBars.BarHeaderItem
                            WFHeaderItem.Caption = My.Resources.WF_WFNotAvail
                            WFHeaderItem.Tag = "DISABLED"
                            popWorkflow.AddItem(WFHeaderItem)
                        Else
                            Dim irow As Int16
                            For irow = 0 To dtblAvailableWF.Rows.Count - 1
                                WFItem = New DevExpress.XtraBars.BarButtonItem
                                ' A single & in a bar caption is read as a mnemonic prefix, so it
                                ' is doubled to show literally: "R&D Review" becomes "R&&D
                                ' Review".
                                WFItem.Caption = dtblAvailableWF.Rows(irow)("WFNAME").ToString.Replace("&", "&&")
                                WFItem.Tag = dtblAvailableWF.Rows(irow)("WFID").ToString
                                popWorkflow.AddItem(WFItem)
                                AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick

                            Next
                            blnCancelMWFAvailable = True
                        End If
                        objWFProcess.Dispose()
                    End If
                    ' The cancel-multiple button (Tag CANCELMWF) is enabled only for a multi-row
                    ' selection: 3 selected rows enable it, 1 row disables it.
                    If blnCancelMWFAvailable = False Then
                        WFItem = New DevExpress.XtraBars.BarButtonItem
                        WFItem.Caption = My.Resources.WF_cancelWf
                        WFItem.Tag = "CANCELMWF"
                        If gvActiveView.SelectedRowsCount > 1 Then
                            WFItem.Enabled = True
                        Else
                            WFItem.Enabled = False
                        End If
                        popWorkflow.AddItem(WFItem)
                        AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick
                        ' ItemLinks(Count - 1) is the link just added, so BeginGroup must follow
                        ' AddItem to draw the separator above the right entry.
                        popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True
                    End If

                    popWFDocListGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    ' The document list, history and action report show one document, so each is
                    ' disabled when more than one row is selected.
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFDocListGrid.Enabled = False
                    Else
                        popWFDocListGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFDocListGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFHistoryGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFHistoryGrid.Enabled = False
                    Else
                        popWFHistoryGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFHistoryGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFActionReportGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFActionReportGrid.Enabled = False
                    Else
                        popWFActionReportGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFActionReportGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                Case WorkflowMode.InProcess
                    ' CInt throws on a non-numeric id; that exception ends in the Catch block with
                    ' the menu only partly built.
                    Dim objWFInstance As WorkflowInstance = New WorkflowInstance(CInt(ProfileOrWFId))
                    WFHeaderItem = New DevExpress.XtraBars.BarHeaderItem
                    WFHeaderItem.Caption = String.Format(My.Resources.WF_CurWorkflow, objWFInstance.WFname_Log.Replace("&", "&&"))
                    WFHeaderItem.Tag = "DISABLED"
                    popWorkflow.AddItem(WFHeaderItem)

                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    ' The OPENSTEP button shows the instance's current step name in the WF_CurStep
                    ' format.
                    WFItem.Caption = String.Format(My.Resources.WF_CurStep, objWFInstance.CurrentStepName.Replace("&", "&&"))
                    WFItem.Tag = "OPENSTEP"
                    WFItem.Enabled = True
                    popWorkflow.AddItem(WFItem)
                    AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick

                    WFHeaderItem = New DevExpress.XtraBars.BarHeaderItem
                    WFHeaderItem.Caption = My.Resources.WF_TakeAction
                    ' A non-clickable header that labels the transition buttons below it; their
                    ' captions are indented with five spaces to sit under it.
                    WFHeaderItem.Tag = "TAKEACTION"
                    popWorkflow.AddItem(WFHeaderItem)

                    Dim objWFStep As WorkflowSteps = New WorkflowSteps(objWFInstance.CurrentStep)
                    ' One button per transition of the current step, with TRANSID as the Tag.
                    For Each objWFTransition As MelranexBL.MelranexWorkflow.WFStepTransitions In objWFStep.STEPTRANSITIONS
                        WFItem = New DevExpress.XtraBars.BarButtonItem
                        WFItem.Caption = "     " & objWFTransition.ACTIONNAME.Replace("&", "&&")
                        WFItem.Tag = objWFTransition.TRANSID
                        popWorkflow.AddItem(WFItem)
                        AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick
                    Next
                    ' Stays True only if every transition has TRANSOCCURSWHEN equal to 0, and also
                    ' when the step has no transitions; the first non-zero value sets it False.
                    Dim blnNoTrigger As Boolean = True
                    For Each objWFTransition As MelranexBL.MelranexWorkflow.WFStepTransitions In objWFStep.STEPTRANSITIONS
                        If (objWFTransition.TRANSOCCURSWHEN <> 0) Then
                            blnNoTrigger = False
                            Exit For
                        End If
                    Next

                    Dim strLock As String
                    Dim blnIsFileLocked As Boolean

                    ' A result of "-1" counts as unlocked. Any other value goes through
                    ' Convert.ToBoolean, which accepts "True" or "False" and throws on other text.
                    strLock = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)
                    If strLock = "-1" Then
                        blnIsFileLocked = False
                    Else
                        blnIsFileLocked = Convert.ToBoolean(strLock)
                    End If

                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    WFItem.Caption = My.Resources.WF_Takeownership
                    WFItem.Tag = "TAKEOWNERSHIP"
                    popWorkflow.AddItem(WFItem)
                    AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick

                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True
                    ' Take ownership is enabled only when no transition has a trigger, the
                    ' instance is unlocked and exactly one row is selected. Otherwise the button
                    ' is turned into Surrender ownership if the stored locker is the current user,
                    ' and disabled if not. This check runs even when the instance is unlocked but
                    ' several rows are selected.
                    If blnNoTrigger AndAlso Not blnIsFileLocked AndAlso gvActiveView.SelectedRowsCount = 1 Then
                        WFItem.Enabled = True
                    Else
                        Dim strLockedBy As String
                        strLockedBy = objDB.cmdExecuteScalar("SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWFInstance.InstanceID, False)
                        If strLockedBy <> "-1" AndAlso strLockedBy = strUserId Then
                            WFItem.Enabled = True
                            WFItem.Caption = My.Resources.WF_SurrenderOwnership
                            WFItem.Tag = "SURRENDEROWNERSHIP"
                        Else
                            WFItem.Enabled = False
                        End If
                    End If
                    ' The step object is disposed once its transitions and trigger flags have been
                    ' read.
                    objWFStep.Dispose()

                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    WFItem.Caption = My.Resources.WF_cancelWf
                    WFItem.Tag = "CANCELWF"
                    ' Cancel is enabled for admins, or when the instance is not completed and the
                    ' current user's id is in the manager list that DBO.WF_GETUSERIDS expands.
                    ' Commas around both the list and the id make LIKE match whole ids: list
                    ' "5,12,30" becomes ",5,12,30,", which matches user 12 but not user 1. Single
                    ' quotes in the id are doubled for the SQL literal. Or does not short-circuit,
                    ' so the count query runs for admins as well.
                    If (blnIsAdmin = True Or objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & CInt(ProfileOrWFId) & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'", False) > 0) Then
                        WFItem.Enabled = True
                    Else
                        WFItem.Enabled = False
                    End If
                    popWorkflow.AddItem(WFItem)
                    AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick

                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    ' Delegate is added with no enablement condition and is always clickable here.
                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    WFItem.Caption = My.Resources.WF_Delegate
                    WFItem.Tag = "DELEGATE"
                    popWorkflow.AddItem(WFItem)
                    AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick

                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFDocListGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFDocListGrid.Enabled = False
                    Else
                        popWFDocListGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFDocListGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFHistoryGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFHistoryGrid.Enabled = False
                    Else
                        popWFHistoryGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFHistoryGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFActionReportGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFActionReportGrid.Enabled = False
                    Else
                        popWFActionReportGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFActionReportGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    ' The instance object is disposed only after all entries that read its name,
                    ' step and id have been built.
                    objWFInstance.Dispose()

                ' A lighter layout for this mode: the workflow name appears as a disabled button
                ' with no handler, then an unconditional cancel entry and the three grid items.
                Case WorkflowMode.InitiateInprocess
                    Dim objWFInstance As WorkflowInstance = New WorkflowInstance(CInt(ProfileOrWFId))

                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    WFItem.Caption = String.Format(My.Resources.WF_CurWorkflow, objWFInstance.WFname_Log.Replace("&", "&&"))
                    WFItem.Tag = "DISABLED"
                    WFItem.Enabled = False
                    popWorkflow.AddItem(WFItem)

                    WFItem = New DevExpress.XtraBars.BarButtonItem
                    WFItem.Caption = My.Resources.WF_cancelWf
                    WFItem.Tag = "CANCELWF"
                    popWorkflow.AddItem(WFItem)
                    AddHandler WFItem.ItemClick, AddressOf WFItem_ItemClick
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFDocListGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFDocListGrid.Enabled = False
                    Else
                        popWFDocListGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFDocListGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFHistoryGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFHistoryGrid.Enabled = False
                    Else
                        popWFHistoryGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFHistoryGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True

                    popWFActionReportGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    If gvActiveView.SelectedRowsCount > 1 Then
                        popWFActionReportGrid.Enabled = False
                    Else
                        popWFActionReportGrid.Enabled = True
                    End If
                    popWorkflow.AddItem(popWFActionReportGrid)
                    popWorkflow.ItemLinks(popWorkflow.ItemLinks.Count - 1).BeginGroup = True


                    objWFInstance.Dispose()

                ' An invalid instance gets only the document list and history items, both disabled
                ' and with no action report. The user is warned, then mnuRefresh_ItemClick is
                ' called with Nothing for both arguments to reload the view.
                Case WorkflowMode.InvalidProcess
                    popWFDocListGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    popWFDocListGrid.Enabled = False
                    popWorkflow.AddItem(popWFDocListGrid)

                    popWFHistoryGrid.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                    popWFHistoryGrid.Enabled = False
                    popWorkflow.AddItem(popWFHistoryGrid)

                    XtraMessageBox.Show(Message("W23"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    mnuRefresh_ItemClick(Nothing, Nothing)


            End Select


        Catch ex As Exception
            ' Any failure, such as a failed conversion or query, is logged on the client. The
            ' history grid item is then appended so the menu still has an entry.
            WriteLogError(LogLocation.Client, ex)
            popWorkflow.AddItem(popWFHistoryGrid)
        End Try
    End Sub


End Class
