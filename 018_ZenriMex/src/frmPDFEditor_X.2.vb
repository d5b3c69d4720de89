' Handles two jobs for the PDF editor form: registering the PDFXEdit events it listens for, and
' tearing down cleanly when the form closes. On close, the path depends on strmode. In EDIT mode
' the document is saved and then checked in, or the checkout is undone; the panel layout and
' window geometry are also persisted. In NEW, Compare and OpenDoc modes the user is asked whether
' to save, and the document is closed. Both paths share PreviewSize, blnCheckIn and
' fCustomInitSDK, and the SDK instance is shut down last.
Imports MelranexBL.MelranexUserSettings
Imports PDFXEdit
Imports MelranexBL
Imports System.IO
Imports System.Threading
Imports DevExpress.Docs
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmPDFEditor_X
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Reads and writes the _IsOpenFromExplorer field with no other logic.
    ''' </summary>
    Property IsOpenFromExplorer As Boolean
        Get
            Return _IsOpenFromExplorer
        End Get
        Set(value As Boolean)
            _IsOpenFromExplorer = value
        End Set
    End Property
    ''' <summary>
    ''' Str2ID turns each event name into a numeric ID, and EnableEventListening2 subscribes the
    ''' control to it. The IDs are kept in form fields so incoming events can be matched by number.
    ''' If any call throws, the registrations after it are skipped and the error is only logged.
    ''' </summary>
    Private Sub RegisterPdfEditorEvents()
        Try
            eventIdActiveDocBeforeClose = CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Str2ID("e.document.beforeClose", True)
            pdfctrl.EnableEventListening2(eventIdActiveDocBeforeClose, True)

            evendidaskforsavedest = CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Str2ID("e.document.beforeSave", True)
            pdfctrl.EnableEventListening2(evendidaskforsavedest, True)

            eventidAfterSave = CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Str2ID("e.document.afterSave", True)
            pdfctrl.EnableEventListening2(eventidAfterSave, True)

            ' These two names are passed to Str2ID with False, unlike the three document events
            ' above, which pass True.
            eventbeginPropDialog = CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Str2ID("e.beginPropDialog", False)
            pdfctrl.EnableEventListening2(eventbeginPropDialog, True)

            eventbeforeShowContextMenu = CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Str2ID("e.beforeShowContextMenu", False)
            pdfctrl.EnableEventListening2(eventbeforeShowContextMenu, True)

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Points the shared frmobjpdfeditor reference at whichever editor window was activated most
    ''' recently.
    ''' </summary>
    Private Sub frmPDFEditor_X_Activated(sender As Object, e As System.EventArgs)
        frmobjpdfeditor = Me
    End Sub
    Private Sub frmPDFEditor_X_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            Dim imximized As Integer

            If strmode = "EDIT" Then
                Try
                    ' blnCheckIn is set on the undo-checkout path below just before Me.Close is
                    ' called again. Returning here keeps that second FormClosing pass from
                    ' repeating the check-in work.
                    If blnCheckIn Then
                        e.Cancel = False
                        Return
                    End If

                    ' Saving the page layout mode is best effort. Any exception, for example from
                    ' a missing active view, is swallowed.
                    Try
                        If pdfctrl.Doc IsNot Nothing Then
                            Dim vewwpagesLayoutmgr As PDFXEdit.IPXV_PagesLayoutManager
                            vewwpagesLayoutmgr = pdfctrl.Doc.ActiveView.PagesView.Layout
                            objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.UserPDFEditorLayoutMode, vewwpagesLayoutmgr.LayoutMode)
                        End If

                    Catch ex As Exception

                    End Try

                    If chmode = frmPDFEditor_X.CheckoutMode.EditInMelranex Then
                        ' The file name taken from strFullParentIDPath is the key used for the
                        ' database queries and the editor table. Because And is used rather than
                        ' AndAlso, IsSignRequest is always evaluated.
                        If Not pdfctrl.Doc Is Nothing And Not IsSignRequest(IO.Path.GetFileName(strFullParentIDPath)) Then
                            If pdfctrl.Doc.Modified = True Then
                                SaveDocumentToDB(Path.GetFileName(strFullParentIDPath))
                            End If
                            Dim Undoch As Boolean = False
                            ' Single quotes in the file ID are doubled so the ID can be embedded
                            ' in the SQL string literal.
                            Dim ModifiedInCheckout As Date = objDB.cmdExecuteScalar("SELECT MODIFIED FROM CHECKOUTFILELIST WHERE FILEID='" & Replace(IO.Path.GetFileName(strFullParentIDPath), "'", "''") & "'", True)
                            Dim ModifiedInMainTable As Date = objDB.cmdExecuteScalar("SELECT FILEMODIFIEDDATE FROM CONTAINER WHERE FILEID='" & Replace(IO.Path.GetFileName(strFullParentIDPath), "'", "''") & "'", True)
                            ' Comparing against Nothing tests for the default Date value, so a
                            ' missing timestamp on either side skips the comparison and leads to a
                            ' normal check-in.
                            If ModifiedInCheckout <> Nothing AndAlso ModifiedInMainTable <> Nothing Then
                                ' Both times are formatted to hundredths of a second before
                                ' comparing. For example, .123 and .128 seconds both become ".12"
                                ' and count as equal. Equal timestamps mean nothing changed since
                                ' checkout, so the checkout is undone instead of checked in.
                                If Format(ModifiedInCheckout, "MM-dd-yyyy h:mm:ss.ff tt").ToString = Format(ModifiedInMainTable, "MM-dd-yyyy h:mm:ss.ff tt").ToString Then
                                    UndoCheckout(True)
                                    Undoch = True
                                    blnCheckIn = True
                                    ' Closing again raises FormClosing a second time, and that
                                    ' pass returns early because blnCheckIn is now True.
                                    Me.Close()
                                End If
                            End If
                            If Undoch = False Then
                                CheckInDocument(IO.Path.GetFileName(strFullParentIDPath))
                            End If
                        End If
                    Else
                        ' Any mode other than EditInMelranex writes a modified document straight
                        ' to strfladrs, then checks in with Checkin(True). DoEvents lets pending
                        ' UI messages run around the check-in.
                        If Not pdfctrl.Doc Is Nothing And Not IsSignRequest(IO.Path.GetFileName(strFullParentIDPath)) Then
                            If pdfctrl.Doc.Modified = True Then
                                pdfctrl.Doc.CoreDoc.WriteToFile(strfladrs, Nothing, 0)
                            End If
                            Application.DoEvents()
                            Checkin(True)
                            Application.DoEvents()
                        End If
                    End If
                    ' The right-panel state is stored together with the visibility of the profile,
                    ' notes and description panels. In the AutoHide case the dock panel is made
                    ' Visible before the settings are saved.
                    If dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                        objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.RecentlyUsedTool, New UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = UserSettings.PanelShowHide.Hidden, .ShowProfile = IIf(Me.ProfileWindow.Visible, "True", "False"), .ShowDocumentNotes = IIf(Me.DocNotesWindow.Visible, "True", "False"), .ShowDescription = IIf(Me.grpDesc.Visible, "True", "False")})
                    ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                        dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                        objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.RecentlyUsedTool, New UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = UserSettings.PanelShowHide.AutoHide, .ShowProfile = IIf(Me.ProfileWindow.Visible, "True", "False"), .ShowDocumentNotes = IIf(Me.DocNotesWindow.Visible, "True", "False"), .ShowDescription = IIf(Me.grpDesc.Visible, "True", "False")})
                    ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                        objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.RecentlyUsedTool, New UserSettings.PanelWindowCollection With {.ViewerRightPanelVisibility = UserSettings.PanelShowHide.VisibleAuto, .ShowProfile = IIf(Me.ProfileWindow.Visible, "True", "False"), .ShowDocumentNotes = IIf(Me.DocNotesWindow.Visible, "True", "False"), .ShowDescription = IIf(Me.grpDesc.Visible, "True", "False")})
                    End If
                    ' The geometry string has the form "width,height,x,y,maximized". For example,
                    ' a 1024x768 window at (100,50) that is not maximized gives
                    ' "1024,768,100,50,0".
                    If Me.WindowState = FormWindowState.Maximized Then
                        imximized = 1
                    Else
                        imximized = 0
                    End If
                    ' A minimized window leaves the stored size untouched, so a minimized-state
                    ' geometry is never saved.
                    If Me.WindowState <> FormWindowState.Minimized Then
                        If imximized = 1 Then
                            PreviewSize = PreviewSize.Split(",")(0).ToString & "," & PreviewSize.Split(",")(1).ToString & "," & PreviewSize.Split(",")(2).ToString & "," & PreviewSize.Split(",")(3).ToString & "," & imximized
                            PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & imximized
                        Else
                            PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & imximized
                        End If
                        objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.PreviewWindowSize, PreviewSize)
                    End If

                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If show_error Then
                        MessageBox.Show(ex.ToString)
                    End If
                Finally
                    ' The Finally block always drops this file from the open-editor table, even if
                    ' check-in failed. It refreshes the tab page only when the focused tree node's
                    ' last path segment matches the file's folder name or is "WFLOWATM".
                    hstfrmPdfEditor.Remove(Path.GetFileName(strFullParentIDPath))
                    If objMain.trvExplorer.FocusedNode IsNot Nothing Then
                        If Path.GetFileName(CStr(objMain.trvExplorer.FocusedNode("PATH"))) = Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)) Or Path.GetFileName(CStr(objMain.trvExplorer.FocusedNode("PATH"))) = "WFLOWATM" Then
                            objMain.FillTabPage()
                        End If
                    End If
                    EditHashTable(Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)), True)
                End Try
            End If
            ' This path asks the user whether to save, via message A454. Whatever the answer, the
            ' document is then closed.
            If strmode = "NEW" Or strmode = "Compare" Or strmode = "OpenDoc" Then
                If pdfctrl.Doc IsNot Nothing Then
                    If Windows.Forms.DialogResult.Yes = XtraMessageBox.Show(Message("A454"), strDVTitleClient, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) Then
                        savenewdoc(True)
                    End If
                    ' Doc is checked again after the save prompt before it is closed with flag 0.
                    If pdfctrl.Doc IsNot Nothing Then
                        pdfctrl.Doc.Close(0)
                        Thread.SpinWait(2000)
                    End If
                End If
                Dim vewwpagesLayoutmgr As PDFXEdit.IPXV_PagesLayoutManager
                Try
                    ' This may fail once the document has been closed. Any exception is ignored.
                    vewwpagesLayoutmgr = pdfctrl.Doc.ActiveView.PagesView.Layout
                    objUserDefaults.SetTagCodeValue(strUserId, UserSettings.UserProperty.UserPDFEditorLayoutMode, vewwpagesLayoutmgr.LayoutMode)

                Catch ex As Exception

                End Try

                If Me.WindowState = FormWindowState.Maximized Then
                    imximized = 1
                Else
                    imximized = 0
                End If
                If Me.WindowState <> FormWindowState.Minimized Then
                    ' When maximized, the first four stored values are kept and only the flag
                    ' becomes 1, so the restored size is remembered. This split needs PreviewSize
                    ' to already hold at least four comma-separated parts. On this path
                    ' PreviewSize is only updated in memory, with no SetTagCodeValue call.
                    If imximized = 1 Then
                        PreviewSize = PreviewSize.Split(",")(0).ToString & "," & PreviewSize.Split(",")(1).ToString & "," & PreviewSize.Split(",")(2).ToString & "," & PreviewSize.Split(",")(3).ToString & "," & imximized
                    Else
                        PreviewSize = Me.Width.ToString & "," & Me.Height.ToString & "," & Me.Location.X & "," & Me.Location.Y & "," & imximized
                    End If
                End If
            End If
            ' The SDK instance is shut down only when this form set the flag. The flag is then
            ' cleared so a later close does not shut it down twice.
            If fCustomInitSDK Then
                Try
                    CType(pdfctrl.Inst, PDFXEdit.IPXV_Inst).Shutdown(0)
                Catch ex As Exception

                End Try
                fCustomInitSDK = False
            End If
            ' Forces a collection and waits for finalizers so objects released by the closed
            ' document are cleaned up before the form finishes closing.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

End Class
