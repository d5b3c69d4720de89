' Adds two members to the main form. FillWorkflowBottomTab takes the focused workflow row of a
' grid and does four things: it loads that instance into an embedded process form, sets the
' priority and take-ownership buttons from database lookups, narrows those buttons by the selected
' explorer node, and passes the instance's documents to the viewer. SetDynamicFonts sizes the
' detail labels, the task group caption and the viewers from scaleFactor. Both methods log any
' exception instead of raising it.
Imports MelranexBL
Imports MelranexBL.MelranexWorkflow
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon.ModMain

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub FillWorkflowBottomTab(ByVal gv As GridView)
        Dim objWF As WFInstance = Nothing
        Try
            ' With no grid there is nothing to show, so the viewers are put into their no-preview
            ' state and the method returns, leaving Bar1 as it is.
            If gv Is Nothing Then
                If DvDocViewer.Visible Then
                    DvDocViewer.SetNoPreview(False)
                End If
                If DvPDFViewer1.IsShowingNoPreview = False Then
                    DvPDFViewer1.setnopreview(True)
                End If
                Exit Sub
            End If
            If gv.RowCount = 0 Then
                If DvDocViewer.Visible Then
                    DvDocViewer.SetNoPreview(False)
                End If
                If DvPDFViewer1.IsShowingNoPreview = False Then
                    DvPDFViewer1.setnopreview(True)
                End If
                Bar1.Visible = False
                Exit Sub
            End If
            Bar1.Visible = True
            ' The instance is built from the INSTANCEID cell of the focused row and is disposed on
            ' both the normal path and the error path.
            objWF = New WFInstance(gv.GetFocusedRowCellValue("INSTANCEID"))
            ' The embedded process form is created only once and is then reloaded for each new
            ' row.
            If (frmWFPrc Is Nothing = False) Then
                frmWFPrc.LoadFromBottomPanel(objWF.InstanceID)
            Else
                frmWFPrc = New frmWFProcessEx(objWF.InstanceID, Nothing, True)
                ' TopLevel must be False before the form can be added as a child control of the
                ' panel.
                frmWFPrc.TopLevel = False
                frmWFPrc.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                pnlWorkFlow.Controls.Add(frmWFPrc)
                ' The form is placed just right of standaloneWF, whose width is fixed at 34 here.
                standaloneWF.Width = 34
                frmWFPrc.Location = New Point(standaloneWF.Width, 0)
                frmWFPrc.Height = frmWFPrc.Height - 10
                frmWFPrc.Visible = True
                frmWFPrc.Show()
            End If

            ' The PRIORITY value is compared with True. A matching value shows the image and hint
            ' that remove the priority, and any other value shows the ones that set it.
            If objDB.cmdExecuteScalar("SELECT PRIORITY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWF.InstanceID) = True Then
                tbWFPriority.ImageIndex = 110
                tbWFPriority.Hint = "Remove Priority"
            Else
                tbWFPriority.ImageIndex = 111
                tbWFPriority.Hint = "Mark as Priority"
            End If


            ' Both buttons are enabled again on every call, because an earlier row may have
            ' disabled them.
            tbWFTakeOwnerShip.Enabled = True
            tbWFPriority.Enabled = True

            Dim IsLocked As Boolean
            Dim strlock As String = objDB.cmdExecuteScalar("SELECT INSTANCELOCK FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWF.InstanceID)
            ' "-1" from the lookup is read as unlocked. Any other text goes to Convert.ToBoolean,
            ' and text it cannot parse throws into the Catch, so the documents are not shown.
            If strlock = "-1" Then
                IsLocked = False
            Else
                IsLocked = Convert.ToBoolean(strlock)
            End If

            Dim currentstep As New WFSteps(objWF.CurrentStep)
            Dim allowAutomatic As Boolean = True
            ' allowAutomatic stays True only if each transition of the current step has
            ' TRANSOCCURSWHEN 0. A step with no transitions also leaves it True.
            For Each objTrans As WFStepTransitions In currentstep.STEPTRANSITIONS
                If objTrans.TRANSOCCURSWHEN <> 0 Then '0 = automatic
                    allowAutomatic = False
                    Exit For
                End If
            Next
            ' An automatic, unlocked step keeps take-ownership enabled and jumps past the owner
            ' check to the node rules.
            If allowAutomatic = True Then
                If IsLocked = False Then
                    tbWFTakeOwnerShip.Enabled = True
                    GoTo UpdateGrid
                End If
            End If

            Dim whoLocked As String = objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=(SELECT INSTANCELOCKBY FROM WFINSTANCEMASTER WHERE INSTANCEID=" & objWF.InstanceID & ")")
            ' "-1" means no locking user was found, so it becomes an empty name.
            If whoLocked = "-1" Then
                whoLocked = ""
            End If
            ' Only the user who holds the lock, or an admin, keeps take-ownership enabled. Tag
            ' records the result as "F" or "T".
            If whoLocked <> strUserName And blnIsAdmin = False Then
                tbWFTakeOwnerShip.Tag = "F"
                tbWFTakeOwnerShip.Enabled = False
            Else
                tbWFTakeOwnerShip.Tag = "T"
                tbWFTakeOwnerShip.Enabled = True
            End If

UpdateGrid:
            ' The tag of the focused explorer node can only narrow the buttons. WFLOWATM leaves
            ' them as set, and WFLOWPBM always disables both.
            Select Case objMain.trvExplorer.FocusedNode.Tag.ToString()
                Case "WFLOWATM"

                Case "WFLOWPBM"
                    tbWFTakeOwnerShip.Enabled = False
                    tbWFPriority.Enabled = False
                Case "WFLOWMW"
                    If Not (blnIsAdmin) Then
                        ' Wrapping the manager id list in commas makes LIKE match whole ids. For
                        ' example, ids 3 and 12 become ",3,12,", which matches ",12," but not
                        ' ",1,". A count of zero or less disables both buttons for non-admins.
                        If objDB.cmdExecuteScalar("SELECT COUNT(WFIM.INSTANCEID) FROM WFINSTANCEMASTER WFIM WHERE WFIM.COMPLETED=0 AND WFIM.INSTANCEID=" & objWF.InstanceID & " AND ',' + DBO.WF_GETUSERIDS( WFIM.MANAGERS,NULL,NULL ) + ',' LIKE '%," & Replace(strUserId, "'", "''") & ",%'") <= 0 Then
                            tbWFTakeOwnerShip.Enabled = False
                            tbWFPriority.Enabled = False
                        End If
                    End If
            End Select

            ' The documents are shown before the instance is disposed, because DocIDs is read from
            ' the instance.
            ShowDocumentViewer(objWF.DocIDs)
            objWF.Dispose()
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.DBLOG, ex)
            If objWF IsNot Nothing Then
                objWF.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the UI
    ''' </summary>
    Private Sub SetDynamicFonts()
        ' The base size of 8.5 is damped at high scales. A scaleFactor of 1.5 gives 8.5*1.5*0.8 =
        ' 10.2, exactly 1.25 gives 8.5*1.25*0.9 = 9.5625, and 1.0 gives 8.5.
        Try
            Dim fontsize As Single = 8.5
            If scaleFactor > 1.25 Then
                fontsize = 8.5 * scaleFactor * 0.8
            ElseIf scaleFactor = 1.25 Then
                fontsize = 8.5 * scaleFactor * 0.9
            Else
                fontsize = 8.5 * scaleFactor
            End If
            ' Each label keeps its own font family. lblcreated, lblModifd and lblsize are bold,
            ' and the rest are italic.
            lblversion.Font = New Font(lblversion.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblOwner.Font = New Font(lblOwner.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblDigitalSign.Font = New Font(lblDigitalSign.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lbUnqID.Font = New Font(lbUnqID.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblVernote.Font = New Font(lblVernote.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblCheckout.Font = New Font(lblCheckout.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblOCRStatus.Font = New Font(lblOCRStatus.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblGeneralTabWFname.Font = New Font(lblGeneralTabWFname.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblDesc.Font = New Font(lblDesc.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblDocumentID.Font = New Font(lblDocumentID.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblFlags.Font = New Font(lblFlags.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblcreated.Font = New Font(lblcreated.Appearance.Font.FontFamily, fontsize, FontStyle.Bold)
            lblModifd.Font = New Font(lblModifd.Appearance.Font.FontFamily, fontsize, FontStyle.Bold)
            lblsize.Font = New Font(lblsize.Appearance.Font.FontFamily, fontsize, FontStyle.Bold)
            lblDispDate.Font = New Font(lblDispDate.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblTitle.Font = New Font(lblTitle.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblBasedate.Font = New Font(lblBasedate.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblRTNDuration.Font = New Font(lblRTNDuration.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblRecDesc.Font = New Font(lblRecDesc.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblHoldtype.Font = New Font(lblHoldtype.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblHoldReason.Font = New Font(lblHoldReason.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblCheckOutTo.Font = New Font(lblCheckOutTo.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)
            lblRTNVolume.Font = New Font(lblRTNVolume.Appearance.Font.FontFamily, fontsize, FontStyle.Italic)

            ' The caption uses the same rule on a base size of 10, so a scaleFactor of 1.5 gives
            ' 12.
            fontsize = 10
            If scaleFactor > 1.25 Then
                fontsize = 10 * scaleFactor * 0.8
            ElseIf scaleFactor = 1.25 Then
                fontsize = 10 * scaleFactor * 0.9
            Else
                fontsize = 10 * scaleFactor
            End If
            grpTasks.AppearanceCaption.Font = New Font(grpTasks.AppearanceCaption.Font.FontFamily, fontsize, FontStyle.Regular)
            ' Invalidate makes the group box repaint its caption in the new font.
            grpTasks.Invalidate()

            ' The note window and both viewers receive the raw scaleFactor, not the damped font
            ' size.
            DocNoteWindow.ScaleFactor = scaleFactor
            DvPDFViewer1.ScaleFactor = scaleFactor
            DvDocViewer.ScaleFactor = scaleFactor
        Catch ex As Exception
            WriteLogError(DVCommon.ModMain.LogLocation.DBLOG, ex)
        End Try
    End Sub

End Class
