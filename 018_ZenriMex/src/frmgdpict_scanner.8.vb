' Runs a scan session on this scanner form. The scan button checks that scan settings are chosen,
' then either starts a fresh session or appends to the current one. A fresh session empties the
' dataset's MASTER and CHILD tables, the change log and all counters, and recreates the scan
' folder; an append instead logs a ScanMore row and serialises a snapshot. The table builders
' define the schemas those steps fill by column position. The batch helpers rebuild GdPicture ADR
' templates from files stored in the database.
Imports System.IO
Imports DVCommon
Imports System.Drawing.Imaging
Imports GdPicture
Imports DevExpress.XtraEditors

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm
#Region " vars "

#End Region
#Region "Scan"
    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' blnscanProf stays False while the scan runs and is only set back to True near the
            ' end of the Try block and again in the Finally block.
            blnscanProf = False
            ' Closing the advanced panel resets both option buttons to the same caption and "OTHER
            ' OPTIONS>>" Tag, so the two buttons stay in the same state.
            If grpAdvancedOptions.Visible = True Then
                grpAdvancedOptions.Visible = False
                btnOptBatch.Text = My.Resources.Scanner_btnOptBatch_Text
                btnsimopt.Text = My.Resources.Scanner_btnOptBatch_Text
                btnOptBatch.Tag = "OTHER OPTIONS>>"
                btnsimopt.Tag = "OTHER OPTIONS>>"
                blnshow = False
            End If
            ' The button stays disabled for the whole scan, and the Finally block re-enables it
            ' even after an early Exit Sub or an exception.
            btnScan.Enabled = False
            ' Index 0 of rdgScanner leads to SimpleScan and index 1 to BatchScan, and each mode
            ' checks its own settings lookup; a value of "-1" or no value means nothing usable was
            ' chosen.
            If rdgScanner.SelectedIndex = 0 Then
                If lkpSimScanSettings.EditValue = "-1" OrElse lkpSimScanSettings.EditValue Is Nothing Then
                    XtraMessageBox.Show(Message("A282"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                If lkpBatScanSettings.EditValue = "-1" OrElse lkpBatScanSettings.EditValue = Nothing Then
                    XtraMessageBox.Show(Message("A282"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            dvScan.SetReadOnly = False
            ' The branch is chosen by the Tag, not the localised caption: "SCAN" starts a new
            ' session, and the Tag becomes "SCAN MORE" once that session has run.
            If btnScan.Tag = "SCAN" Then
                ' Clearing every table and counter here makes undo history, document numbering and
                ' page numbering all restart from zero for the new session.
                dsscan.Tables("CHILD").Rows.Clear()
                dsscan.Tables("MASTER").Rows.Clear()
                dtChanges.Rows.Clear()
                iundocntr = 0
                dscounter = 0
                ipagecnt = 0
                iDocucnt = 0
                pkChangeid = 0
                blnsetflnm = False

                dvScan.ResetDocCounter(0)
                dvScan.ResetPageCounter(0)
                tbstBlbkPg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
                ' The folder is deleted recursively and recreated, so image files from an earlier
                ' session never sit beside the new ones.
                If Directory.Exists(strScanFolderName) Then Directory.Delete(strScanFolderName, True)
                Directory.CreateDirectory(strScanFolderName)


                ' Viewer setup and data binding run only while blnsetdvscan is False.
                If blnsetdvscan = False Then
                    Setdvscan()
                    dvScan.Databind(dsscan, True)
                End If
                ' In batch mode a file format past index 2 is rejected before any scanning; Exit
                ' Sub here still runs the Finally block.
                If cmbBatFileFormat.SelectedIndex > 2 And rdgScanner.SelectedIndex = 1 Then
                    XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Controls are switched off and blnscanstart is raised before the device is
                ' driven.
                Enable_DisableAll(0)
                blnscanstart = True

                If rdgScanner.SelectedIndex = 0 Then

                    SimpleScan()
                    If dsscan.Tables("CHILD").Rows.Count > 0 Then
                        ' After a simple scan that produced pages, focus goes to the blank file
                        ' name box, or import is enabled and focused if a name is already there.
                        If txtSimFlNm.Text.Trim = "" Then
                            txtSimFlNm.Focus()
                        Else
                            btnSimImport.Enabled = True
                            btnSimImport.Focus()
                        End If
                    End If
                Else
                    BatchScan()
                    If dsscan.Tables("CHILD").Rows.Count > 0 Then
                        btnFileDocs.Enabled = True
                        btnFileDocs.Focus()
                    End If
                End If
                ' dscounter is reset to 0 before the first snapshot is serialised, and the session
                ' then moves to scan-more mode with Close acting as "CANCEL".
                dscounter = 0
                SerialiseDataset()
                btnScan.Text = My.Resources.Scanner_btnScan_text
                btnScan.Tag = "SCAN MORE"
                btnClose.Text = My.Resources.Scanner_btnClose_Text
                btnClose.Tag = "CANCEL"

            Else
                If cmbBatFileFormat.SelectedIndex > 2 And rdgScanner.SelectedIndex = 1 Then
                    XtraMessageBox.Show(Message("A238"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If rdgScanner.SelectedIndex = 0 Then
                    SimpleScan_scanmore()
                    If dsscan.Tables("CHILD").Rows.Count > 0 Then
                        btnSimImport.Enabled = True
                        btnSimImport.Focus()
                    End If
                    If txtSimFlNm.Text.Trim = "" Then
                        txtSimFlNm.Focus()
                    End If


                Else
                    BatchScan_scanmore()
                    If dsscan.Tables("CHILD").Rows.Count > 0 Then
                        btnFileDocs.Enabled = True
                        btnFileDocs.Focus()
                    End If
                End If
                ' Each append logs a ScanMore row. PKID is pkChangeid plus one, so the first
                ' append after a fresh scan gets 1 and the next gets 2. Column 3 names the
                ' snapshot from dscounter, for example "Scannerxml_0.xml" when it is 0, and
                ' columns 5 and 6 keep the current file name and page id.
                Dim rowv As DataRow = dtChanges.NewRow
                rowv(0) = pkChangeid + 1
                pkChangeid = pkChangeid + 1
                rowv(1) = ActionId.ScanMore
                rowv(2) = 0
                rowv(3) = "Scannerxml_" & dscounter & ".xml"
                rowv(4) = 0
                rowv(5) = strCurrentfilename
                rowv(6) = iCurrtentPageID
                rowv("ACTION NAME") = My.Resources.Scanner_dtchanges_act_scanmore
                dtChanges.Rows.Add(rowv)
                ' The snapshot is serialised after the change row is added, so it includes that
                ' row.
                SerialiseDataset()

            End If
            ' At this point a format past index 2 in either combo disables the scan button.
            If cmbFileFormat.SelectedIndex > 2 OrElse cmbBatFileFormat.SelectedIndex > 2 Then btnScan.Enabled = False
            If dsscan.Tables("CHILD").Rows.Count > 0 Then
                enable_disable_Ribbon(0)
            End If
            ' Both import states are refreshed, and the undo lookup is rebuilt from the updated
            ' change log.
            enable_Disable_Import(0)
            enable_Disable_Import(1)
            blnscanProf = True
            Update_Dataview_LkpUNDO()
            OptimizeMemory()
            GC.Collect()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            Me.Activate()
            ' The Finally block runs on success, early exit or error. It accepts changes on the
            ' first two tables, drops empty documents from the viewer and focuses the first
            ' document.
            dsscan.Tables.Item(0).AcceptChanges()
            dsscan.Tables.Item(1).AcceptChanges()
            dvScan.DeleteAllEmptyDocument()
            blnscanProf = False
            dvScan.MoveDocumentPosition(DVImageViewer.DVViewer.MoveTo.First)
            ' In batch mode, the focused document's profile data fills the description, the name
            ' and the folder tree. GetSection_Batch runs before the section id is set, so the
            ' section lookup already holds that folder's sections.
            If rdgScanner.SelectedIndex = 1 Then
                Dim oDocInfo As DVImageViewer.DVViewer.DocDetails
                oDocInfo = dvScan.GetFocusedDocInfo
                If oDocInfo Is Nothing = False Then
                    profpropbat.getFileDetailsprofiledata(oDocInfo.DocId)
                    txtBatDesc.Text = profpropbat.Desc
                    txtBatName.Text = profpropbat.FileName
                    setTreeFocusNode(profpropbat.FolderPath)
                    GetSection_Batch(profpropbat.FolderPath)
                    lkpBatSection.EditValue = profpropbat.Sectionid
                End If
            End If

            blnscanProf = True
            dvScan.SetTopRowIndex(0)
            btnScan.Enabled = True
        End Try
    End Sub
#End Region
#Region "Screen Settings"

#End Region

#Region "Profile Datset/datatable "


#Region "datatables to save profile detials, profile properties and changes"

    ''' <summary>
    ''' MASTER holds document rows: a DOCID, a name and a Double ORDERID.
    ''' </summary>
    Private Sub createMasterTable()
        Try
            dtMaster.Columns.Add("DOCID", Type.GetType("System.Int32"))
            dtMaster.Columns.Add("DOCNAME", Type.GetType("System.String"))
            dtMaster.Columns.Add("ORDERID", Type.GetType("System.Double"))
            dtMaster.TableName = "MASTER"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' CHILD holds page rows linked to their document through DOCID, plus an ORDERID and the image
    ''' FILENAME; PAGEID is placed in the primary-key array.
    ''' </summary>
    Private Sub createChildTable()
        Try
            dtChild.Columns.Add("PAGEID", Type.GetType("System.Int32"))
            dtChild.Columns.Add("DOCID", Type.GetType("System.Int32"))
            dtChild.Columns.Add("ORDERID", Type.GetType("System.Double"))
            dtChild.Columns.Add("FILENAME", Type.GetType("System.String"))
            dtChild.TableName = "CHILD"
            Dim pkColumn(1) As DataColumn
            pkColumn(0) = dtChild.Columns(0)
            dtChild.PrimaryKey = pkColumn
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' btnScan_Click fills CHANGES by column index, so this column order must stay as PKID,
    ''' ACTIONID, VIEWMODE, DSNAME, UNDOFLAG, CURRENT_PAGENAME, PAGEID.
    ''' </summary>
    Private Sub createChangesTable()
        Try
            dtChanges.Columns.Add("PKID", Type.GetType("System.Int32"))
            dtChanges.Columns.Add("ACTIONID", Type.GetType("System.Int32"))
            dtChanges.Columns.Add("VIEWMODE", Type.GetType("System.Int32"))
            dtChanges.Columns.Add("DSNAME", Type.GetType("System.String"))
            dtChanges.Columns.Add("UNDOFLAG", Type.GetType("System.Int32"))
            dtChanges.Columns.Add("CURRENT_PAGENAME", Type.GetType("System.String"))
            dtChanges.Columns.Add("PAGEID", Type.GetType("System.Int32"))
            dtChanges.Columns.Add("ACTION NAME", Type.GetType("System.String"))
            dtChanges.TableName = "CHANGES"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Sub
#End Region
#Region "Create datatable to store profile properties and FileDetails"

    ''' <summary>
    ''' Returns a new, detached PROPERTIES table on each call; if building it fails, the error is
    ''' logged and Nothing is returned.
    ''' </summary>
    Private Function createProfileTable() As DataTable
        Try
            Dim dtProp As New DataTable("PROPERTIES")
            Dim dvncol(5) As DataColumn
            dvncol(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
            dvncol(1) = New DataColumn("PROPERTYNAME", Type.GetType("System.String"))
            dvncol(2) = New DataColumn("REQUIREDFIELD", Type.GetType("System.String"))
            dvncol(3) = New DataColumn("DEFAULTVALUE", Type.GetType("System.String"))
            dvncol(4) = New DataColumn("DATATYPE", Type.GetType("System.String"))
            dvncol(5) = New DataColumn("DOCID", Type.GetType("System.Int32"))
            dtProp.Columns.AddRange(dvncol)
            Return dtProp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Returns a new FILEDETAILS table that holds a document's folder, section, description, name,
    ''' profile and file path; on failure it returns Nothing after logging.
    ''' </summary>
    Private Function createFileDetTable() As DataTable
        Try
            Dim dtProp As New DataTable("FILEDETAILS")
            Dim dvncol(7) As DataColumn
            dvncol(0) = New DataColumn("FOLDERPATH", Type.GetType("System.String"))
            dvncol(1) = New DataColumn("SECTION", Type.GetType("System.String"))
            dvncol(2) = New DataColumn("DESC", Type.GetType("System.String"))
            dvncol(3) = New DataColumn("NAME", Type.GetType("System.String"))
            dvncol(4) = New DataColumn("PROFILEID", Type.GetType("System.String"))
            dvncol(5) = New DataColumn("DOCID", Type.GetType("System.Int32"))
            dvncol(6) = New DataColumn("FILENAMEPATH", Type.GetType("System.String"))
            dtProp.Columns.AddRange(dvncol)
            Return dtProp
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region

#End Region

#Region "Batch Scan"
    ''' <summary>
    ''' Frees each GdPicture ADR template handle listed in arrAdrTmplt, then empties the list so a
    ''' rebuild does not keep stale handles.
    ''' </summary>
    Private Function ClearADRTemplates()
        Try
            If arrAdrTmplt.Count > 0 Then
                Dim i As Integer
                For i = 0 To arrAdrTmplt.Count - 1
                    oGdPictureImaging.ADRDeleteTemplate(arrAdrTmplt.Item(i))
                Next
                arrAdrTmplt.Clear()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the templates from strFlSepOption, a comma-separated list whose entries carry an
    ''' ADR id before any "&lt;". For example, "12&lt;a,15" gives ids "12" and "15", and blank
    ''' entries are skipped. It returns True once a template loads, and False on the first load
    ''' failure, when nothing matches, or when an exception is caught.
    ''' </summary>
    Private Function SetAdrtemplate() As Boolean
        Try
            ClearADRTemplates()

            ' Every file in the ADR folder is deleted first, so only files written by this run
            ' remain there.
            Dim dirInfo As New DirectoryInfo(strAdrFoldername)
            Dim files As FileInfo() = dirInfo.GetFiles()
            For Each file1 As FileInfo In files
                file1.Delete()
            Next
            Dim adrtemplate As Integer
            Dim strAdrFlArr() As String
            strAdrFlArr = strFlSepOption.Split(",")
            For Each strAdrNm As String In strAdrFlArr
                If strAdrNm <> "" Then
                    Dim tmpAdrFl As String() = strAdrNm.Split("<")
                    Dim rows = From row In dtADR
                                Where row("ADRID") = tmpAdrFl(0).Trim
                                Select row
                    For Each row As DataRow In rows

                        Dim strADRFl As String = strAdrFoldername
                        Dim strADRName As String = row("ADRNAME")
                        ' The template file's bytes are read from the ADR table by id and written
                        ' into the ADR folder under the row's ADRNAME.
                        Dim Adrbyteini As Byte() = objDB.cmdExecuteScalar("SELECT ADRFILE FROM ADR WHERE ADRID='" & tmpAdrFl(0).Trim.Replace("'", "''") & "'", False)

                        strADRFl = strADRFl & "\" & strADRName
                        File.WriteAllBytes(strADRFl, Adrbyteini)
                        adrtemplate = oGdPictureImaging.ADRCreateTemplateFromFile(strADRFl)
                        ' A zero handle means GdPicture could not build the template, so its
                        ' status goes into the message. Templates created earlier in the run stay
                        ' in arrAdrTmplt.
                        If adrtemplate = 0 Then
                            XtraMessageBox.Show(String.Format(My.Resources.Scanner_ErrMsg, strADRName, oGdPictureImaging.GetStat().ToString()), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        arrAdrTmplt.Add(adrtemplate)
                        SetAdrtemplate = True
                    Next
                End If

            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
#End Region
End Class
