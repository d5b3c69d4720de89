' Files the items selected in the watch folder grid into the destination chosen in trvFilingLoc,
' all inside one click handler of the frmWatchFolderFiling form. The handler first makes sure each
' selected row has profile data in the shared ProfPropWF.dsFl_Prof tables, then runs the settings
' and rights checks, and returns with the button re-enabled when a check fails. Next it splits on
' the watch folder's LOCAL_GLOBALWATCHFOLDER flag. Local items are grouped by destination and
' handed to a frmAddFileFolder instance. Server items are read back through stored procedures into
' dsTree, shaped into the dsFile tables and passed to clsFile.Import. At the end it reloads the
' tree and grid, and moves the grid focus or the viewer to a remaining item.
Imports System.IO
Imports dvProfile.ProfileProperty
Imports DVCommon.ModMain
Imports MelranexBL.BusinessCollection.FolderSecurity
Imports MelranexBL.BusinessCollection.FileSecurity
Imports MelranexBL.BusinessCollection
Imports MelranexBL.BusinessCollection.DataTransfer
Imports MelranexBL.BusinessCollection.FolderStructure
Imports MelranexBL.BusinessCollection.FileStructure
Imports MelranexBL.BusinessCollection.UserAdmin
Imports MelranexBL.BusinessCollection.RecordManagement
Imports MelranexBL.BusinessCollection.FolderTemplate
Imports MelranexBL.BusinessCollection.FileTemplate
Imports MelranexBL.BusinessCollection.DDLogic
Imports MelranexBL.BusinessCollection.Search
Imports MelranexBL.BusinessCollection.WorkFlow
Imports DevExpress.XtraTreeList.Nodes.Operations
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Repository
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.Pdf
Imports System.Drawing.Drawing2D
Imports DVCommon.ModuleFunction
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports pdftron.PDF
Imports ajaxPDFXCtrl
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports System.Web
Imports Microsoft.VisualBasic.ApplicationServices
Imports Microsoft.Office.Core
Imports DevExpress.XtraEditors.Controls
Imports Microsoft.Office.Interop.Word
Imports MelranexBL.BusinessCollection.User
Imports DevExpress.XtraBars.Docking
Imports dvClient.frmReplaceRename
Imports DevExpress.LookAndFeel
Imports MelranexBL.BusinessCollection.FileAttachment
Imports ProfPropWF = dvProfile.ProfileProperty.ProfileProperty
Imports MelranexBL.BusinessCollection.APIServices
Imports MelranexBL.BusinessCollection.APIServices.dvWatchFolderApi
Imports pdftron.SDF
Imports System.Drawing


Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs the whole filing pass for the selected grid rows. The button is disabled while the pass
    ''' runs and re-enabled on each early return and at the normal end. strOriPath ends up holding
    ''' the ID of the last "PATH♠ID" entry examined by the import loops, and the viewer branch at
    ''' the end uses it to drop that item from the picture list.
    ''' </summary>
    Private Sub btnFilling_Click(sender As System.Object, e As System.EventArgs) Handles btnFilling.Click
        Dim folder As String
        ' Holds one "PATH♠ID" string per selected row. Entries already sent to an import batch are
        ' overwritten with -99 so that later destination folders skip them.
        Dim alll_File_Folder As New ArrayList
        ' Set from the KEEPORIGINALDATE column. It drives chkOriSystem in the local branch and
        ' decides whether source dates are copied in the server branch.
        Dim skipExistingFile As Boolean
        Dim deleteFromSource As Boolean
        Dim strOriPath As String
        Try
            ' Running counter used as a temporary FOLDERID for each FOLDERSTRUCTURE row built in
            ' the server branch. It is never reset between destination folders, so the values keep
            ' increasing across the whole click.
            Dim filecount As Integer = 0
            Dim fcnt As Integer
            Dim dsStruct As DataSet
            Dim Ds As DataSet

            btnFilling.Enabled = False


            dsStruct = New DataSet

            ' Nothing is selected: leave at once, without touching the profile tables.
            If gvFiledata.SelectedRowsCount = 0 Then
                btnFilling.Enabled = True
                Exit Sub
            End If

            ' Remembered so the grid can refocus the same row handle after FillWFGrid refills it
            ' near the end.
            Dim rowFocusedIndex = gvFiledata.FocusedRowHandle

            Dim ipath As Integer

            ' Row handles of all selected rows. The checking loops below walk this array, and the
            ' import branches read the selection again; it is still the same then because the grid
            ' is only refilled near the end.
            Dim arrFocusedRowIndexs As Array = gvFiledata.GetSelectedRows


            For ipath = 0 To arrFocusedRowIndexs.Length - 1
                ' A row that already has a FILEDETAILS entry keyed by its PATH keeps the profile
                ' data entered earlier. Only rows without one get default mapped values here, so
                ' running this loop again adds no second entry for the same path.
                If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Where(Function(N) N("DOCID") = gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "PATH")).Select(Function(N) N).Count = 0 Then
                    Dim strfilepath As String = CType(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "PATH"), String)
                    ' The destination is the PATH column of the node focused in the filing
                    ' location tree, so every new entry gets the same destination.
                    Dim outputDir As String = CType(trvFilingLoc.FocusedNode("PATH"), String)

                    '7403/7404: Systray is crashing while importing in 19.0.3.1


                    Dim strMapDocId As String = ProfPropWF.SetMappedFileName(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "PATH").ToString, Path.GetExtension(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "NAME").ToString), "", Nothing)

                    Dim strMapDocdesc As String
                    ' A batch description typed in txtBatDesc overrides the per-file mapped
                    ' description for every row. An empty or whitespace-only box falls back to
                    ' SetMappedFileDesc. The notes below follow the same rule with txtNotes and
                    ' SetMappedDocNotes.
                    If txtBatDesc.Text.Trim = "" Then
                        strMapDocdesc = ProfPropWF.SetMappedFileDesc(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "PATH").ToString, "", Nothing)
                    Else
                        strMapDocdesc = txtBatDesc.Text.Trim
                    End If


                    Dim strMapDocNotes As String
                    If txtNotes.Text.Trim = "" Then
                        strMapDocNotes = ProfPropWF.SetMappedDocNotes(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(ipath), "PATH").ToString, "", Nothing)
                    Else
                        strMapDocNotes = txtNotes.Text.Trim
                    End If
                    'setfiledetailsprofiledata(file name, mappe doc id, dir path,section, mapp desc, selected profile id, ocr flag, docnotes, doc icon)
                    ProfPropWF.setfiledetailsprofiledata(strfilepath, strMapDocId, outputDir, lkpBatSection.EditValue, strMapDocdesc, "", ProfileProperty.ProfileProperty.OCRProf.Import, strMapDocNotes, cmbIcon.Value, lkupWF.EditValue, "", False, False, True, Nothing)
                End If
            Next

            Dim FolPath As String
            ' FolPath carries the FOLDERPATH of the last FILEDETAILS row matched for the current
            ' folder row. blnDuplicate stops the scan once the user has accepted mixed
            ' destinations.
            Dim blnDuplicate As Boolean = False
            For fcnt = 0 To arrFocusedRowIndexs.Length - 1
                If blnDuplicate Then
                    Exit For
                End If
                ' Only rows tagged "b" are checked for being filed to more than one destination.
                ' For each one, the FOLDERPATH of the last matching FILEDETAILS row becomes the
                ' reference, and every matching row is compared with it. Example: two entries
                ' keyed by the same path with FOLDERPATH A and B set FolPath to B; the entry with
                ' A differs, so the question is asked.
                If gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "TAG").ToString = "b" Then

                    Dim objFolPath = ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Select(Function(N) N).Where(Function(N) N("DOCID") = gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "PATH"))
                    If objFolPath.Count > 0 Then
                        For Each drFol In objFolPath
                            FolPath = drFol("FOLDERPATH")
                        Next
                    End If

                    Dim dsf = ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Select(Function(N) N).Where(Function(N) N("DOCID") = gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "PATH"))
                    If dsf.Count > 0 Then
                        For Each drf In dsf
                            If drf("FOLDERPATH") <> FolPath Then
                                'a chk if all file in diff. folder then preesnt a msg 
                                'user want to import? yes import two diff folder in filing r
                                ' If user say no n retuan 
                                Dim ans As DialogResult = XtraMessageBox.Show(Me, Message("A337"), DVCommon.ModMain.strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                                ' Answering No cancels the whole filing before anything is
                                ' imported. Yes accepts mixed destinations for all remaining rows,
                                ' which is why the outer loop ends as well.
                                If ans = DialogResult.No Then
                                    btnFilling.Enabled = True
                                    Exit Sub
                                Else
                                    blnDuplicate = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If


            Next

            ' Reads the watch folder settings. When the focused tree node has WFSTATUS set and a
            ' tag starting with "WD", the tag is used as an FFID and the watch folder is found
            ' through WATCHFILEFOLDERSTRUCTURE. Otherwise the tag is used directly as the WFID.
            ' Single quotes in the tag are doubled before it is placed in the SQL text.
            If CBool(trvWF.FocusedNode("WFSTATUS")) Then
                If Replace(trvWF.FocusedNode.Tag, "'", "''").StartsWith("WD") Then
                    dsStruct = objDB.cmdDataset(String.Format("SELECT KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER FROM WATCHFOLDER WHERE WFID=(SELECT WFID FROM WATCHFILEFOLDERSTRUCTURE WHERE FFID='{0}')", Replace(trvWF.FocusedNode.Tag, "'", "''")))
                Else
                    dsStruct = objDB.cmdDataset(String.Format("SELECT KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER FROM WATCHFOLDER WHERE  WFID = '{0}'", Replace(trvWF.FocusedNode.Tag, "'", "''")))
                End If
            Else
                dsStruct = objDB.cmdDataset(String.Format("SELECT KEEPORIGINALDATE,DELETEFROMSOURCE,FOLDERPATH,LOCAL_GLOBALWATCHFOLDER FROM WATCHFOLDER WHERE  WFID = '{0}'", Replace(trvWF.FocusedNode.Tag, "'", "''")))
            End If

            If gvFiledata.SelectedRowsCount >= 1 Then
                ' folder receives the last segment of the destination path, without extension. The
                ' local branch does not read it again, and the server branch overwrites it for
                ' each destination.
                folder = Path.GetFileNameWithoutExtension(trvFilingLoc.FocusedNode("PATH").ToString)
            End If

            For fcnt = 0 To arrFocusedRowIndexs.Length - 1
                ' Rows tagged "b" are expanded through getAll_filesFolders. A watch folder without
                ' WFSTATUS passes the row's PATH; otherwise the row's ID is passed together with
                ' its PATH.
                If gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "TAG").ToString = "b" Then
                    If trvWF.FocusedNode("WFSTATUS") = False Then
                        getAll_filesFolders(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "PATH"), False, False, "")

                    Else
                        getAll_filesFolders(gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "ID"), True, False, gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "PATH"))
                    End If
                ElseIf gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "TAG").ToString = "c" Then
                    ' A row tagged "c" that has no FILEDETAILS entry under its ID gets every
                    ' PROPERTIES value keyed by that ID set to an empty string before import.
                    If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Where(Function(N) N("DOCID") = gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "ID")).Select(Function(N) N).Count = 0 Then
                        For Each drower In ProfPropWF.dsFl_Prof.Tables("PROPERTIES").AsEnumerable.Select(Function(N) N).Where(Function(N) N("DOCID") = gvFiledata.GetRowCellValue(arrFocusedRowIndexs(fcnt), "ID"))
                            drower("PROPERTYVALUE") = ""
                        Next
                    End If
                End If
            Next


            'Cartegory 6971 added consumer code
            If CheckParameters() = False Then
                ' When CheckParameters returns False the import stops here: the button is
                ' re-enabled and nothing is filed.
                btnFilling.Enabled = True
                Exit Sub
            End If

            If rdgFiling.SelectedIndex = 1 Then
                ' CheckRights_All is called only for the second filing option, before HASRIGHTS is
                ' read below.
                ProfPropWF.CheckRights_All()
            End If


            Dim obj = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS")
                     Where N("HASRIGHTS") = False
                     Select N
            ' Any FILEDETAILS row whose HASRIGHTS is False blocks the whole import. Ds is passed
            ' to NotDoneFileFolderTable and its first table then gets one row per blocked entry.
            ' Each row holds the entry's DOCID and a message naming the destination folder,
            ' extended by DYNPATH when one is set.
            If obj.Count > 0 Then
                NotDoneFileFolderTable(Ds)
                'Cartegory 6971 next row
                For Each rw As DataRow In obj

                    Dim dr As DataRow = Ds.Tables(0).NewRow
                    dr(0) = rw("DOCID").ToString
                    'Cartegory 6971 next row
                    If rw("DYNPATH") IsNot DBNull.Value AndAlso rw("DYNPATH") <> "" Then
                        dr(1) = "You do not have sufficient privileges to import at-'" & rw("FOLDERNAMEPATH").ToString & "\" & rw("DYNPATH").ToString & "'"
                    Else
                        dr(1) = "You do not have sufficient privileges to import at-'" & rw("FOLDERNAMEPATH")
                    End If
                    Ds.Tables(0).Rows.Add(dr)

                Next
                ' The error list is shown TopMost and modal, so the user must close it before the
                ' button is re-enabled and the handler returns.
                Dim objError As New frmErrorFileList(Ds.Tables(0), True)
                objError.TopMost = True
                objError.ShowDialog()
                btnFilling.Enabled = True
                Exit Sub
            End If

            ' In viewer modes, the document open in GdViewerWatchFolder is closed before any file
            ' is moved or imported.
            If ViewMode = ViewerMode.LWViewer OrElse ViewMode = ViewerMode.SWViewer Then
                GdViewerWatchFolder.CloseDocument()
            End If

            ' Column 0 is KEEPORIGINALDATE and column 1 is DELETEFROMSOURCE, matching the order in
            ' the SELECT above. The backup path is the stored FOLDERPATH for a local watch folder,
            ' and column 1 of the focused tree node otherwise.
            If dsStruct.Tables(0).Rows.Count > 0 Then
                skipExistingFile = dsStruct.Tables(0).Rows(0).Item(0)
                deleteFromSource = dsStruct.Tables(0).Rows(0).Item(1)


                If dsStruct.Tables(0).Rows(0).Item("LOCAL_GLOBALWATCHFOLDER") = False Then
                    strWFBackupPath = dsStruct.Tables(0).Rows(0).Item(2)
                Else
                    strWFBackupPath = trvWF.FocusedNode(1).ToString
                End If
            End If


            blnWFimport = True
            ' blnWFimport marks that a watch folder import is under way. This branch test reads
            ' Rows(0) directly, so if the settings query returned no row the exception goes to the
            ' Catch at the end.
            If dsStruct.Tables(0).Rows(0).Item("LOCAL_GLOBALWATCHFOLDER") = False Then
                ' A local watch folder keeps a backup of the source only when files are not
                ' deleted from it.
                If Not deleteFromSource Then
                    blnWFBackup = True
                Else
                    blnWFBackup = False
                End If
                ' Both selection paths build the same list. Each selected row with a non-null PATH
                ' becomes "PATH♠ID"; for example, PATH C:\In\a.pdf and ID 12 give
                ' "C:\In\a.pdf♠12".
                If blnWFClickGrid = True Then

                    Dim selRowHandles As Array = gvFiledata.GetSelectedRows

                    For index = 0 To selRowHandles.Length - 1

                        If Not IsDBNull(gvFiledata.GetRowCellValue(selRowHandles(index), "PATH")) Then
                            alll_File_Folder.Add(String.Format("{0}♠{1}", gvFiledata.GetRowCellValue(selRowHandles(index), "PATH"), gvFiledata.GetRowCellValue(selRowHandles(index), "ID")))
                        End If

                    Next


                Else
                    For Each selRowHandle As Integer In gvFiledata.GetSelectedRows
                        If Not IsDBNull(gvFiledata.GetRowCellValue(selRowHandle, "PATH")) Then
                            alll_File_Folder.Add(String.Format("{0}♠{1}", gvFiledata.GetRowCellValue(selRowHandle, "PATH"), gvFiledata.GetRowCellValue(selRowHandle, "ID")))
                        End If
                    Next
                End If

                ' Each distinct FOLDERPATH in FILEDETAILS becomes one import batch, handled by its
                ' own frmAddFileFolder.
                Dim objFolder = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS")
                                Select N("FOLDERPATH")

                Dim desFolder As Object = objFolder.Distinct

                Dim alldir As New ArrayList
                For Each drow As String In desFolder
                    alldir.Add(drow)
                Next
                For idir As Integer = 0 To alldir.Count - 1
                    Dim strFolderPath As String = CStr(alldir(idir))
                    Dim arrExis As ArrayList = New ArrayList

                    For intX As Integer = 0 To alll_File_Folder.Count - 1
                        Dim strAll_FileFolder As String = CType(alll_File_Folder(intX), String)
                        Dim arrselRowHandles As String() = strAll_FileFolder.Split("♠")

                        ' An entry taken by an earlier batch holds the integer -99. It converts to
                        ' the string "-99", which has no ♠, so element 0 of the split is "-99" and
                        ' the entry is skipped.
                        If arrselRowHandles(0) = "-99" Then
                            Continue For
                        End If

                        strOriPath = arrselRowHandles(1)
                        ' An entry joins this batch when FILEDETAILS has a row whose DOCID equals
                        ' the entry's ID and whose TAG is not "d". Its PATH is collected and the
                        ' entry is marked -99, so no other batch imports it again.
                        If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Where(Function(N) N("DOCID") = arrselRowHandles(1) And N("TAG") <> "d").Select(Function(N) N).Count > 0 Then
                            arrExis.Add(arrselRowHandles(0))
                            alll_File_Folder(intX) = -99

                        End If
                    Next
                    ' A folder with no matching entries creates no import form.
                    If arrExis.Count = 0 Then
                        Continue For

                    End If

                    ' The import form is driven from code here: its options are copied from the
                    ' watch folder settings instead of being set by the user.
                    frmImport = New frmAddFileFolder(strFolderPath, False)
                    frmImport.blnFromWF = True
                    frmImport.arrImpFilesFolders.AddRange(arrExis)
                    frmImport.chkOriSystem.Checked = skipExistingFile
                    frmImport.chkImportDelete.Checked = deleteFromSource

                    ' intFolderPathLength is the position of the last backslash in the first
                    ' collected path only. For example, C:\Scan\inv.pdf gives 7.
                    frmImport.intFolderPathLength = arrExis(0).LASTINDEXOF("\")
                    ' AddFileFolder fills frmImport.dsTree, and the rename pass below edits that
                    ' dataset before the import runs.
                    frmImport.AddFileFolder(arrExis, Nothing)


                    For Each drow As DataRow In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows

                        ' Applies names edited in the profile data. A FILEDETAILS row whose NAME
                        ' differs from the file name in its DOCID renames the matching dsTree
                        ' rows. For a folder ("F"), the DIR is rebuilt from its parent plus the
                        ' new name, and every other SOURCE row under the old DIR moves to the new
                        ' prefix. An "EF" row only gets its own DIR rebuilt.
                        If drow("NAME") <> "" Then
                            If drow("NAME") <> Path.GetFileName(drow("DOCID").ToString) Then
                                Dim drowtree = From N In frmImport.dsTree.Tables(0) Where N("PATH") = drow("DOCID") Select N

                                If drowtree.Count > 0 Then
                                    For Each dw As DataRow In drowtree
                                        dw("NAME") = drow("NAME").ToString.Trim
                                        If dw("FILEFOLDER").ToString = "F" Then
                                            Dim oldPath As String = dw("DIR").ToString
                                            dw("DIR") = Path.GetDirectoryName(oldPath) & "\" & dw("NAME").ToString
                                            ' For a top-level path such as \Old, GetDirectoryName
                                            ' returns \, so appending "\" and the name gives
                                            ' \\New. Dropping the first character leaves \New.
                                            If dw("DIR").ToString.StartsWith("\\") Then
                                                dw("DIR") = dw("DIR").ToString.Substring(1)
                                            End If
                                            For folIndex As Integer = 0 To frmImport.dsTree.Tables("SOURCE").Rows.Count - 1
                                                ' Children keep their tail: with oldPath \Old and
                                                ' new DIR \New, a child DIR \Old\a.pdf becomes
                                                ' \New\a.pdf through ReplaceFirstOccurrence. The
                                                ' renamed row itself is excluded by its PATH.
                                                If frmImport.dsTree.Tables("SOURCE").Rows(folIndex)("DIR").ToString.StartsWith(oldPath) And frmImport.dsTree.Tables("SOURCE").Rows(folIndex)("PATH").ToString <> dw("PATH").ToString Then
                                                    frmImport.dsTree.Tables("SOURCE").Rows(folIndex)("DIR") = ReplaceFirstOccurrence(frmImport.dsTree.Tables("SOURCE").Rows(folIndex)("DIR"), oldPath, dw("DIR"))
                                                End If
                                            Next
                                        ElseIf dw("FILEFOLDER").ToString = "EF" Then
                                            Dim folderPath As String = dw("DIR").ToString
                                            dw("DIR") = Path.GetDirectoryName(folderPath) & "\" & dw("NAME").ToString
                                            If dw("DIR").ToString.StartsWith("\\") Then
                                                dw("DIR") = dw("DIR").ToString.Substring(1)
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next

                    ' The filing option and the same profile DataSet object are handed to the form
                    ' before cmdImport_Click runs, so the import uses the profile values edited
                    ' here.
                    frmImport.rdgFiling.SelectedIndex = Me.rdgFiling.SelectedIndex
                    frmImport.PropProf.dsFl_Prof = ProfPropWF.dsFl_Prof
                    frmImport.cmdImport_Click(sender, e)
                    ' blnServerWF is cleared after each batch, and the import form is disposed
                    ' before the next destination is handled.
                    blnServerWF = False
                    frmImport.Dispose()

                Next
                ' Counts for the local watch view are refreshed once, after all batches.
                Refresh_Count_LW()
            Else

                ' Server watch folders: blnServerWF is set for the whole server import, and no
                ' backup is kept.
                blnServerWF = True
                blnWFBackup = False
                Dim finalArray As New ArrayList

                Dim selRowHandles As Array = gvFiledata.GetSelectedRows

                For index = 0 To selRowHandles.Length - 1

                    If Not IsDBNull(gvFiledata.GetRowCellValue(selRowHandles(index), "PATH")) Then
                        alll_File_Folder.Add(String.Format("{0}♠{1}", gvFiledata.GetRowCellValue(selRowHandles(index), "PATH"), gvFiledata.GetRowCellValue(selRowHandles(index), "ID")))
                    End If

                Next

                Dim strAll_FileFolder As String


                Dim objFolder = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS")
                                Select N("FOLDERPATH")

                Dim desFolder As Object = objFolder.Distinct

                Dim alldir As New ArrayList
                For Each drow As String In desFolder
                    alldir.Add(drow)
                Next
                For Dindex = 0 To alldir.Count - 1
                    ' Each distinct destination folder gets a fresh dsTree and finalArray. Unlike
                    ' the local branch, this branch collects the IDs (element 1) of the entries,
                    ' because they are passed as OBJID to the stored procedure below.
                    dsTree = New DataSet
                    Dim strFolderPath As String = CStr(alldir(Dindex))
                    finalArray = New ArrayList

                    For intX As Integer = 0 To alll_File_Folder.Count - 1
                        strAll_FileFolder = alll_File_Folder(intX)
                        Dim arrselRowHandles As String() = strAll_FileFolder.Split("♠")

                        If arrselRowHandles(0) = "-99" Then
                            Continue For
                        End If

                        strOriPath = arrselRowHandles(1)

                        If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable.Where(Function(N) N("DOCID") = arrselRowHandles(1) And N("TAG") <> "d").Select(Function(N) N).Count > 0 Then
                            finalArray.Add(arrselRowHandles(1))
                            alll_File_Folder(intX) = -99

                        End If
                    Next

                    If finalArray.Count = 0 Then
                        Continue For
                    End If
                    ' folder now names this batch's destination and is written into every
                    ' CONTAINER and FOLDERSTRUCTURE row built below.
                    folder = strFolderPath
                    ' SELECTFDFLFROMWF is called once per ID with the same dsTree and table name,
                    ' so each call adds its rows to GETFILEFOLDER. arrParam and arrValue are
                    ' recreated before each call.
                    For iFinal As Integer = 0 To finalArray.Count - 1
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("OBJID")
                        arrValue.Add(finalArray(iFinal))
                        objDB.storeProcedureDataset("SELECTFDFLFROMWF", dsTree, arrParam, arrValue, "GETFILEFOLDER", Nothing)

                        arrParam.Clear()
                        arrValue.Clear()
                    Next
                    ' An empty PROPERTIES table with these six columns is added to dsTree next to
                    ' GETFILEFOLDER.
                    Dim dtproperties As New DataTable
                    dtproperties.TableName = "PROPERTIES"
                    dtproperties.Columns.Add("PROPERTYID")
                    dtproperties.Columns.Add("PROPERTYNAME")
                    dtproperties.Columns.Add("DEFAULTVALUE")
                    dtproperties.Columns.Add("REQUIREDFIELD")
                    dtproperties.Columns.Add("DATATYPE")
                    dtproperties.Columns.Add("PATH")
                    dsTree.Tables.Add(dtproperties)

                    dsFile = New DataSet
                    ' dsFile is reassigned from Schema_dataset for each destination before any
                    ' rows are added to it.
                    dsFile = Schema_dataset()

                    ' Rows whose FFID starts with "WD" go to FOLDERSTRUCTURE later, since only
                    ' "WF" rows become files. Those marked "d" in FILEDETAILS with an edited NAME
                    ' are renamed here before any rows are built, so the later lookups by
                    ' PHYSICALPATH find the renamed keys.
                    Dim objWF = From n In dsTree.Tables("GETFILEFOLDER")
                                Where n("FFID").ToString.StartsWith("WD")
                                Select n

                    If objWF.Count > 0 Then
                        For Each objdraft In objWF

                            Dim objWFMove = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                            Where N("TAG") = "d" And N("DOCID") = objdraft("FFID")
                                            Select N

                            If objWFMove.Count > 0 Then
                                For Each drow In objWFMove

                                    ' Names are compared in upper case with Cl_En, so a change of
                                    ' letter case alone does not count as a rename.
                                    If Path.GetFileName(objdraft("PHYSICALPATH").ToString.ToUpper(Cl_En)) <> drow("NAME").ToString.ToUpper(Cl_En) Then

                                        Dim PhysicalPath As String = objdraft("PHYSICALPATH").ToString
                                        ' Example: PHYSICALPATH \Draft\Old with NAME New gives
                                        ' \Draft\New. A path whose parent is \ would give \\New,
                                        ' which loses one leading backslash below.
                                        Dim deskDoc As String = Path.GetDirectoryName(objdraft("PHYSICALPATH").ToString) & "\" & drow("NAME").ToString
                                        If deskDoc.StartsWith("\\") Then
                                            deskDoc = deskDoc.Substring(1)
                                        End If
                                        objdraft("PHYSICALPATH") = deskDoc
                                        drow("DOCID") = objdraft("PHYSICALPATH")
                                        ' The new prefix is pushed to all three places keyed by
                                        ' path: dsTree GETFILEFOLDER, FILEDETAILS DOCID and
                                        ' PROPERTIES DOCID. For example, \Draft\Old\a.pdf becomes
                                        ' \Draft\New\a.pdf in each. The first two loops skip the
                                        ' renamed row by its new path.
                                        For istree = 0 To dsTree.Tables("GETFILEFOLDER").Rows.Count - 1
                                            If dsTree.Tables("GETFILEFOLDER").Rows(istree)("PHYSICALPATH").ToString.StartsWith(PhysicalPath) And dsTree.Tables("GETFILEFOLDER").Rows(istree)("PHYSICALPATH").ToString.ToUpper(Cl_En) <> objdraft("PHYSICALPATH").ToString.ToUpper(Cl_En) Then

                                                dsTree.Tables("GETFILEFOLDER").Rows(istree)("PHYSICALPATH") = ReplaceFirstOccurrence(dsTree.Tables("GETFILEFOLDER").Rows(istree)("PHYSICALPATH"), PhysicalPath, objdraft("PHYSICALPATH"))

                                            End If
                                        Next

                                        For itree = 0 To ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows.Count - 1
                                            If ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows(itree)("DOCID").ToString.StartsWith(PhysicalPath) And ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows(itree)("DOCID").ToString.ToUpper(Cl_En) <> objdraft("PHYSICALPATH").ToString.ToUpper(Cl_En) Then

                                                ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows(itree)("DOCID") = ReplaceFirstOccurrence(ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").Rows(itree)("DOCID"), PhysicalPath, objdraft("PHYSICALPATH"))

                                            End If
                                        Next


                                        For iRow = 0 To ProfPropWF.dsFl_Prof.Tables("PROPERTIES").Rows.Count - 1
                                            If ProfPropWF.dsFl_Prof.Tables("PROPERTIES").Rows(iRow)("DOCID").ToString.StartsWith(PhysicalPath) Then

                                                ProfPropWF.dsFl_Prof.Tables("PROPERTIES").Rows(iRow)("DOCID") = ReplaceFirstOccurrence(ProfPropWF.dsFl_Prof.Tables("PROPERTIES").Rows(iRow)("DOCID"), PhysicalPath, objdraft("PHYSICALPATH"))

                                            End If
                                        Next

                                    End If

                                Next
                            End If

                        Next
                    End If
                    Dim k As Integer
                    For k = 0 To dsTree.Tables("GETFILEFOLDER").Rows.Count - 1

                        ' Each GETFILEFOLDER row becomes one output row. An FFID starting with
                        ' "WF" builds a CONTAINER file row; any other FFID builds a
                        ' FOLDERSTRUCTURE row.
                        If dsTree.Tables("GETFILEFOLDER").Rows(k)("FFID").ToString.StartsWith("WF") Then
                            Dim dr As DataRow
                            dr = dsFile.Tables("CONTAINER").NewRow


                            ' FILEFOLDER "DF" puts the file under the fixed parent \File. "FF"
                            ' derives the parent by cutting the watch folder root (column 1 of the
                            ' focused tree node) off PHYSICALPATH: root \\srv\wf and path
                            ' \\srv\wf\Sub\a.pdf give \Sub\a.pdf, whose directory is \Sub. Any
                            ' other value leaves size and parent unset.
                            Select Case dsTree.Tables("GETFILEFOLDER").Rows(k)("FILEFOLDER")
                                Case "DF"
                                    dr("FILESIZE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FFSIZE")
                                    dr("PARENTFOLDERPATH") = "\File"
                                    dr("PARENTFOLDERIDPATH") = "\File"
                                Case "FF"

                                    dr("FILESIZE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FFSIZE")
                                    dr("PARENTFOLDERPATH") = Path.GetDirectoryName(dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Substring(trvWF.FocusedNode(1).ToString.Length))
                                    dr("PARENTFOLDERIDPATH") = Path.GetDirectoryName(dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Substring(trvWF.FocusedNode(1).ToString.Length))


                            End Select


                            dr("FILEID") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FFID")
                            Dim strfilename As String = ""
                            Dim strSectionName As String = ""
                            Dim strFiledesc As String = ""

                            Dim strProfid As String
                            Dim OcrFlag As Integer = -1
                            Dim wfid As String = ""
                            Dim strKeyNotes As String = ""
                            Dim objfilePro = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                             Where N("DOCID") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                                             Select N

                            ' Values edited in the profile data override the database ones. If
                            ' several FILEDETAILS rows match, the last one wins. If none match,
                            ' strProfid stays Nothing, which VB's = treats as equal to "" in the
                            ' fallback further down.
                            If objfilePro.Count > 0 Then
                                For Each objF In objfilePro
                                    strfilename = objF("NAME").ToString
                                    strSectionName = objF("SECTION").ToString
                                    strFiledesc = objF("DESC").ToString
                                    strProfid = objF("PROFILEID").ToString
                                    strKeyNotes = objF("DOCNOTES").ToString
                                    OcrFlag = objF("FLAGID")
                                    wfid = objF("WFID")


                                Next

                            End If

                            ' An empty edited name falls back to FFNAME from the database.
                            If strfilename.Trim = "" Then

                                dr("FILENAME") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FFNAME").ToString
                            Else
                                dr("FILENAME") = strfilename
                            End If


                            ' FOLDERID is the last segment of the destination; for example, a
                            ' destination ending in \F0001 gives F0001.
                            dr("FOLDERID") = Path.GetFileName(folder)
                            dr("VERSIONNOTE") = ""

                            dr("SFILEPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                            dr("DESTINATIONFILEPATH") = folder
                            dr("FILEFOLDER") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FILEFOLDER").ToString
                            '7398: System is creating file & folder name different in DB and after import but forlder system 
                            'is same.
                            dr("SECTIONID") = strSectionName
                            dr("FILEDESC") = strFiledesc

                            ' NOTES carries the edited document notes. Right after, OCR_FLAG is
                            ' chosen from the final file name's extension, ignoring case: .pdf
                            ' gets Import, .tif or .tiff gets NotdoOCRImport, and every other
                            ' extension gets OtherThanPDF.
                            dr("NOTES") = strKeyNotes
                            'Adding new column for flag
                            If Path.GetExtension(dr("FILENAME").ToString).ToUpper(Cl_En) = ".PDF" Then
                                dr("OCR_FLAG") = OCR.Import
                            ElseIf Path.GetExtension(dr("FILENAME").ToString).ToUpper(Cl_En) = ".TIF" Or Path.GetExtension(dr("FILENAME").ToString).ToUpper(Cl_En) = ".TIFF" Then
                                dr("OCR_FLAG") = OCR.NotdoOCRImport 'cartegory 9313
                            Else
                                dr("OCR_FLAG") = OCR.OtherThanPDF
                            End If

                            dr("FLAGID") = OcrFlag
                            dr("WFID") = wfid

                            Dim objdrowCopyFrom = From arrP In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                                  Where arrP("DOCID") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                                                  Select arrP



                            If objdrowCopyFrom.Count > 0 Then
                                ' When the profile row has a dynamic path, the destination folder
                                ' is first created on the server. GetPath on the destination
                                ' folder id is split on ">". If the first part contains "FALSE",
                                ' the path starts from the FORMATNAME of the BASLOC mapping and
                                ' FOLDERID is sent as null. Otherwise DYNPATH is used as given and
                                ' FOLDERID is the folder id plus a backslash.
                                If objdrowCopyFrom(0)("DYNPATH") IsNot DBNull.Value AndAlso objdrowCopyFrom(0)("DYNPATH") <> "" Then
                                    Dim folderParamList As New ArrayList
                                    Dim valuearray As New ArrayList
                                    Dim PropPropMapInsertparamList As New ArrayList
                                    Dim PropPropMapInsertparamNullValue As New ArrayList
                                    Dim DtColName As New ArrayList
                                    Dim DtColSize As New ArrayList
                                    Dim arrPath(1) As String
                                    Dim pathMapped As String

                                    arrPath = GetPath(Path.GetFileName(objdrowCopyFrom(0)("FOLDERPATH")), "N").Split(">")
                                    Dim blnActualPath As Boolean = True

                                    If arrPath(0).Contains("FALSE") Then
                                        blnActualPath = False
                                        Dim objrows As DataRow() = ProfPropWF.dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                                        If objrows.Count > 0 Then
                                            pathMapped = objrows(0)("FORMATNAME").ToString & "\" & objdrowCopyFrom(0)("DYNPATH")
                                        End If
                                    Else
                                        pathMapped = objdrowCopyFrom(0)("DYNPATH")
                                        blnActualPath = True
                                    End If


                                    Dim fileid As String = ""
                                    Dim propertypropertyValue As String = ""
                                    Dim profid As String = ""

                                    ' Compared with the recent-list call further down, the second
                                    ' argument receives property ids and the third receives
                                    ' values. So propertypropertyValue goes to PROPROPERTYIDS and
                                    ' fileid to PROPROPERTYVALS, whatever their names suggest.
                                    ProfPropWF.GetFilePropIdPropval(dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString, propertypropertyValue, fileid, profid, False, 1)
                                    ' The lists stay aligned by position: each parameter adds one
                                    ' name, one value, one direction code, one SQL type and one
                                    ' size. The two property strings are sized by their actual
                                    ' length.
                                    folderParamList.Add("FOLDERPATH")
                                    valuearray.Add(pathMapped & "\")
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(255)

                                    If blnActualPath Then
                                        folderParamList.Add("FOLDERID")
                                        valuearray.Add(Path.GetFileName(objdrowCopyFrom(0)("FOLDERPATH")) + "\")
                                        PropPropMapInsertparamList.Add(1)
                                        DtColName.Add(SqlDbType.Char)
                                        DtColSize.Add(10)
                                    Else
                                        folderParamList.Add("FOLDERID")
                                        valuearray.Add(DBNull.Value)
                                        PropPropMapInsertparamList.Add(1)
                                        DtColName.Add(SqlDbType.Char)
                                        DtColSize.Add(10)
                                    End If

                                    folderParamList.Add("UID")
                                    valuearray.Add(strUserId)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.Char)
                                    DtColSize.Add(6)


                                    ' FOLDERIDPATH is the only entry tagged 2 and is given a null
                                    ' value. After the call, the first element of
                                    ' PropPropMapInsertparamNullValue is read as the id of the
                                    ' created folder.
                                    folderParamList.Add("FOLDERIDPATH")
                                    valuearray.Add(DBNull.Value)
                                    PropPropMapInsertparamList.Add(2)
                                    DtColName.Add(SqlDbType.Char)
                                    DtColSize.Add(10)

                                    folderParamList.Add("PROPROPERTYIDS")
                                    valuearray.Add(propertypropertyValue)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(propertypropertyValue.Length)

                                    folderParamList.Add("PROPROPERTYVALS")
                                    valuearray.Add(fileid)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.NVarChar)
                                    DtColSize.Add(fileid.Length)

                                    folderParamList.Add("PROFID")
                                    If profid = "" Then
                                        valuearray.Add(DBNull.Value)
                                    Else
                                        valuearray.Add(profid)
                                    End If


                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(6)

                                    Dim id As String
                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", folderParamList, valuearray, PropPropMapInsertparamList, PropPropMapInsertparamNullValue, DtColName, DtColSize)

                                    id = PropPropMapInsertparamNullValue(0).ToString

                                    ' The created folder id replaces the destination for this
                                    ' file.
                                    dr("DESTINATIONFILEPATH") = id

                                    Dim objDynFile = From arrdyn In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                                     Where arrdyn("SFILEPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString

                                    ' FILEDETAILS rows whose SFILEPATH is this source get DYNPATH
                                    ' cleared and FOLDERPATH set to the new id, and the changes
                                    ' are accepted. Any later check of those rows therefore finds
                                    ' no dynamic path left.
                                    If objDynFile.Count > 0 Then
                                        For Each objD In objDynFile
                                            objD("DYNPATH") = ""
                                            objD("FOLDERPATH") = id
                                        Next
                                        ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                    End If

                                ElseIf objdrowCopyFrom(0)("BLNDYNPATH") = True Then

                                    ' With no dynamic path but BLNDYNPATH set, the folder stored
                                    ' in the profile row is used as the destination.
                                    dr("DESTINATIONFILEPATH") = objdrowCopyFrom(0)("FOLDERPATH")
                                End If

                            End If

                            dr("THUMBNAIL") = dsTree.Tables("GETFILEFOLDER").Rows(k)("THUMBNAIL")
                            dr("PAGECOUNT") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PAGECOUNT")
                            dr("PROFID") = strProfid
                            ' skipExistingFile comes from KEEPORIGINALDATE. When it is set, both
                            ' the source created and modified dates are kept; otherwise only the
                            ' modified date is kept. The accessed date is always null.
                            If skipExistingFile Then
                                dr("FILECREATEDDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("CREATEDDATE")
                                dr("FILEMODIFIEDDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("MODIFYDATE")
                                dr("FILEACCESSEDDATE") = DBNull.Value
                            Else
                                dr("FILECREATEDDATE") = DBNull.Value
                                dr("FILEMODIFIEDDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("MODIFYDATE")
                                dr("FILEACCESSEDDATE") = DBNull.Value
                            End If

                            dsFile.Tables("CONTAINER").Rows.Add(dr)
                            'For filePropertyValueSearch
                            Dim filePp = From PrpVal In ProfPropWF.dsFl_Prof.Tables("PROPERTIES").AsEnumerable
                                         Where PrpVal("DocId") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                                         Select PrpVal


                            ' Each PROPERTIES row keyed by this source path becomes a
                            ' FILEPROPERTIES row. A missing profile id falls back to
                            ' ProfPropWF.ProfileId. A live property keeps its value only when it
                            ' is master; a live non-master property is imported empty.
                            For Each drowFrom In filePp
                                Dim newRow As DataRow


                                If strProfid = "" Then
                                    strProfid = ProfPropWF.ProfileId
                                End If
                                newRow = dsFile.Tables("FILEPROPERTIES").NewRow
                                newRow("PROFILEID") = strProfid
                                newRow("PROPERTYID") = drowFrom("PROPERTYID")

                                If drowFrom("ISLIVE") = True Then
                                    If drowFrom("ISMASTER") = True Then
                                        newRow("PROPERTYVALUE") = drowFrom("PROPERTYVALUE")
                                    Else
                                        newRow("PROPERTYVALUE") = ""
                                    End If
                                Else
                                    newRow("PROPERTYVALUE") = drowFrom("PROPERTYVALUE")
                                End If
                                newRow("SFILEPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH")
                                ' PARENTFOLDERPATH uses the same root-cutting rule as for "FF"
                                ' files above.
                                newRow("PARENTFOLDERPATH") = Path.GetDirectoryName(dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Substring(trvWF.FocusedNode(1).ToString.Length))
                                dsFile.Tables("FILEPROPERTIES").Rows.Add(newRow)

                            Next

                        Else
                            Dim strSectionName As String = ""
                            Dim strFiledesc As String = ""

                            Dim strProfid As String
                            Dim OcrFlag As Integer = -1
                            Dim wfid As String = ""
                            Dim strFoldername As String = ""
                            Dim strKeyNotes As String = ""
                            ' Folder rows read the same profile fields as file rows, with NAME
                            ' used as the folder name.
                            Dim objfilePro = From N In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                             Where N("DOCID") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                                             Select N

                            If objfilePro.Count > 0 Then
                                For Each objF In objfilePro
                                    strFoldername = objF("NAME").ToString
                                    strSectionName = objF("SECTION").ToString
                                    strFiledesc = objF("DESC").ToString
                                    strProfid = objF("PROFILEID").ToString
                                    OcrFlag = objF("FLAGID").ToString
                                    wfid = objF("WFID").ToString
                                    strKeyNotes = objF("DOCNOTES").ToString

                                Next

                            End If
                            Dim newRowfolder As DataRow = dsFile.Tables("FOLDERSTRUCTURE").NewRow
                            ' PARENTFOLDERPATH is PHYSICALPATH with the watch folder root removed
                            ' by Replace; for example, \\srv\wf\Sub becomes \Sub.
                            newRowfolder("PARENTFOLDERPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Replace(trvWF.FocusedNode(1), "")
                            newRowfolder("PARENTFOLDERIDPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Replace(trvWF.FocusedNode(1), "")
                            newRowfolder("SECTIONID") = strSectionName
                            newRowfolder("FOLDERDESC") = strFiledesc

                            newRowfolder("FLAGID") = OcrFlag
                            newRowfolder("WFID") = wfid
                            newRowfolder("NOTES") = strKeyNotes
                            ' FOLDERID is the running filecount, not a database id, and it
                            ' increases by one for each folder row.
                            newRowfolder("FOLDERID") = filecount
                            If strFoldername = "" Then

                                newRowfolder("FOLDERNAME") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FFNAME").ToString
                            Else
                                newRowfolder("FOLDERNAME") = strFoldername

                            End If

                            newRowfolder("FOLDERHEADER") = Path.GetFileName(folder)
                            newRowfolder("SFOLDERPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                            newRowfolder("DESTINATIONFOLDERPATH") = folder
                            newRowfolder("FILEFOLDER") = dsTree.Tables("GETFILEFOLDER").Rows(k)("FILEFOLDER").ToString
                            filecount += 1


                            If objfilePro.Count > 0 Then
                                ' Dynamic-path handling for folders matches the handling for
                                ' files; the created folder id becomes DESTINATIONFOLDERPATH.
                                If objfilePro(0)("DYNPATH") IsNot DBNull.Value AndAlso objfilePro(0)("DYNPATH") <> "" Then
                                    Dim folderParamList As New ArrayList
                                    Dim valuearray As New ArrayList
                                    Dim PropPropMapInsertparamList As New ArrayList
                                    Dim PropPropMapInsertparamNullValue As New ArrayList
                                    Dim DtColName As New ArrayList
                                    Dim DtColSize As New ArrayList
                                    Dim arrPath(1) As String
                                    Dim pathMapped As String

                                    arrPath = GetPath(Path.GetFileName(objfilePro(0)("FOLDERPATH")), "N").Split(">")
                                    Dim blnActualPath As Boolean = True

                                    If arrPath(0).Contains("FALSE") Then
                                        blnActualPath = False
                                        Dim objrows As DataRow() = ProfPropWF.dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                                        If objrows.Count > 0 Then
                                            pathMapped = objrows(0)("FORMATNAME").ToString & "\" & objfilePro(0)("DYNPATH")
                                        End If
                                    Else
                                        pathMapped = objfilePro(0)("DYNPATH")
                                        blnActualPath = True
                                    End If


                                    Dim fileid As String = ""
                                    Dim propertypropertyValue As String = ""
                                    Dim profid As String = ""

                                    ProfPropWF.GetFilePropIdPropval(dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString, propertypropertyValue, fileid, profid, False, 1)
                                    folderParamList.Add("FOLDERPATH")
                                    valuearray.Add(pathMapped & "\")
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(255)

                                    If blnActualPath Then
                                        folderParamList.Add("FOLDERID")
                                        valuearray.Add(Path.GetFileName(objfilePro(0)("FOLDERPATH")) + "\")
                                        PropPropMapInsertparamList.Add(1)
                                        DtColName.Add(SqlDbType.Char)
                                        DtColSize.Add(10)
                                    Else
                                        folderParamList.Add("FOLDERID")
                                        valuearray.Add(DBNull.Value)
                                        PropPropMapInsertparamList.Add(1)
                                        DtColName.Add(SqlDbType.Char)
                                        DtColSize.Add(10)
                                    End If


                                    folderParamList.Add("UID")
                                    valuearray.Add(strUserId)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.Char)
                                    DtColSize.Add(6)


                                    folderParamList.Add("FOLDERIDPATH")
                                    valuearray.Add(DBNull.Value)
                                    PropPropMapInsertparamList.Add(2)
                                    DtColName.Add(SqlDbType.Char)
                                    DtColSize.Add(10)

                                    folderParamList.Add("PROPROPERTYIDS")
                                    valuearray.Add(propertypropertyValue)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(propertypropertyValue.Length)

                                    folderParamList.Add("PROPROPERTYVALS")
                                    valuearray.Add(fileid)
                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.NVarChar)
                                    DtColSize.Add(fileid.Length)

                                    folderParamList.Add("PROFID")
                                    If profid = "" Then
                                        valuearray.Add(DBNull.Value)
                                    Else
                                        valuearray.Add(profid)
                                    End If


                                    PropPropMapInsertparamList.Add(1)
                                    DtColName.Add(SqlDbType.VarChar)
                                    DtColSize.Add(6)

                                    Dim id As String
                                    objDB.storeProcedureNonQuery("CREATEFOLDERPATH", folderParamList, valuearray, PropPropMapInsertparamList, PropPropMapInsertparamNullValue, DtColName, DtColSize)

                                    id = PropPropMapInsertparamNullValue(0).ToString

                                    newRowfolder("DESTINATIONFOLDERPATH") = id

                                    Dim objDynFile = From arrdyn In ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AsEnumerable
                                                     Where arrdyn("SFILEPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString

                                    If objDynFile.Count > 0 Then
                                        For Each objD In objDynFile
                                            objD("DYNPATH") = ""
                                            objD("FOLDERPATH") = id
                                        Next
                                        ProfPropWF.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
                                    End If

                                ElseIf objfilePro(0)("BLNDYNPATH") = True Then

                                    newRowfolder("DESTINATIONFOLDERPATH") = objfilePro(0)("FOLDERPATH")
                                End If

                            End If

                            ' The same date rule as for files, applied to the folder date columns.
                            If skipExistingFile Then
                                newRowfolder("FOLDERCREATEDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("CREATEDDATE")
                                newRowfolder("FOLDERMODIFIEDDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("MODIFYDATE")
                                newRowfolder("FOLDERACCESSEDDATE") = DBNull.Value
                            Else
                                newRowfolder("FOLDERCREATEDATE") = DBNull.Value
                                newRowfolder("FOLDERMODIFIEDDATE") = dsTree.Tables("GETFILEFOLDER").Rows(k)("MODIFYDATE")
                                newRowfolder("FOLDERACCESSEDDATE") = DBNull.Value
                            End If

                            newRowfolder("PROFID") = strProfid
                            dsFile.Tables("FOLDERSTRUCTURE").Rows.Add(newRowfolder)
                            'For folderPropValueSearch
                            Dim filef = From PrpVal In ProfPropWF.dsFl_Prof.Tables("PROPERTIES").AsEnumerable
                                        Where PrpVal("DocId") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString
                                        Select PrpVal

                            ' Folder properties follow the same live and master rule as file
                            ' properties, but without the ProfileId fallback. Here
                            ' PARENTFOLDERPATH is the path after the root, including the folder's
                            ' own name.
                            For Each drowFrom In filef
                                Dim newRow As DataRow

                                newRow = dsFile.Tables("FOLDERPROPERTIES").NewRow
                                newRow("PROFILEID") = strProfid
                                newRow("PROPERTYID") = drowFrom("PROPERTYID")

                                If drowFrom("ISLIVE") = True Then
                                    If drowFrom("ISMASTER") = True Then
                                        newRow("PROPERTYVALUE") = drowFrom("PROPERTYVALUE")
                                    Else
                                        newRow("PROPERTYVALUE") = ""
                                    End If
                                Else
                                    newRow("PROPERTYVALUE") = drowFrom("PROPERTYVALUE")
                                End If
                                newRow("SFOLDERPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH")
                                newRow("PARENTFOLDERPATH") = dsTree.Tables("GETFILEFOLDER").Rows(k)("PHYSICALPATH").ToString.Substring(trvWF.FocusedNode(1).ToString.Length)

                                dsFile.Tables("FOLDERPROPERTIES").Rows.Add(newRow)

                            Next
                        End If


                    Next


                    ' Builds the id list for the security lookup. Each distinct
                    ' DESTINATIONFILEPATH is reduced to its last segment, single quotes are
                    ' doubled, the segment is quoted, and all are joined; for example, \\x\F001
                    ' and F002 give 'F001','F002'. The result loads into dsFile as
                    ' DESTINATIONFOLDER. Only CONTAINER rows are read, so a batch holding only
                    ' folders sends no query.
                    Dim objdes = From i In dsFile.Tables("CONTAINER")
                                 Select i("DESTINATIONFILEPATH")

                    Dim desobject As Object = objdes.Distinct


                    Dim strfolderId As String = ""
                    For Each d As String In desobject
                        If d.Contains("\") Then
                            d = Path.GetFileName(d)

                        End If
                        If strfolderId = "" Then
                            strfolderId = "'" & Replace(d, "'", "''") & "',"
                        Else
                            strfolderId = strfolderId & "'" & Replace(d, "'", "''") & "',"
                        End If
                    Next
                    If strfolderId.EndsWith(",") Then
                        strfolderId = strfolderId.Substring(0, strfolderId.Length - 1)
                    End If

                    If strfolderId <> "" Then
                        objDB.cmdDataset(String.Format("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE WHERE FOLDERID IN ({0})", strfolderId), dsFile, "DESTINATIONFOLDER")


                    End If
                    Dim blnAutoYes As Boolean = False
                    Dim FTName As String = ""
                    Dim strPropValueList As String = ""
                    Dim strProfileIdList As String = ""
                    Dim strPropIdList As String = ""

                    ' For the first destination only, the property ids, values and profile id of
                    ' the first CONTAINER row are read. When auto naming is not applied to that
                    ' profile, that row's file name without extension is kept as the template
                    ' name.
                    If Dindex = 0 Then
                        ProfPropWF.GetFilePropIdPropval(dsFile.Tables("CONTAINER").Rows(0)("SFILEPATH").ToString, strPropIdList, strPropValueList, strProfileIdList, False, 1)
                        Dim IsAutoNaming_Applied As Boolean = IsAutoNamingApplied(strProfileIdList)
                        If IsAutoNaming_Applied = False Then
                            blnAutoYes = True
                            FTName = Path.GetFileNameWithoutExtension(dsFile.Tables("CONTAINER").Rows(0)("FILENAME").ToString)
                        End If
                    End If

                    ''''' for single file/folder check
                    blnImport = True
                    ' clsFile.Import is called once per destination, after dsTree and dsFile have
                    ' been filled for it.
                    Dim objFile As New clsFile(Nothing, Nothing) ' For folder structure

                    objFile.Import()

                    ' Enterprise edition, first destination only: the property values read above
                    ' are saved to the recent list. Ids are split on commas and values on ♠, and
                    ' the two are paired by position, so both strings must hold the same number of
                    ' items.
                    If blnEnterpriseEdition AndAlso Dindex = 0 Then
                        Dim dtRecentList As New DataTable
                        Dim dccolRecentList(3) As DataColumn
                        dccolRecentList(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
                        dccolRecentList(1) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
                        dccolRecentList(2) = New DataColumn("PROFILEID", Type.GetType("System.String"))

                        dtRecentList.Columns.AddRange(dccolRecentList)

                        Dim arrPropIdRecent As String() = strPropIdList.Split(",")
                        Dim arrPropValueRecent As String() = strPropValueList.Split("♠")

                        For intX = 0 To arrPropIdRecent.Length - 1
                            Dim drTempRecentList As DataRow
                            drTempRecentList = dtRecentList.NewRow()
                            drTempRecentList("PROPERTYID") = arrPropIdRecent(intX).ToString()
                            drTempRecentList("PROPERTYVALUE") = arrPropValueRecent(intX).ToString()
                            drTempRecentList("PROFILEID") = strProfileIdList
                            dtRecentList.Rows.Add(drTempRecentList)
                            dtRecentList.AcceptChanges()
                        Next
                        ' for saving Recent list on server
                        ProfPropWF.SaveToRecentList(dtRecentList)
                        ' When auto naming was not applied, the first file name is saved through
                        ' FNT_SAVEDATA for this user and profile. It is sent with INTID 0, a null
                        ' FILETEMPLATEID, TEMPLATETYPE 1 and PUBLICPRIVATE 0.
                        If blnAutoYes Then
                            Dim arrParamAddTemplate As New ArrayList
                            Dim arrValueAddTemplate As New ArrayList

                            arrParamAddTemplate.Add("INTID")
                            arrValueAddTemplate.Add(0)

                            arrParamAddTemplate.Add("FILETEMPLATEID")
                            arrValueAddTemplate.Add(DBNull.Value)

                            arrParamAddTemplate.Add("USERID")
                            arrValueAddTemplate.Add(strUserId)

                            arrParamAddTemplate.Add("TEMPLATETYPE")
                            arrValueAddTemplate.Add(1)

                            arrParamAddTemplate.Add("PROFILEID")
                            arrValueAddTemplate.Add(strProfileIdList)

                            arrParamAddTemplate.Add("FILENAME")
                            arrValueAddTemplate.Add(FTName)

                            arrParamAddTemplate.Add("FILENAMEIDVALUE")
                            arrValueAddTemplate.Add(FTName)

                            arrParamAddTemplate.Add("PUBLICPRIVATE")
                            arrValueAddTemplate.Add(0)

                            objDB.storeProcedureNonQuery("FNT_SAVEDATA", arrParamAddTemplate, arrValueAddTemplate)
                        End If
                    End If
                    ' dsTree is disposed at the end of each destination, and the next iteration
                    ' replaces it with a new DataSet.
                    dsTree.Dispose()
                Next


                ' After the server import, the ICON column shows iconCombo but can no longer be
                ' edited.
                gvFiledata.Columns("ICON").ColumnEdit = iconCombo

                gvFiledata.Columns("ICON").OptionsColumn.AllowEdit = False

                Refresh_Count_SW()
            End If

            ' Both branches continue here. The watch folder node is reloaded, and blnUpdating is
            ' True only while FillWFGrid refills the grid; blncallLostFocs is likewise True only
            ' during the focus call.
            RefershWatchFolder(trvWF.FocusedNode)

            blnUpdating = True
            FillWFGrid()

            blnUpdating = False
            blncallLostFocs = True
            mruFlnmWF.Focus()
            blncallLostFocs = False

            mruFlnmWF.DeselectAll()


            ' Grid modes refocus the row handle that was focused before filing if it still exists,
            ' and otherwise the last row. For example, with handle 5 focused and 4 rows left, row
            ' 3 is focused and selected. An empty grid is left with no focus.
            If ViewMode = ViewerMode.LWGrid OrElse ViewMode = ViewerMode.SWGrid Then

                gvFiledata.ClearSelection()
                gvFiledata.FocusedRowHandle = -1
                If gvFiledata.RowCount > rowFocusedIndex Then
                    gvFiledata.FocusedRowHandle = rowFocusedIndex
                    gvFiledata.SelectRow(rowFocusedIndex)
                ElseIf gvFiledata.RowCount > 0 Then

                    gvFiledata.FocusedRowHandle = gvFiledata.RowCount - 1
                    gvFiledata.SelectRow(gvFiledata.RowCount - 1)
                End If

            Else
                ' Viewer modes remove the item from arrPictureFiles and arrFileName at the same
                ' index, which is found by strOriPath; the two lists are kept parallel.
                Dim index As Integer = arrPictureFiles.IndexOf(strOriPath)
                arrPictureFiles.RemoveAt(index)
                arrFileName.RemoveAt(index)

                ' With no pictures left, the viewer closes and the grid is shown in the mode that
                ' matches the root tag, LW or SW. Otherwise the viewer moves to the next item
                ' while one exists after position ipic, and to the previous one if not.
                If arrPictureFiles.Count = 0 Then
                    GdViewerWatchFolder.CloseDocument()
                    Me.pnlGrid.BringToFront()
                    Me.PnlViewer.SendToBack()
                    If trvWF.FocusedNode.RootNode.Tag = "LW" Then
                        ViewMode = ViewerMode.LWGrid
                    ElseIf trvWF.FocusedNode.RootNode.Tag = "SW" Then
                        ViewMode = ViewerMode.SWGrid
                    End If

                ElseIf ipic + 1 <= arrPictureFiles.Count Then
                    MoveFileTo("N")
                Else
                    MoveFileTo("P")
                End If
            End If
            ' On success, dsStruct is disposed and the button is re-enabled.
            dsStruct.Dispose()
            btnFilling.Enabled = True
        Catch ex As Exception
            ' Errors are written to the log, and shown in a message box only when show_error is
            ' True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
