Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The main window's panels around the grid: the bottom information panel (its tabs or the
''' workflow step), the right-hand panel (profile, notes, tasks), the document viewer beside the
''' grid, and the tool bars that change with the part shown (explorer, search, tasks).
''' </summary>
Partial Public Class frmMain

#Region " Bottom panel "
    ''' <summary>
    ''' Shows or hides the bottom panel under the grid. Shown for a workflow view it holds the
    ''' workflow step of the focused row (pnlWorkFlow); shown for anything else, the information
    ''' tabs (General, Versions, Relations ...).
    ''' </summary>
    Public Sub ShowHideBottomPanel(ByVal blnWorkflow As Boolean, ByVal blnShow As Boolean)
        PnlBottom.Visible = blnShow
        spiltInfotab.Visible = blnShow
        If Not blnShow Then Exit Sub
        pnlWorkFlow.Visible = blnWorkflow
        grpInfoTab.Visible = Not blnWorkflow
    End Sub

    ''' <summary>Empties the information tabs: the general tab's texts and picture and the tabs' grids.</summary>
    Public Sub ClearBottomTabs()
        Try
            For Each lbl As DevExpress.XtraEditors.LabelControl In New DevExpress.XtraEditors.LabelControl() {txtOwner, txtCheckOutBy, txtDescp, txtCreated, txtmodifd, txtsize, txtVer, txtVerNote, txtTarget, txtUnqID, txtOCRStatus, txtGeneralTabWFname, lbltxtDocumentID, lblDigitalSignStatus}
                lbl.Text = ""
            Next
            imgComboDocStatus.EditValue = Nothing
            pictbtmpanel.EditValue = Nothing
            pnlPrevNext.Visible = False
            cmdOpenFile.Visible = False
            blnLockFocusChange = True
            Try
                gdVersion.DataSource = Nothing
                gdRelation.DataSource = Nothing
                gdRight.DataSource = Nothing
                gdAudittrail.DataSource = Nothing
                gdShortcuts.DataSource = Nothing
            Finally
                blnLockFocusChange = False
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The information tab shown follows a row clicked or moved to: dsInfo keeps the tabs' tables of
    ''' one row, so it is emptied and the tab read for the focused row. With several rows selected
    ''' the tab is left as it is (TabInformation would focus the first of them, dropping the others).
    ''' </summary>
    Public Sub SetTab()
        If Not PnlBottom.Visible OrElse gvActiveView.SelectedRowsCount <> 1 Then Exit Sub
        dsInfo.Tables.Clear()
        TabInformation(TabInfo.SelectedTabPage.Name, "")
    End Sub

    ''' <summary>Takes the workflow step of the last row out of the bottom panel and clears the previews.</summary>
    Public Sub ClearWorkflowBottomTab()
        Try
            If frmWFPrc IsNot Nothing Then
                pnlWorkFlow.Controls.Remove(frmWFPrc)
                frmWFPrc.Dispose()
                frmWFPrc = Nothing
            End If
            Bar1.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The general tab shows what fits the focused row: a file its version, check-out, target,
    ''' OCR and signature lines; a folder or cabinet only what folders have. In thumbnail view the
    ''' grid shows the pictures, so the tab's picture is left out.
    ''' </summary>
    Public Sub visibility_GnrlTb_Bottom()
        Try
            Dim strId As String = ""
            If gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 AndAlso gvActiveView.Columns("ID") IsNot Nothing Then
                strId = CStr(gvActiveView.GetFocusedRowCellValue("ID") & "")
            End If
            Dim blnFile As Boolean = strId.StartsWith("FL")
            For Each ctl As Control In New Control() {lblversion, txtVer, lblVernote, txtVerNote, lblCheckout, txtCheckOutBy, lbltarget, txtTarget, lblOCRStatus, txtOCRStatus, lblDigitalSign, lblDigitalSignStatus, lblsize, txtsize}
                ctl.Visible = blnFile
            Next
            lblGeneralTabWFname.Visible = blnFile AndAlso txtGeneralTabWFname.Text <> ""
            txtGeneralTabWFname.Visible = lblGeneralTabWFname.Visible
            grpGenImage.Visible = Not blnthumbnail
            cmdOpenFile.Visible = blnFile OrElse strId.StartsWith("FD")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the grid of an information tab once it is filled: read-only, no group panel,
    ''' captions from the resources, the id and bookkeeping columns hidden, widths to fit.
    ''' </summary>
    Public Sub TabInformation_GridSetting(ByVal strTab As String)
        Try
            Dim gv As GridView
            Select Case strTab.ToUpper(Cl_En)
                Case "TPVERSION" : gv = gvVersion
                Case "TPRELATION" : gv = gvRelation
                Case "TPSECURITY" : gv = gvRight
                Case "TPAUDITTRAIL" : gv = gvAuditTrail
                Case "TPSHORTCUTS" : gv = gvShortcuts
                Case Else : Exit Sub
            End Select
            If gv.Columns.Count = 0 Then gv.PopulateColumns()
            gv.OptionsBehavior.Editable = False
            gv.OptionsView.ShowGroupPanel = False
            gv.OptionsView.ShowIndicator = False
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
                Select Case col.FieldName.ToUpper(Cl_En)
                    Case "ID", "FILEID", "FOLDERID", "SEID", "SECURITYID", "OWNERID", "USERID", "DOCTYPE", "PATH", "FLAGIMAGEID", "FILESIZE", "SAVEASEXTNAME", "TAG", "GUID",
                         "FFID", "ICONID", "CHECKOUTBY", "TOKENID", "COLUMN1"
                        col.Visible = False
                    Case "ICON", "FLAGICON"
                        col.Width = 24
                        col.Caption = " "
                        col.ColumnEdit = If(col.FieldName.ToUpper(Cl_En) = "ICON", iconCombo, imgFlagRepo)
                    Case "NAME", "FILENAME" : col.Caption = My.Resources.clsGrid_Cap_FName
                    Case "DISPLAYSIZE" : col.Caption = My.Resources.clsGrid_Cap_DisplaySize
                    Case "VERSION" : col.Caption = My.Resources.clsGrid_Cap_Version
                    Case "VERSIONNOTE" : col.Caption = lblVernote.Text
                    Case "PAGECOUNT" : col.Caption = My.Resources.clsGrid_Cap_PageCount
                    Case "USERNAME" : col.Caption = My.Resources.clsGrid_UserName
                    Case "CREATEDDATE" : col.Caption = My.Resources.clsGrid_Cap_CreatedDt
                    Case "FNAME" : col.Caption = My.Resources.clsGrid_Cap_Location
                    Case "EVENTTIME" : col.Caption = My.Resources.clsGrid_Cap_EventTime
                    Case "EVENT" : col.Caption = My.Resources.clsGrid_Cap_Event
                    Case "REMARKS" : col.Caption = My.Resources.clsGrid_Cap_Remarks
                    Case "ACCESS" : col.Caption = My.Resources.clsGrid_Cap_Access
                End Select
            Next
            gv.BestFitColumns()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The size of a file as the user reads it: bytes, KB, MB or GB.</summary>
    Public Function DisplaySize(ByVal objSize As Object) As String
        If objSize Is Nothing OrElse IsDBNull(objSize) OrElse Not IsNumeric(objSize) Then Return ""
        Dim dblSize As Double = CDbl(objSize)
        If dblSize < 1024 Then Return CLng(dblSize) & " bytes"
        If dblSize < 1024 * 1024 Then Return Math.Ceiling(dblSize / 1024).ToString("#,##0") & " KB"
        If dblSize < 1024.0 * 1024 * 1024 Then Return (dblSize / 1024 / 1024).ToString("#,##0.00") & " MB"
        Return (dblSize / 1024 / 1024 / 1024).ToString("#,##0.00") & " GB"
    End Function

    ''' <summary>Gives a rights table the columns of the security tab: the name, then one "Y"/"N" column per right.</summary>
    Private Sub CreateTableSecurity(ByVal dt As DataTable)
        If Not dt.Columns.Contains("USERGROUPNAME") Then dt.Columns.Add("USERGROUPNAME", GetType(String))
        For Each strName As String In RightNames
            If Not dt.Columns.Contains(strName) Then dt.Columns.Add(strName, GetType(String))
        Next
    End Sub

    ''' <summary>
    ''' Shows the rights rows of an item (SECURITY: USERID, URIGHTS) in the security tab: the
    ''' user's or group's name and a tick per right held.
    ''' </summary>
    Private Sub FillGridRightfolder(ByVal dtSecurity As DataTable)
        Dim dt As New DataTable("RIGHTS")
        CreateTableSecurity(dt)
        If dtSecurity IsNot Nothing Then
            For Each drSec As DataRow In dtSecurity.Rows
                Dim strId As String = CStr(drSec("USERID") & "").Trim
                Dim dr As DataRow = dt.NewRow
                If strId.StartsWith("GR") Then
                    dr("USERGROUPNAME") = DbScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID=@P0", strId)
                Else
                    dr("USERGROUPNAME") = DbScalar("SELECT USERNAME FROM USERMASTER WHERE USERID=@P0", strId)
                End If
                Dim strRights As String = CStr(drSec("URIGHTS") & "").PadRight(RightNames.Length, "N"c)
                For j As Integer = 0 To RightNames.Length - 1
                    dr(RightNames(j)) = If(strRights(j) = "Y"c, "Y", "N")
                Next
                dt.Rows.Add(dr)
            Next
        End If
        blnLockFocusChange = True
        Try
            gdRight.DataSource = dt
        Finally
            blnLockFocusChange = False
        End Try
        gvRight.PopulateColumns()
        SecurityGridSetting(gvRight)
        gvRight.OptionsBehavior.Editable = False
        gvRight.Columns("USERGROUPNAME").Caption = My.Resources.clsGrid_Cap_FName
    End Sub
#End Region

#Region " Right panel and viewer "
    ''' <summary>
    ''' The right-hand panel holds the profile, the notes and the tasks of the selected item, each
    ''' shown as the View menu's check says; it shows while any of them does, the splitters between
    ''' the ones shown.
    ''' </summary>
    Public Sub SetRightPanel()
        Try
            pnlProperty.Visible = mnuChkProfile.Checked
            pnlNotes.Visible = mnuChkNote.Checked
            pnlTask.Visible = mnuChkTask.Checked
            ' The menu's checks, not the parts' Visible (False while the hidden panel holds them).
            SpiltpropertyNotes.Visible = mnuChkProfile.Checked AndAlso (mnuChkNote.Checked OrElse mnuChkTask.Checked)
            spiltNotesTasks.Visible = mnuChkNote.Checked AndAlso mnuChkTask.Checked
            Dim blnAny As Boolean = mnuChkProfile.Checked OrElse mnuChkNote.Checked OrElse mnuChkTask.Checked
            If Not blnAny Then
                DockPanelProfile.Visible = False
                spiltright.Visible = False
            ElseIf strModule = "Explorer" OrElse strModule = "Search" OrElse strModule = "Task" Then
                DockPanelProfile.Visible = True
                spiltright.Visible = True
            End If
            ' With one part left it takes the panel's whole height.
            If pnlProperty.Visible Then
                pnlProperty.Dock = If(pnlNotes.Visible OrElse pnlTask.Visible, DockStyle.Top, DockStyle.Fill)
            End If
            If pnlNotes.Visible Then
                pnlNotes.Dock = If(pnlProperty.Visible OrElse pnlTask.Visible, If(pnlProperty.Visible, DockStyle.Fill, DockStyle.Top), DockStyle.Fill)
            End If
            If pnlTask.Visible Then
                pnlTask.Dock = If(pnlProperty.Visible OrElse pnlNotes.Visible, DockStyle.Bottom, DockStyle.Fill)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Whether the document viewer beside the grid is on (View menu). When it is, the document of
    ''' strFileIds (its first id; "" for the grid's focused row) is shown in it: a PDF in the PDF
    ''' viewer, anything else in the document viewer; a folder, a row without the right to
    ''' preview, or no row shows nothing.
    ''' </summary>
    Public Function ShowDocumentViewer(Optional ByVal strFileIds As String = Nothing) As Boolean
        If Not mnuShowDocViewer.Checked Then Return False
        If strFileIds Is Nothing Then Return True
        Try
            Dim strId As String = strFileIds.Split(","c)(0).Trim
            If strId = "" AndAlso gvActiveView IsNot Nothing AndAlso gvActiveView.FocusedRowHandle >= 0 AndAlso gvActiveView.Columns("ID") IsNot Nothing Then
                strId = CStr(gvActiveView.GetFocusedRowCellValue("ID") & "")
                If gvActiveView.Columns("LINKTO") IsNot Nothing AndAlso Not IsDBNull(gvActiveView.GetFocusedRowCellValue("LINKTO")) AndAlso CStr(gvActiveView.GetFocusedRowCellValue("LINKTO") & "") <> "" Then
                    strId = CStr(gvActiveView.GetFocusedRowCellValue("LINKTO"))
                End If
            End If
            strId = IO.Path.GetFileName(strId)
            If Not strId.StartsWith("FL") Then
                DvDocViewer.SetNoPreview(False)
                DvPDFViewer1.setnopreview(False)
                Return True
            End If
            Dim dt As DataTable = DbTable("SELECT FILENAME, SECURITYID, OWNERID FROM CONTAINER WHERE FILEID=@P0", strId)
            If dt.Rows.Count = 0 OrElse Not FileFolderRight(CStr(dt.Rows(0)("SECURITYID") & ""), CStr(dt.Rows(0)("OWNERID") & ""), MainModule.RIGHT.PREVIEW, strId) Then
                DvDocViewer.SetNoPreview(False)
                DvPDFViewer1.setnopreview(False)
                Return True
            End If
            Dim strName As String = CStr(dt.Rows(0)("FILENAME"))
            ' A search tab's preview marks the words its search looked for inside the files.
            Dim strWords As String = If(CStr(tcmain.SelectedTabPage.Tag & "") = "<Search>", strsearchText, "")
            If strName.ToUpperInvariant.EndsWith(".PDF") Then
                DvDocViewer.Visible = False
                DvDocViewer.SetNoPreview(False)
                DvPDFViewer1.ConnectionString = connectionString
                DvPDFViewer1.DocumentLoadType = DVDevPDFViewer.PDFViewer.DocLoadType.Connection
                DvPDFViewer1.Visible = True
                DvPDFViewer1.LoadDocument(strId, strName, strWords, strUserId, False)
            Else
                DvPDFViewer1.Visible = False
                DvPDFViewer1.setnopreview(False)
                DvDocViewer.ConnectionString = connectionString
                DvDocViewer.DocumentLoadType = DVCommon.ModMain.DocLoadType.Connection
                DvDocViewer.Visible = True
                DvDocViewer.PreviewDocument(strId, strName, strWords, strUserId)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return True
    End Function

    ''' <summary>Shows the profile (index values) of a file or folder in the right-hand panel, read-only.</summary>
    Friend Sub ShowProfile(ByVal strFileFolderId As String)
        Try
            If Not pnlProperty.Visible Then Exit Sub
            ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
            ProfPropRightPanel.GetLookupData(strFileFolderId, True, False)
            ProfPropRightPanel.AllowEdit = False
            ProfPropRightPanel.Show_lkpProfile = False
            cmdsaveprof.Visible = False
            cmdcancelprof.Visible = False
            If ProfPropRightPanel.dtProp IsNot Nothing AndAlso ProfPropRightPanel.dtProp.Rows.Count > 0 Then
                grpProfile.Text = Replace(CStr(ProfPropRightPanel.dtProp.Rows(0)("PROFILENAME") & ""), "&", "&&")
            Else
                grpProfile.Text = My.Resources.Profile_Text
            End If
            DocNoteWindow.FileFolderId = strFileFolderId
            DocNoteWindow.Notes = CStr(DbScalar(If(strFileFolderId.StartsWith("FD"), "SELECT NOTES FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0", "SELECT NOTES FROM CONTAINER WHERE FILEID=@P0"), strFileFolderId) & "").Replace("-1", "")
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The id of the folder or cabinet holding a folder (FOLDERHEADER); "-1" when the folder is not in the vault.</summary>
    Private Function GetHeaderID(ByVal strFolderId As String) As String
        Dim obj As Object = DbScalarOrNothing("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID=@P0 AND FOLDERDELETEFLAG='N'", IO.Path.GetFileName(strFolderId))
        If obj Is Nothing OrElse IsDBNull(obj) Then Return "-1"
        Return CStr(obj).Trim
    End Function
#End Region

#Region " Tasks panel and tool bars "
    ''' <summary>A folder has no tasks: the task panel's actions are off and its list empty.</summary>
    Public Sub DisableTaskMenu()
        picNewTask.Enabled = False
        picEditTask.Enabled = False
        picDeleteTask.Enabled = False
        picMarkDone.Enabled = False
        picTaskPriority.Enabled = False
        gdTasks.DataSource = Nothing
    End Sub

    ''' <summary>
    ''' The task tool bar of the task views: editing, deleting, marking done and the priority need a
    ''' task selected; a task can always be made.
    ''' </summary>
    Public Sub SetTaskToolbar()
        stTasks.Visible = True
        Dim blnRow As Boolean = gvActiveView IsNot Nothing AndAlso gvActiveView.SelectedRowsCount > 0
        Dim blnOne As Boolean = gvActiveView IsNot Nothing AndAlso gvActiveView.SelectedRowsCount = 1
        tbtnNewTask.Enabled = True
        tbtnEditTask.Enabled = blnOne
        tbtnDeleteTask.Enabled = blnRow
        tbtnMarkDone.Enabled = blnRow
        tbtnPriority.Enabled = blnRow
    End Sub

    ''' <summary>The main bar's task items (Tag "Task") show while the tasks are shown and go when they are left.</summary>
    Public Sub ShowTaskItems(ByVal blnShow As Boolean)
        For Each lnk As BarItemLink In tbMain.ItemLinks
            If CStr(lnk.Item.Tag & "") = "Task" Then lnk.Item.Visibility = If(blnShow, BarItemVisibility.Always, BarItemVisibility.Never)
        Next
    End Sub

    ''' <summary>
    ''' The tool bar's items for the part shown: in a search the navigation and new-folder items go
    ''' and saving and refining the search come; in the explorer the other way round.
    ''' </summary>
    Public Sub setToolBar(ByVal strPart As String)
        ShowTaskItems(False)
        Dim blnSearch As Boolean = String.Equals(strPart, "Search", StringComparison.OrdinalIgnoreCase)
        Dim visNav As BarItemVisibility = If(blnSearch, BarItemVisibility.Never, BarItemVisibility.Always)
        tbtnBack.Visibility = visNav
        tbtnForward.Visibility = visNav
        tbtnUpfolder.Visibility = visNav
        tbtnNewFolder.Visibility = visNav
        tbtnSaveSearch.Visibility = If(blnSearch, BarItemVisibility.Always, BarItemVisibility.Never)
        tbsubSaveSearch.Visibility = visNav
        pnlsearchBottom.Visible = blnSearch
        pnlSpiltSearchBottom.Visible = blnSearch
        If blnSearch Then Exit Sub
        ' The explorer's panels a search tab put aside: the task and saved search trees, the folder search box (height 0);
        ' and the folder's menus for its own (the search tab's are the vault's).
        trvTask.Visible = True
        trvSearch.Visible = True
        If pnlTreeTop.Height = 0 Then CloseFolderSearchTree()
        MenuOnKeyUp(trvExplorer.FocusedNode, "E")
    End Sub
#End Region

End Class
