' Runs the PDF editor form's lifecycle and its viewer events. On load it opens the file in the
' VSPDF viewer control, going through a password step if the plain load fails, and sets up the
' viewer. It then restores the docked profile and notes panel layout from the shared variables and
' reads the document's profile, security and notes data. On close it offers to save changes, then,
' unless the shared state keeps the checkout, shows a close dialog whose option leads to check-in
' or undo-checkout, and writes print options, panel layout and window size back to the shared
' variables. SEID and OWNERID, read during load, feed the undo-checkout row built at close, and
' blnOpenCancelled, set during load, makes closing skip the save and check-in steps.
Imports VSPDFEditorX
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.IO
Imports DVCommon

Partial Public Class frmPdfEditor
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Closing runs in a fixed order: the save prompt, then the check-in dialog, then the shared
    ''' settings. Any Cancel answer sets e.Cancel and returns before the settings are written, so
    ''' the form stays open with nothing persisted.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            Dim state As DVCommon.MMFVariables
            ' A cancelled open skips saving, check-in and the print-option and find-window steps.
            ' The form still goes through the registry, explorer refresh and layout persistence
            ' below.
            If blnOpenCancelled = False Then
                ' The shared state is read from the memory-mapped file in read mode. Only its
                ' KEEPCHECKOUT flag is used here: when it is set, no close dialog is shown.
                state = DVCommon.SharedMMF.ReadObjectFromMMF(DVCommon.SharedMMF.MapMode.Read)
                Dim KEEPCHECKOUT As Boolean = state.KEEPCHECKOUT
                ' This branch runs for unsaved edits, or when the save button was used in this
                ' session. In both cases the close dialog is created with True, otherwise with
                ' False.
                If AxVSPDFEdit1.Changed = True Or ClickSaveButton = True Then
                    If AxVSPDFEdit1.Changed Then
                        Dim answer As DialogResult
                        ' Cancel is offered only for an ordinary close. When the whole application
                        ' is exiting or the user is logging out, only Yes or No is offered, so the
                        ' prompt cannot stop that shutdown.
                        If blnExit = False AndAlso objMain.blnLogOut = False Then
                            answer = XtraMessageBox.Show(Message("A197"), strDVTitleClient, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Else
                            answer = XtraMessageBox.Show(Message("A197"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                        If answer = DialogResult.Yes Then
                            ' Yes saves over the original path strfladrs. No falls through without
                            ' saving.
                            AxVSPDFEdit1.SaveEx(strfladrs, TxVSPDFSaveMode.vsspdfSaveDefault)
                        ElseIf answer = DialogResult.Cancel Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If KEEPCHECKOUT = False And IsCloseByCheckIn = False Then
                        Dim frmPDFEditorClose As frmPDFEditorClose
                        frmPDFEditorClose = New frmPDFEditorClose(True)
                        ' Any result other than OK disposes the dialog and cancels the close.
                        If frmPDFEditorClose.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            ' Index 0 checks in only when CanCheckIn allows it, otherwise message
                            ' A358 is shown. Files opened from the explorer use CheckInFromPDF and
                            ' all others use CheckInForTask.
                            If frmPDFEditorClose.rdoOption.SelectedIndex = 0 Then
                                If CanCheckIn() = False Then
                                    XtraMessageBox.Show(Message("A358"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Else
                                    If (IsOpenFromExplorer) Then

                                        CheckInFromPDF()
                                    Else

                                        CheckInForTask()

                                    End If
                                End If
                            ElseIf frmPDFEditorClose.rdoOption.SelectedIndex = 1 Then
                                If CanCheckIn() = False Then
                                    XtraMessageBox.Show(Message("A358"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            ElseIf frmPDFEditorClose.rdoOption.SelectedIndex = 2 Then
                                ' The viewer is cleared with New and pending messages are
                                ' processed before the undo. This releases the loaded document
                                ' before the checkout is reverted.
                                AxVSPDFEdit1.[New]()
                                Application.DoEvents()
                                OptimizeMemory()
                                ' Builds a one-row table with the columns UNDOCHECKOUT reads. The
                                ' row is created from the table's schema and passed in directly.
                                Dim dtUndoItem As New DataTable
                                Dim clsCheckInCheckOut As New CLSCHECKINCHECKOUT(False, "", "")
                                dtUndoItem.Columns.Add("ID")
                                dtUndoItem.Columns.Add("PATH")
                                dtUndoItem.Columns.Add("NAME")
                                dtUndoItem.Columns.Add("SEID")
                                dtUndoItem.Columns.Add("OWNERID")
                                Dim drUndoItem As DataRow
                                drUndoItem = dtUndoItem.NewRow
                                ' The file ID is the last segment of strFullParentIDPath.
                                drUndoItem("ID") = Path.GetFileName(strFullParentIDPath)
                                ' GetPath with "N" returns a ">"-separated string, and only its
                                ' first part is stored as PATH.
                                Dim arr() = GetPath(drUndoItem("ID"), "N").Split(">")
                                drUndoItem("PATH") = arr(0)
                                drUndoItem("NAME") = Path.GetFileName(strfladrs)
                                ' SEID and OWNERID come from the CONTAINER row read in
                                ' frmMain_Load.
                                drUndoItem("SEID") = SEID
                                drUndoItem("OWNERID") = OWNERID
                                clsCheckInCheckOut.UNDOCHECKOUT(drUndoItem)
                                Undocheckouticon()
                            End If
                            frmPDFEditorClose.Dispose()
                        Else
                            frmPDFEditorClose.Dispose()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                Else
                    If KEEPCHECKOUT = False And IsCloseByCheckIn = False Then
                        Dim frmPDFEditorClose As frmPDFEditorClose
                        frmPDFEditorClose = New frmPDFEditorClose(False)
                        ' When nothing was changed or saved, any OK answer clears the viewer
                        ' first, before the option is examined.
                        If frmPDFEditorClose.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            AxVSPDFEdit1.[New]()
                            Application.DoEvents()
                            OptimizeMemory()
                            If frmPDFEditorClose.rdoOption.SelectedIndex = 0 Then
                                If CanCheckIn() = False Then
                                    XtraMessageBox.Show(Message("A358"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            ElseIf frmPDFEditorClose.rdoOption.SelectedIndex = 1 Then
                                Try
                                    Dim dtUndoItem As New DataTable
                                    Dim clsCheckInCheckOut As New CLSCHECKINCHECKOUT(False, "", "")
                                    dtUndoItem.Columns.Add("ID")
                                    dtUndoItem.Columns.Add("PATH")
                                    dtUndoItem.Columns.Add("NAME")
                                    dtUndoItem.Columns.Add("SEID")
                                    dtUndoItem.Columns.Add("OWNERID")
                                    Dim drUndoItem As DataRow
                                    drUndoItem = dtUndoItem.NewRow
                                    drUndoItem("ID") = Path.GetFileName(strFullParentIDPath)
                                    Dim arr() = GetPath(drUndoItem("ID"), "N").Split(">")
                                    drUndoItem("PATH") = arr(0)
                                    drUndoItem("NAME") = Path.GetFileName(strfladrs)
                                    drUndoItem("SEID") = SEID
                                    drUndoItem("OWNERID") = OWNERID
                                    clsCheckInCheckOut.UNDOCHECKOUT(drUndoItem)
                                    Undocheckouticon()
                                Catch ex As Exception
                                    WriteLog(ex.ToString())
                                    If show_error = True Then MessageBox.Show(ex.ToString())
                                End Try

                            End If
                            frmPDFEditorClose.Dispose()
                        Else
                            frmPDFEditorClose.Dispose()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
                ' Print options go back to the shared variables, from which frmMain_Load reads
                ' them at the next open.
                SharedMMF.strDVVariables.PRINTOPTIONS = blnPrintOptions
                If blnfrmfind = True Then
                    objFrmFind.Close()
                End If
            End If
            ' Removes this file ID's entry from hstfrmPdfEditor whether or not the open was
            ' cancelled.
            hstfrmPdfEditor.Remove(Path.GetFileName(strFullParentIDPath))
            If objMain.trvExplorer.FocusedNode IsNot Nothing Then
                ' The parent folder ID is the last segment of the directory part of
                ' strFullParentIDPath. The explorer tab page is refilled only when the focused
                ' tree node points at that folder.
                If Path.GetFileName(CStr(objMain.trvExplorer.FocusedNode("PATH"))) = Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)) Then
                    objMain.FillTabPage()
                End If
            End If
            EditHashTable(Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)), True)
            Dim position As String
            ' Two flags: profile window then notes window. Profile shown with notes hidden gives
            ' "10".
            position = IIf(ProfileWindow.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")

            ' The stored code is one dock letter (H, A or V) followed by the two flags, e.g. "V10"
            ' or "H01". frmMain_Load reads the letter at index 0 and the flags at indexes 1 and 2.
            If dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden Then
                SharedMMF.strDVVariables.PDFEDITPROFILE = "H" & position
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide Then
                ' An auto-hidden panel is switched to Visible and the two flags are taken again.
                ' The saved flags are therefore read with the panel shown, and the load path turns
                ' it back to AutoHide from the "A" code.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                position = IIf(ProfileWindow.Visible = True, "1", "0") & IIf(DocNotesWindow.Visible = True, "1", "0")
                SharedMMF.strDVVariables.PDFEDITPROFILE = "A" & position
            ElseIf dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible Then
                SharedMMF.strDVVariables.PDFEDITPROFILE = "V" & position
            End If
            Dim intMaximized As Integer
            If Me.WindowState = FormWindowState.Maximized Then
                intMaximized = 1
            Else
                intMaximized = 0
            End If
            ' A minimized window leaves the stored size unchanged.
            If (Me.WindowState <> FormWindowState.Minimized) Then
                If intMaximized = 1 Then
                    ' When maximized, the first four stored fields are kept and only the flag is
                    ' replaced. "800,600,10,20,0" becomes "800,600,10,20,1", so the last normal
                    ' size survives. This needs at least four comma-separated fields in
                    ' PDFEDITORSIZE.
                    SharedMMF.strDVVariables.PDFEDITORSIZE = SharedMMF.strDVVariables.PDFEDITORSIZE.Split(",")(0).ToString & "," & SharedMMF.strDVVariables.PDFEDITORSIZE.Split(",")(1).ToString & "," & SharedMMF.strDVVariables.PDFEDITORSIZE.Split(",")(2).ToString & "," & SharedMMF.strDVVariables.PDFEDITORSIZE.Split(",")(3).ToString & "," & intMaximized
                Else
                    ' A normal window stores width, height, X, Y and the maximized flag, e.g.
                    ' "1024,768,50,40,0".
                    SharedMMF.strDVVariables.PDFEDITORSIZE = Me.Width.ToString() & "," & Me.Height.ToString() & "," & _
                                                       Me.Location.X & "," & Me.Location.Y & "," & intMaximized
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Errors here are logged and the Finally block decides whether the form stays open. An empty
    ''' document or a cancelled open closes it again.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            AxVSPDFEdit1.setActivationCode("YOUR_ACTIVATION_CODE", "licensee@licensee.example")
            ' Single quotes in the user ID are doubled so it fits inside the quoted SQL literal.
            ' The leading space is part of strUserFullName.
            strUserFullName = " " & objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & Replace(strUserId, "'", "''") & "'", False)
            GenerateStampMenu()
            Dim objPdfDoc As VSPDFDoc = New VSPDFDocClass()
            'Open Pdf file 
            If (AxVSPDFEdit1.Load(strfladrs, "") <> 0) Then
                objfrmpswd = New frmPdfPswd()
                blnpswd = True
                blnPswdProt = True
                open_pswdDFile()
            End If
            ' When the file needs a password, the viewer is set up only if blnpswd is still True
            ' after the password step. Otherwise the open is marked cancelled and the method
            ' returns, and the Finally block then closes the form.
            If (AxVSPDFEdit1.IsPasswordOK(strfladrs, "") = False) Then
                If blnpswd = True Then
                    setViewTool_None()

                    ' Set Zoom mode
                    AxVSPDFEdit1.ZoomMode = 3

                    ' Disable shortcuts
                    AxVSPDFEdit1.enableDefaultShortcuts = False

                    ' Enable hyperlinks (file link, internet link)
                    AxVSPDFEdit1.enableHyperlinks = True
                    izoom = AxVSPDFEdit1.Zoom
                    ' PRINTOPTIONS is converted with CBool, so the shared value must be
                    ' convertible to Boolean or this throws into the outer handler.
                    blnPrintOptions = CBool(SharedMMF.strDVVariables.PRINTOPTIONS)
                    blnpswd = False

                    ' The title gets the part of the path after the last backslash. With no
                    ' backslash, LastIndexOf gives -1 and the whole path is used.
                    Me.Text = Me.Text & "-" & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                    bstpageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                    bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                Else
                    blnOpenCancelled = True
                    Exit Sub
                End If
                AxVSPDFEdit1.Visible = True
            Else
                '' Hide some toolbars
                setViewTool_None()

                ' Set Zoom mode
                AxVSPDFEdit1.ZoomMode = 3

                ' Disable shortcuts
                AxVSPDFEdit1.enableDefaultShortcuts = False

                ' Enable hyperlinks (file link, internet link)
                AxVSPDFEdit1.enableHyperlinks = True
                izoom = AxVSPDFEdit1.Zoom
                blnPrintOptions = CBool(SharedMMF.strDVVariables.PRINTOPTIONS)
                blnpswd = False
                AxVSPDFEdit1.Visible = True
                Me.Text = Me.Text & " - " & strfladrs.Substring(strfladrs.LastIndexOf("\") + 1)
                bstpageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
                bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            End If

            ' Only the property group starts visible. The other property groups stay hidden.
            grpOther.Visible = False
            grpImage.Visible = False
            grpFont.Visible = False
            grpAnnotation.Visible = False
            grpLocSize.Visible = False
            grpProperty.Visible = True

            AxVSPDFEdit1.viewMode = TxVSViewMode.vsVMOnePage
            btnstSingle.Down = False
            ' lookup profile PROPERTY
            Try
                ' Profile lookup has its own handler, so a failure here writes a fixed log line
                ' and loading goes on with the panel layout and notes.
                Dim sFileID As String = Path.GetFileName(strFullParentIDPath)
                ProfileProperties1.clear_lkpProfile(strUserId, connectionString)
                ProfileProperties1.GetLookupData(sFileID, True, False)
                ProfileProperties1.AllowEdit = False
                btnCancel.Visible = False : btnSaveProfile.Visible = False
                ProfileProperties1.Show_lkpProfile = False
                If ProfileProperties1.dtProp.Rows.Count > 0 Then
                    ' Ampersands are doubled so the caption shows them literally rather than as
                    ' mnemonic markers.
                    ProfileWindow.Text = My.Resources.PDFEditor_DocProfile & ": " & Replace(ProfileProperties1.dtProp.Rows(0).Item("ProfileName"), "&", "&&")
                End If
                ProfileProperties1.RightPanelProfile = True
            Catch ex As Exception
                WriteLog("Error in loading profile property")
            End Try

            dcProfileProp.Visible = True
            ' Reads the three-character code written in frmMain_FormClosing. A shorter string
            ' makes Substring throw into the outer handler.
            Dim position As String = SharedMMF.strDVVariables.PDFEDITPROFILE
            If position.Substring(1, 1) = "1" Then
                ProfileWindow.Visible = True
                btnShowProfile.Checked = True
            Else
                ProfileWindow.Visible = False
                btnShowProfile.Checked = False
            End If
            If position.Substring(2, 1) = "1" Then
                DocNotesWindow.Visible = True
                btnShowDoc.Checked = True
            Else
                DocNotesWindow.Visible = False
                btnShowDoc.Checked = False
            End If

            If position.Substring(0, 1) = "V" Then
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            ElseIf position.Substring(0, 1) = "H" Then
                ' A hidden dock panel also unchecks both show buttons, overriding the flags just
                ' applied.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                btnShowDoc.Checked = False
                btnShowProfile.Checked = False
            ElseIf position.Substring(0, 1) = "A" Then
                ' The panel is made Visible before being set to AutoHide, the reverse of the step
                ' in frmMain_FormClosing.
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
                dcProfileProp.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
            End If

            ' The file ID is quoted with doubled single quotes, as in the user lookup. Only the
            ' first matching CONTAINER row is used.
            Dim dtFolder As DataTable = objDB.cmdDataTable("SELECT FILEID, LINKTO,SECURITYID,OWNERID,NOTES FROM CONTAINER WHERE FILEID='" & Replace(Path.GetFileName(strFullParentIDPath), "'", "''") & "'")
            If dtFolder.Rows.Count > 0 Then
                ' Notes attach to LINKTO when the container links elsewhere, otherwise to the
                ' file's own ID.
                If Not IsDBNull(dtFolder.Rows(0)("LINKTO")) Then
                    DocNotesWindow.FileFolderId = dtFolder.Rows(0)("LINKTO")
                Else
                    DocNotesWindow.FileFolderId = dtFolder.Rows(0)("FILEID")
                End If

                ' SEID and OWNERID are kept in fields for the undo-checkout row built when the
                ' form closes.
                SEID = dtFolder.Rows(0)("SECURITYID")
                OWNERID = dtFolder.Rows(0)("OWNERID")
                DocNotesWindow.SecurityID = SEID
                DocNotesWindow.OWNERID = OWNERID
                ' Null notes become an empty string.
                If IsDBNull(dtFolder.Rows(0)("NOTES")) Then
                    DocNotesWindow.Notes = ""
                Else
                    DocNotesWindow.Notes = dtFolder.Rows(0)("NOTES")
                End If

            End If
            dtFolder.Dispose()
            ' True here, whereas page changes call FillFileProperties with False.
            FillFileProperties(True)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        Finally
            ' The Finally block also runs after an exception. A document with no pages shows A165
            ' and closes, unless the open was already cancelled, which closes without that
            ' message.
            If AxVSPDFEdit1.pageCount = 0 Then
                If blnOpenCancelled = False Then
                    XtraMessageBox.Show(Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If
            If blnOpenCancelled = True Then
                Me.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Camera mode lasts for one click. The click copies the graphic selection to the clipboard,
    ''' returns the viewer to the select tool and shows A204.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnClick(ByVal sender As Object, ByVal e As EventArgs) Handles AxVSPDFEdit1.OnClick
        Try
            If blnCamera = True Then
                blnCamera = False
                AxVSPDFEdit1.CopyGraphicSelectionToClipboard()
                AxVSPDFEdit1.ViewerTool = TxVSViewerTool.vsVTSelect
                XtraMessageBox.Show(Message("A204"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The selection object is kept in objpdf. The popup with copy, cut, delete, properties and
    ''' paste is shown only when something is selected.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnContextPopup(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnContextPopupEvent) Handles AxVSPDFEdit1.OnContextPopup

        Try
            objpdf = AxVSPDFEdit1.getSelectionObject
            If Not objpdf Is Nothing Then
                popupCopy.Enabled = True
                popupCut.Enabled = True
                popupDelete.Enabled = True
                popupProp.Enabled = True
                popupPaste.Enabled = True
                PopupMenu1.ShowPopup(Control.MousePosition)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the location and size display whenever a moved object is reported. Events with no
    ''' object are ignored.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnObjectPosChanged(ByVal sender As Object, ByVal e As AxVSPDFEditorX.IVSPDFEditEvents_OnObjectPosChangedEvent) Handles AxVSPDFEdit1.OnObjectPosChanged
        Try
            If Not (e.obj Is Nothing) Then
                FillLocation_Size(e.obj)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Navigation buttons in the toolbar, menu and status bar are set together from the page
    ''' position. Only the status-bar page counter is updated here.
    ''' </summary>
    Private Sub AxVSPDFEdit1_OnPageChange(ByVal sender As Object, ByVal e As EventArgs) Handles AxVSPDFEdit1.OnPageChange
        Try
            bstStPageno.EditValue = My.Resources.PDFEditor_page & ": " & String.Format("{0} / {1}", AxVSPDFEdit1.CurrentPage, AxVSPDFEdit1.pageCount)
            ' Page 1 of 1 disables all twelve buttons. Page 1 of 5 disables first and previous and
            ' enables next and last.
            If AxVSPDFEdit1.CurrentPage = 1 Then
                tbtnFirstpg.Enabled = False
                tbtnprevpg.Enabled = False
                btnfirstpg.Enabled = False
                btnprevpg.Enabled = False
                btnStPrevPg.Enabled = False
                btnStFirstPg.Enabled = False
                If AxVSPDFEdit1.pageCount = 1 Then
                    tbtnNextpg.Enabled = False
                    tbtnLastpg.Enabled = False
                    btnStNextPg.Enabled = False
                    btnstLastPg.Enabled = False
                    btnnextpg.Enabled = False
                    btnlastpg.Enabled = False
                Else
                    tbtnNextpg.Enabled = True
                    tbtnLastpg.Enabled = True
                    btnStNextPg.Enabled = True
                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                End If
            ElseIf AxVSPDFEdit1.CurrentPage = AxVSPDFEdit1.pageCount Then
                tbtnFirstpg.Enabled = True
                tbtnprevpg.Enabled = True
                btnfirstpg.Enabled = True
                btnprevpg.Enabled = True
                btnStFirstPg.Enabled = True
                btnStPrevPg.Enabled = True
                tbtnNextpg.Enabled = False
                tbtnLastpg.Enabled = False
                btnStNextPg.Enabled = False
                btnstLastPg.Enabled = False
                btnnextpg.Enabled = False
                btnlastpg.Enabled = False
            Else
                ' A middle page, e.g. 3 of 5, enables all of them. With a one-page count this
                ' branch leaves every button as it was.
                If AxVSPDFEdit1.pageCount = 1 Then
                Else
                    tbtnFirstpg.Enabled = True
                    tbtnprevpg.Enabled = True
                    btnfirstpg.Enabled = True
                    btnprevpg.Enabled = True
                    btnStPrevPg.Enabled = True
                    btnStFirstPg.Enabled = True
                    tbtnNextpg.Enabled = True
                    tbtnLastpg.Enabled = True
                    btnStNextPg.Enabled = True
                    btnstLastPg.Enabled = True
                    btnnextpg.Enabled = True
                    btnlastpg.Enabled = True
                End If
            End If
            ' File properties and memory cleanup run after every page change.
            FillFileProperties(False)
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

End Class
