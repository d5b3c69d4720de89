' Imports the files selected on this form into the repository, or stores one file as a new version
' of an existing file. The import button handler checks folder rights, cabinet restriction and
' duplicate names, then calls ImportFileClick. ImportFileClick builds per-file profile details and
' rejects the batch if any file lacks rights or required values. It then imports dsFile and keeps
' importing datasets popped from arrdsfile until none remain. That loop shares state with
' clsFile's static progress-bar flags and the form fields dsFile, dsFile2, arrdsfile and
' dsfilecntr.
Imports DevExpress.XtraEditors

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Import, Add and Cancel stay disabled for the whole run. Every early exit and the Catch block
    ''' re-enable them and close the wait dialog, and Finally always clears blnImport.
    ''' </summary>
    Private Sub ImportFileClick()
        Try
            Dim vt As New clsFile
            ' This is a shared static flag: the first pass shows the progress bar, and later
            ' passes over queued datasets switch it off.
            clsFile.blnShowProgressBar = True

            ' Resets the queue of extra datasets. The loop below takes entries from its end, and
            ' dsfilecntr counts the entries still waiting.
            arrdsfile = New ArrayList
            dsfilecntr = 0

            blnImport = True
            Me.cmdImport.Enabled = False
            Me.btnAdd.Enabled = False
            Me.cmdCancel.Enabled = False

            WaitDialogFrm(My.Resources.App_Validate_Data)
            WaitCursor()

            ' Profile details are built from the tree selection only when the import does not come
            ' from a workflow.
            If blnFromWF = False Then
                Dim arr As New ArrayList
                ' Collects the PATH of each selected node, in selection order.
                For i As Integer = 0 To Me.trvAdd.Selection.Count - 1
                    arr.Insert(i, Me.trvAdd.Selection(i).GetValue("PATH").ToString)
                Next

                ' Only the focused node gets the typed file name and the destination in
                ' cmdPath.Tag, while the other selected nodes get empty name and path. PDFs get
                ' OCR_With_Redact when chkOCR is 1 or blnOCRFolder is set, otherwise
                ' OCRWithoutRedact, and every other file gets OCRNotApplicable. Example: focused
                ' a.pdf plus b.doc gives a.pdf the form's name and an OCR setting, and gives b.doc
                ' empty name and path with OCRNotApplicable.
                For k = 0 To arr.Count - 1
                    If Me.trvAdd.FocusedNode("PATH") = arr(k).ToString Then
                        If arr(k).ToString.ToUpper(Cl_En).EndsWith("PDF") Then
                            Me.PropProf.setFiledetailsprofiledata(arr(k).ToString, Me.txtFilename.Text.Trim, Me.cmdPath.Tag, Me.lkupSection.EditValue, Me.txtDesc.Text.Trim, "", IIf(Me.chkOCR.EditValue = 1 Or blnOCRFolder = True, ProfileProperty.ProfileProperty.OCRProf.OCR_With_Redact, ProfileProperty.ProfileProperty.OCRProf.OCRWithoutRedact), Me.txtNotes.Text.Trim, Me.cmbIcon.Value, Me.lkupWF.EditValue)
                        Else
                            Me.PropProf.setFiledetailsprofiledata(arr(k).ToString, Me.txtFilename.Text.Trim, Me.cmdPath.Tag, Me.lkupSection.EditValue, Me.txtDesc.Text.Trim, "", ProfileProperty.ProfileProperty.OCRProf.OCRNotApplicable, Me.txtNotes.Text.Trim, Me.cmbIcon.Value, Me.lkupWF.EditValue)
                        End If
                    Else
                        If arr(k).ToString.ToUpper(Cl_En).EndsWith("PDF") Then
                            Me.PropProf.setFiledetailsprofiledata(arr(k).ToString, "", "", Me.lkupSection.EditValue, Me.txtDesc.Text.Trim, "", IIf(Me.chkOCR.EditValue = 1 Or blnOCRFolder = True, ProfileProperty.ProfileProperty.OCRProf.OCR_With_Redact, ProfileProperty.ProfileProperty.OCRProf.OCRWithoutRedact), Me.txtNotes.Text.Trim, Me.cmbIcon.Value, Me.lkupWF.EditValue)
                        Else
                            Me.PropProf.setFiledetailsprofiledata(arr(k).ToString, "", "", Me.lkupSection.EditValue, Me.txtDesc.Text.Trim, "", ProfileProperty.ProfileProperty.OCRProf.OCRNotApplicable, Me.txtNotes.Text.Trim, Me.cmbIcon.Value, Me.lkupWF.EditValue)
                        End If
                    End If
                Next

                ' In multiple-file filing, rights are checked for all rows before the HASRIGHTS
                ' query reads FILEDETAILS.
                If Me.rdgFiling.SelectedIndex = 1 Then 'MULTIPLE FILE FILING
                    Me.PropProf.CheckRights_All()
                End If

                ' A single row with HASRIGHTS False aborts the whole batch, so nothing is
                ' imported.
                Dim drs = From n In Me.PropProf.dsFl_Prof.Tables("FILEDETAILS")
                                   Select n
                                   Where n("HASRIGHTS") = False

                If drs.Count > 0 Then
                    Dim dsNotDone As DataSet = Nothing
                    ' dsNotDone starts as Nothing and is read right after this call, so the call
                    ' must supply its table.
                    Call frmWatchFolderFiling.NotDoneFileFolderTable(dsNotDone)

                    ' Column 0 holds the DOCID and column 1 the message. When DYNPATH is present
                    ' it is joined with a backslash, for example FOLDERNAMEPATH "Cab\Fld" and
                    ' DYNPATH "Sub" gives "...at-'Cab\Fld\Sub'".
                    For Each r In drs
                        Dim rowval = dsNotDone.Tables(0).NewRow
                        rowval(0) = r("DOCID").ToString
                        If r("DYNPATH") IsNot DBNull.Value AndAlso r("DYNPATH").ToString <> "" Then
                            rowval(1) = "You do not have sufficient privileges to import at-'" & r("FOLDERNAMEPATH").ToString & "\" & r("DYNPATH").ToString & "'"
                        Else
                            rowval(1) = "You do not have sufficient privileges to import at-'" & r("FOLDERNAMEPATH")
                        End If
                        dsNotDone.Tables(0).Rows.Add(rowval)
                    Next

                    ' The error list is modal and topmost, and the user can retry after it closes.
                    Dim errfrm As New frmErrorFileList(dsNotDone.Tables(0), True)
                    errfrm.TopMost = True
                    errfrm.ShowDialog()
                    Me.cmdImport.Enabled = True
                    Me.btnAdd.Enabled = True
                    Me.cmdCancel.Enabled = True

                    WaitDialogFormClose()
                    DefaultCursorSB()

                    Exit Sub
                Else
                    ' In multiple filing, every SOURCE row must have a detail row. For example, 3
                    ' source rows against 2 FILEDETAILS rows shows A456 and stops.
                    If Me.rdgFiling.SelectedIndex = 1 AndAlso Me.dsTree.Tables(0).Rows.Count <> Me.PropProf.dsFl_Prof.Tables("FILEDETAILS").Rows.Count Then
                        XtraMessageBox.Show(Message("A456"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        WaitDialogFormClose()
                        DefaultCursorSB()
                        Me.cmdImport.Enabled = True
                        Me.btnAdd.Enabled = True
                        Me.cmdCancel.Enabled = True
                        Exit Sub
                    Else
                    End If
                End If
            End If

            ' Validation and building the property dataset are skipped for add-in profiles, and
            ' the required-value checks are also skipped for workflow imports.
            If blnAddinsProfile = False Then
                If Not blnFromWF Then
                    ' True means some required property is still empty.
                    If Me.RequiredFldCheck Then
                        WaitDialogFormClose()
                        DefaultCursorSB()
                        XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.cmdImport.Enabled = True
                        Me.btnAdd.Enabled = True
                        Me.cmdCancel.Enabled = True
                        Exit Sub
                    End If

                    ' Only the False case acts: it shows A556 and stops.
                    If Me.IsMultiplePropValuesAssigned Then
                    Else
                        WaitDialogFormClose()
                        DefaultCursorSB()
                        XtraMessageBox.Show(Message("A556"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.cmdImport.Enabled = True
                        Me.btnAdd.Enabled = True
                        Me.cmdCancel.Enabled = True
                        Exit Sub
                    End If
                End If

                ' dsFile gets a fresh schema before FillProperty writes into it.
                dsFile = Schema_dataset()
                Me.FillProperty()
            End If

            ' Both viewers are released before the files are read for import.
            Me.DvDocViewer1.ReleaseGDPImage()
            Me.DvPDFViewer1.CloseDoc()

            ' Copies the profile NAME onto each SOURCE row with the same DOCID. Only the first
            ' match is used, and an empty NAME leaves the source row unchanged.
            For k = 0 To dsTree.Tables("SOURCE").Rows.Count - 1
                Dim vRow As DataRow = dsTree.Tables("SOURCE").Rows(k)
                Dim pres = From n In Me.PropProf.dsFl_Prof.Tables("FILEDETAILS")
                                     Where n("DOCID") = vRow("DOCID")
                                     Select n

                If pres.Count > 0 Then
                    Dim st As String = pres(0)("NAME")
                    If st <> "" Then
                        vRow("NAME") = st
                    Else
                    End If
                Else
                End If
            Next

            Me.FillContainer()
            ' Counts files across all passes for the progress bar, for example 2 container rows in
            ' dsFile plus queued sets of 3 and 1 gives 6.
            Dim bkcntr As Integer = dsFile.Tables("CONTAINER").Rows.Count
            For p As Integer = 0 To arrdsfile.Count - 1
                Dim ds As DataSet = arrdsfile(p)
                bkcntr = bkcntr + ds.Tables("CONTAINER").Rows.Count
            Next

            clsFile.iFileCount = bkcntr

            ' The bar stays open between passes only while more datasets are queued.
            If arrdsfile.Count > 0 Then
                clsFile.blncloseProgressBar = False
            Else
                clsFile.blncloseProgressBar = True
            End If

            ' Each pass imports the current dsFile, then loads the next queued dataset, and exits
            ' when nothing was loaded.
            Do While True

                ' Builds an SQL IN list from the last path segment of each distinct
                ' DESTINATIONFILEPATH, doubling apostrophes. For example, "A\B\F1" and "F2" become
                ' 'F1','F2'.
                Dim iv = From i In dsFile.Tables("CONTAINER")
                         Select i("DESTINATIONFILEPATH")
                         Distinct

                Dim frdrfl As String = ""
                For Each i In iv
                    Dim st As String = i
                    If st.Contains("\") = True Then
                        st = System.IO.Path.GetFileName(st)
                    End If
                    If frdrfl = "" Then
                        frdrfl = "'" + st.Replace("'", "''") + "'" + ","
                    Else
                        frdrfl += "'" + st.Replace("'", "''") + "'" + ","
                    End If
                Next

                If frdrfl.EndsWith(",") Then
                    frdrfl = frdrfl.Substring(0, frdrfl.Length - 1)
                End If
                ' The query is skipped when no container rows exist, so an empty IN () is never
                ' sent. Results load into dsFile's DESTINATIONFOLDER table.
                If frdrfl <> "" Then
                    objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID IN (" & frdrfl & ")", dsFile, "DESTINATIONFOLDER")
                End If

                WaitDialogFormClose()
                Dim proids As String = ""
                Dim prvals As String = ""
                Dim FilePropID As String = ""
                ' Property IDs, values and profile ID are read for the first SOURCE row only, so
                ' that table must have at least one row. They feed the recent list and auto naming
                ' below.
                Me.PropProf.GetFilePropIdPropval(Me.dsTree.Tables("SOURCE").Rows(0)("PATH").ToString, proids, prvals, FilePropID)

                Dim blnApplyAutoNaming As Boolean = False
                Dim FileNameOnly As String = ""

                ' Auto naming takes the first container file name without its extension, for
                ' example "Invoice.pdf" gives "Invoice".
                If IsAutoNamingApplied(FilePropID) = False Then
                    blnApplyAutoNaming = True
                    FileNameOnly = System.IO.Path.GetFileNameWithoutExtension(dsFile.Tables("CONTAINER").Rows(0)("FILENAME").ToString)
                End If

                DefaultCursorSB()
                ' Lets the form repaint after the wait dialog closes and before the long import
                ' call.
                Application.DoEvents()
                Me.LastImportFileID = ""
                Me.LastImportFileName = ""

                ' After the import, the newest file ID and name come from clsFile's static fields.
                ' Add-in and PDF-printer imports also store the ID in strfileIdPath(1).
                clsFile.Import()
                MelranexBL.mainmodule.dsAICap.Clear()

                If impFrom = ImportFrom.Addins Or impFrom = ImportFrom.PDFPrinter Then
                    Me.strfileIdPath(1) = clsFile.strMaxFileID
                End If

                Me.LastImportFileID = clsFile.strMaxFileID
                Me.LastImportFileName = clsFile.strMaxFileName

                If blnEnterpriseEdition Then
                    Dim dtprof As New DataTable
                    Dim dcollexpr(3) As DataColumn
                    dcollexpr(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
                    dcollexpr(1) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
                    dcollexpr(2) = New DataColumn("PROFILEID", Type.GetType("System.String"))
                    dtprof.Columns.AddRange(dcollexpr)

                    ' IDs are split on commas and values on ♠, then paired by index, so prvals
                    ' must yield at least as many parts as proids. For example, "P1,P2" with "x♠y"
                    ' gives rows (P1,x) and (P2,y).
                    Dim iproids() As String = proids.Split(",")
                    Dim iprvals() As String = prvals.Split("♠")

                    For m = 0 To iproids.Length - 1
                        Dim objrow As DataRow = dtprof.NewRow
                        objrow("PROPERTYID") = iproids(m).ToString
                        objrow("PROPERTYVALUE") = iprvals(m).ToString
                        objrow("PROFILEID") = FilePropID
                        dtprof.Rows.Add(objrow)
                        dtprof.AcceptChanges()
                    Next

                    PropProf.SaveToRecentList(dtprof)

                    ' Saves the file name as both FILENAME and FILENAMEIDVALUE of a type 1
                    ' template for the current user and profile, with INTID 0 and no
                    ' FILETEMPLATEID.
                    If blnApplyAutoNaming Then
                        Dim colhead As New ArrayList
                        Dim parval As New ArrayList
                        colhead.Add("INTID")
                        parval.Add(0)

                        colhead.Add("FILETEMPLATEID")
                        parval.Add(DBNull.Value)

                        colhead.Add("USERID")
                        parval.Add(strUserId)

                        colhead.Add("TEMPLATETYPE")
                        parval.Add(1)

                        colhead.Add("PROFILEID")
                        parval.Add(FilePropID)

                        colhead.Add("FILENAME")
                        parval.Add(FileNameOnly)

                        colhead.Add("FILENAMEIDVALUE")
                        parval.Add(FileNameOnly)

                        colhead.Add("PUBLICPRIVATE")
                        parval.Add(0)

                        objDB.storeProcedureNonQuery("FNT_SAVEDATA", colhead, parval)
                    End If
                End If

                ' Clears dsFile's tables before the next dataset is copied in.
                dsFile.Tables.Clear()

                ' Pops from the end of the queue: with dsfilecntr at 2, index 1 is imported next
                ' and index 0 after it.
                If dsfilecntr >= 1 Then
                    dsFile2 = arrdsfile(dsfilecntr - 1)
                    dsfilecntr = dsfilecntr - 1
                    clsFile.blnShowProgressBar = False
                End If

                ' Once the counter reaches zero, the next Import call is told to close the
                ' progress bar.
                If dsfilecntr = 0 Then
                    clsFile.blncloseProgressBar = True
                End If

                ' dsFile2 is reset after copying, so the following pass exits unless another
                ' dataset is popped.
                If dsFile2 IsNot Nothing Then
                    dsFile = dsFile2.Copy
                    dsFile2 = Nothing
                Else
                    Exit Do
                End If
            Loop

            ' Multiple filing remembers the chosen profile in the user's settings.
            If Me.rdgFiling.SelectedIndex = 1 Then
                objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.PROFILENAME, PropProf.ProfileId.ToString)
            End If

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            Application.DoEvents()
        Catch ex As Exception
            WaitDialogFormClose()
            DefaultCursorSB()
            Me.cmdImport.Enabled = True
            Me.btnAdd.Enabled = True
            Me.cmdCancel.Enabled = True
            WriteLog(ex.ToString)
            ' show_error chooses between the full exception text and a short message box.
            If show_error = True Then MsgBox(ex.ToString)
            If show_error = False Then XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            blnImport = False
        End Try
    End Sub


    ''' <summary>
    ''' In single filing with DynamicFillingMode 2, the NEWFILE right and the cabinet restriction
    ''' are checked on strFolderHeader. Failing either closes the form with Cancel. A duplicate name
    ''' keeps the form open with focus on the file name. Every other mode imports only if
    ''' CheckIfOKAutofillingWithFolder passes.
    ''' </summary>
    Public Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click

        If Me.rdgFiling.SelectedIndex = 0 AndAlso Me.PropProf.DynamicFillingMode = 2 Then
            If FileFolderRight(strFolderHeader, MainModule.RIGHT.NEWFILE, Nothing) = True Then
                If IsCabinetRestricted(strFolderHeader) = False Then
                    ' Counts non-deleted files in the folder whose upper-cased name matches the
                    ' typed name, with apostrophes doubled.
                    If Me.ImportFromNewDocument = True AndAlso objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID ='" & Replace(strFolderHeader, "'", "''") & "' AND FILEDELETEFLAG='N' " & _
                                                                   " AND UPPER(FILENAME) = '" & Replace(Me.txtFilename.Text.Trim.ToUpper, "'", "''") & "'", False) > 0 Then
                        XtraMessageBox.Show(Message("A383"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.txtFilename.Focus()
                        Exit Sub
                    Else
                    End If

                    ImportFileClick()
                Else
                    ' A412 takes a line break as its {0} argument.
                    XtraMessageBox.Show(String.Format(Message("A412"), vbCrLf), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    Me.Close()
                    Application.DoEvents()
                End If
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Application.DoEvents()
            End If
        Else
            If CheckIfOKAutofillingWithFolder() Then
                ImportFileClick()
            Else
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the first entry of arrImpFilesFolders as a new version of fileid. The saved name
    ''' keeps the old name and takes the new file's extension, for example filename "Report.docx"
    ''' with a new "x.pdf" gives "Report.pdf". Cancelling the notes dialog shows this form again and
    ''' returns False, and an exception is logged and also returns False.
    ''' </summary>
    Private Function ImportNewVersion(ByVal fileid As String, ByVal filename As String) As Boolean
        Dim sExtName As String = System.IO.Path.GetFileNameWithoutExtension(filename) & System.IO.Path.GetExtension(Me.arrImpFilesFolders(0))
        Dim mynotes As New frmAddVersionNotes
        Try
            If mynotes.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim colhead As New ArrayList
                Dim parval As New ArrayList
                Dim parout As New ArrayList
                Dim parretval As New ArrayList
                Dim datatypes As New ArrayList
                Dim datalen As New ArrayList

                ' Only the last path segment of fileid is sent as SRCFILEID.
                fileid = System.IO.Path.GetFileName(fileid)

                ' Each parameter adds one entry to colhead, parval, parout, datatypes and datalen.
                ' The entries must stay at the same index and in this order.
                colhead.Add("SRCFILEID")
                parval.Add(fileid)
                parout.Add(1)
                datatypes.Add(SqlDbType.Char)
                datalen.Add(10)

                colhead.Add("CURRENTUSER")
                parval.Add(strUserId)
                parout.Add(1)
                datatypes.Add(SqlDbType.Char)
                datalen.Add(6)

                colhead.Add("SAVEASEXTNAME")
                parval.Add(sExtName)
                parout.Add(1)
                datatypes.Add(SqlDbType.NVarChar)
                datalen.Add(255)

                colhead.Add("SAVEASDOCUMENT")
                ' The whole file is read into memory, and its length becomes the parameter size.
                Dim Data As Byte() = GetBytesFromFile(Me.arrImpFilesFolders(0))
                parval.Add(Data)
                parout.Add(1)
                datatypes.Add(SqlDbType.VarBinary)
                datalen.Add(Data.Length)

                colhead.Add("THUMB")
                parout.Add(1)
                datatypes.Add(SqlDbType.VarBinary)
                Dim pagecnt As Integer = 0
                Dim th As Double
                Dim thmV As Byte() = createthumbnailDevexpress(Me.arrImpFilesFolders(0), WT, HT, pagecnt, 1)
                ' Without a thumbnail, DBNull.Value is sent with length 0.
                If Not (thmV Is Nothing) Then
                    parval.Add(thmV)
                    If Not (thmV Is DBNull.Value) Then
                        th = thmV.Length
                    Else
                        th = 0
                    End If
                Else
                    parval.Add(DBNull.Value)
                    th = 0
                End If
                datalen.Add(th)

                colhead.Add("PGCOUNT")
                parval.Add(pagecnt)
                parout.Add(1)
                datatypes.Add(SqlDbType.Int)
                datalen.Add(4)

                colhead.Add("VERNOTE")
                parval.Add(mynotes.txtVerNotes.Text.Trim)
                parout.Add(1)
                datatypes.Add(SqlDbType.NVarChar)
                datalen.Add(255)

                objDB.storeProcedureNonQuery("IMPORTNEWFILEVERSION", colhead, parval, parout, parretval, datatypes, datalen)

                ' Mail files (.MSG or .EML) are recorded in mailEntryIdPathCollection against
                ' their file ID, but only when a SOURCE table exists.
                If (System.IO.Path.GetExtension(Me.arrImpFilesFolders(0)).ToString.ToUpper = ".MSG" Or System.IO.Path.GetExtension(Me.arrImpFilesFolders(0)).ToString.ToUpper = ".EML") AndAlso _
                    Me.dsTree.Tables("SOURCE") IsNot Nothing Then
                    mailEntryIdPathCollection.Add(Me.arrImpFilesFolders(0), fileid)
                Else
                End If

                ' The list is set to Nothing, so this form instance cannot run another version
                ' import unless it is reassigned.
                Me.arrImpFilesFolders.Clear()
                Me.arrImpFilesFolders = Nothing
                colhead = Nothing
                parval = Nothing
                parout = Nothing
                parretval = Nothing
                datatypes = Nothing
                datalen = Nothing

                ' Refreshes the main view before this form closes.
                objMain.mnuRefresh_ItemClick(Nothing, Nothing)
                Me.Close()
                Application.DoEvents()

                Return True
            Else
                Me.Visible = True
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
            Return False
        Finally
            mynotes.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns True when any PROPERTIES row marked REQUIREDFIELD "True" has a null or empty
    ''' PROPERTYVALUE.
    ''' </summary>
    Private Function RequiredFldCheck() As Boolean
        Try
            Dim drs = From n In Me.PropProf.dsFl_Prof.Tables("PROPERTIES")
                               Where n("REQUIREDFIELD") = "True" And (n("PROPERTYVALUE") Is DBNull.Value OrElse n(Trim("PROPERTYVALUE")) = "")

            Dim drq = From n In drs
                                Select n

            If drq.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Function
End Class
