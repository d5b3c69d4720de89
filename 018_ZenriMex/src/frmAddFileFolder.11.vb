Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Construction"
    ''' <summary>The import dialog with no destination yet (chosen with cmdPath or by auto-filing).</summary>
    Public Sub New()
        InitializeComponent()
        If PropProf.Mandatory_indexes Is Nothing Then PropProf.Mandatory_indexes = New ArrayList
        arrImpFilesFolders = New ArrayList
        arrFileFolder = New ArrayList
        arrdsfile = New ArrayList
        dtAiDataExtracted = New DataTable
        strfileIdPath = New String() {"", ""}
        impFrom = ImportFrom.General
        ShowPanel = AddressOf ShowPanelVisible
        rpilookupedit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
        repbtn_Add_Sim = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        oGdPictureImaging = New GdPicture10.GdPictureImaging
        dsTree = NewSourceSet()
        strFullParentIDPath = ""
        strFolderHeader = ""
    End Sub

    ''' <summary>Opened by the drop folder, the add-ins or Outlook: the message is what they sent.</summary>
    Public Sub New(ByVal importFrom As ImportFrom, ByVal strMessage As String)
        Me.New()
        impFrom = importFrom
        strAddinsMsg = strMessage
    End Sub

    ''' <summary>
    ''' Files go into the folder of this id path ("\FD00000001\FD00000002", or "" when the
    ''' auto-filing rules place them); blnNewDocument marks a document made in the client that is
    ''' checked for a duplicate name.
    ''' </summary>
    Public Sub New(ByVal strFolderIdPath As String, ByVal blnNewDocument As Boolean)
        Me.New()
        strFullParentIDPath = If(strFolderIdPath, "")
        strFolderHeader = IO.Path.GetFileName(strFullParentIDPath.TrimEnd("\"c))
        _ImportFromNewDocument = blnNewDocument
    End Sub

    ''' <summary>The SOURCE table the tree and FillContainer work on: one row per file or folder to import.</summary>
    Private Shared Function NewSourceSet() As DataSet
        Dim ds As New DataSet
        Dim dt As DataTable = ds.Tables.Add("SOURCE")
        dt.Columns.Add("PATH", GetType(String))
        dt.Columns.Add("NAME", GetType(String))
        dt.Columns.Add("DIR", GetType(String))
        dt.Columns.Add("DIRID", GetType(String))
        dt.Columns.Add("FILEFOLDER", GetType(String))
        dt.Columns.Add("CREATEDDATE", GetType(Object))
        dt.Columns.Add("SECTION", GetType(String))
        dt.Columns.Add("DOCID", GetType(String), "PATH")
        dt.Columns.Add("HASHCODEB", GetType(Byte()))
        dt.PrimaryKey = New DataColumn() {dt.Columns("PATH")}
        Return ds
    End Function
#End Region

#Region "What the callers read and set"
    Public Property LastImportFileID As String
        Get
            Return _LastImportFileID
        End Get
        Set(value As String)
            _LastImportFileID = value
        End Set
    End Property

    Public Property LastImportFileName As String
        Get
            Return _LastImportFileName
        End Get
        Set(value As String)
            _LastImportFileName = value
        End Set
    End Property

    ''' <summary>True for a document made in the client (a duplicate name in the folder is refused).</summary>
    Public Property ImportFromNewDocument As Boolean
        Get
            Return _ImportFromNewDocument
        End Get
        Set(value As Boolean)
            _ImportFromNewDocument = value
        End Set
    End Property

    ''' <summary>Where the last file went: (0) the folder's id path, (1) the new file's id.</summary>
    Public ReadOnly Property filePath As String()
        Get
            strfileIdPath(0) = If(String.IsNullOrEmpty(strfileIdPath(0)), strFullParentIDPath, strfileIdPath(0))
            If String.IsNullOrEmpty(strfileIdPath(1)) Then strfileIdPath(1) = LastImportFileID
            Return strfileIdPath
        End Get
    End Property
#End Region

#Region "Load"
    Private Sub frmAddFileFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            If blnIsSpellCheckEnabled Then
                setSpellCheckProperties(SpellChecker1)
            Else
                SpellChecker1.ParentContainer = Nothing
            End If
            PropProf.ConString = connectionString
            PropProf.strUserID = strUserId
            PropProf.strusername = strUserName
            PropProf.struserfullname = strUserFullName
            PropProf.struseremail = strUserEmail
            If PropProf.dsFl_Prof Is Nothing OrElse PropProf.dsFl_Prof.Tables.Count = 0 Then PropProf.createDSFl_prof()
            If PropProf.lkpProfile.Properties.DataSource Is Nothing Then PropProf.GetLookupData(strFolderHeader, False, False)
            If strFolderHeader <> "" Then
                Dim strPath As String = GetPath(strFolderHeader, "N").Split(">"c)(1)
                cmdPath.Text = strPath
                cmdPath.ToolTip = strPath
                cmdPath.Tag = strFullParentIDPath
            End If
            If rdgFiling.SelectedIndex = 0 Then rdgFiling_SelectedIndexChanged(rdgFiling, EventArgs.Empty)
            FillFlags()
            If lkupSection.Properties.DataSource Is Nothing Then GetSection()
            FillWF()
            pnlAI.Visible = False
            lblCount.Text = intFileCount & " " & My.Resources.Files & " && " & intFolderCount & " " & My.Resources.Folders
            btnApplytoSubFolders.Enabled = False
            btnSplitPDF.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            popSplit.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            ' The files the add-in's request names: ADSV?file?..., ADSO?folder?name<name<?...
            If (impFrom = ImportFrom.Addins OrElse impFrom = ImportFrom.Outlook) AndAlso Not String.IsNullOrEmpty(strAddinsMsg) Then
                Dim strTemp() As String = strAddinsMsg.Split("?"c)
                Dim arr As New ArrayList
                If impFrom = ImportFrom.Outlook Then
                    For Each strName As String In strTemp(2).Split(New Char() {"<"c}, StringSplitOptions.RemoveEmptyEntries)
                        arr.Add(strTemp(1) & strName)
                    Next
                Else
                    arr.Add(strTemp(1))
                End If
                arrImpFilesFolders.AddRange(arr)
                AddFileFolder(arr)
                AddProfPro(False)
            End If
            SetButtons(True)
            If trvAdd.Nodes.Count > 0 Then
                trvAdd.FocusedNode = trvAdd.Nodes(0)
                ShowDetails(trvAdd.Nodes(0))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The flags a document can get (FLAGMASTER), with no flag first.</summary>
    Private Sub FillFlags()
        cmbIcon.Properties.Items.Clear()
        If objMain IsNot Nothing Then cmbIcon.Properties.SmallImages = objMain.ImgFlag
        cmbIcon.Properties.Items.Add(New ImageComboBoxItem("", -1, -1))
        For Each dr As DataRow In objDB.cmdDataTable("SELECT FLGNAME, FLAGID, FLAGIMAGEID FROM FLAGMASTER ORDER BY FLGNAME").Rows
            cmbIcon.Properties.Items.Add(New ImageComboBoxItem(dr("FLGNAME").ToString, CInt(dr("FLAGID")), CInt(If(IsDBNull(dr("FLAGIMAGEID")), -1, dr("FLAGIMAGEID")))))
        Next
        cmbIcon.EditValue = -1
    End Sub

    ''' <summary>The sections of the destination cabinet, with a blank first row; the caller's section (setSection) is chosen.</summary>
    Public Sub GetSection()
        Try
            Dim strCabinet As String = ""
            Dim strIds As String() = strFullParentIDPath.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
            If strIds.Length > 0 Then strCabinet = strIds(0)
            Dim dt As DataTable = objDB.cmdDataTable("SELECT SECTIONID, SECTIONNAME, DEFAULTSECTION FROM SECTION WHERE FOLDERID = @FOLDERID ORDER BY ORDERID",
                New ArrayList From {"FOLDERID"}, New ArrayList From {strCabinet})
            Dim drBlank As DataRow = dt.NewRow
            drBlank("SECTIONID") = "-1"
            drBlank("SECTIONNAME") = ""
            drBlank("DEFAULTSECTION") = False
            dt.Rows.InsertAt(drBlank, 0)
            lkupSection.Properties.Columns.Clear()
            lkupSection.Properties.DataSource = dt
            lkupSection.Properties.DisplayMember = "SECTIONNAME"
            lkupSection.Properties.ValueMember = "SECTIONID"
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo("SECTIONNAME", My.Resources.Section_Cap_Name))
            lkupSection.Properties.ShowHeader = False
            blnSection = dt.Rows.Count > 1
            lkupSection.Enabled = blnSection
            Dim strChosen As String = "-1"
            If Not String.IsNullOrEmpty(strSectionIn) AndAlso dt.Select("SECTIONID='" & strSectionIn.Replace("'", "''") & "'").Length > 0 Then
                strChosen = strSectionIn
            Else
                Dim drDefault() As DataRow = dt.Select("DEFAULTSECTION = True")
                If drDefault.Length > 0 Then strChosen = drDefault(0)("SECTIONID").ToString
            End If
            lkupSection.EditValue = strChosen
            strSecID = strChosen
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The profiles available in the destination folder and its sections.</summary>
    Public Sub GET_PROFILE_SECTION()
        Try
            If PropProf.dsFl_Prof Is Nothing OrElse PropProf.dsFl_Prof.Tables.Count = 0 Then PropProf.createDSFl_prof()
            PropProf.GetLookupData(strFolderHeader, False, False)
            GetSection()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The workflows that may start on documents of the chosen profile, with none first.</summary>
    Public Sub FillWF()
        Try
            Dim dtWF As DataTable = New MelranexBL.MelranexWorkflow.Workflow().GetAvailableWorkflow(If(PropProf.ProfileId, ""), strUserId)
            Dim dr As DataRow = dtWF.NewRow
            dr(0) = DBNull.Value
            dr(1) = ""
            dtWF.Rows.InsertAt(dr, 0)
            lkupWF.Properties.Columns.Clear()
            lkupWF.Properties.DataSource = dtWF
            lkupWF.Properties.DisplayMember = dtWF.Columns(1).ColumnName
            lkupWF.Properties.ValueMember = dtWF.Columns(0).ColumnName
            lkupWF.Properties.Columns.Add(New LookUpColumnInfo(dtWF.Columns(1).ColumnName))
            lkupWF.Properties.ShowHeader = False
            lblWF.Visible = ShowWorkFlow
            lkupWF.Visible = ShowWorkFlow
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Files to import"
    ''' <summary>
    ''' Adds files and folders to the list: a folder brings its subfolders and files. The rows
    ''' keep DIR, the folder path they take in the destination ("\File" for a file on its own),
    ''' and FILEFOLDER: F a folder, DF a file chosen itself, FF a file inside a chosen folder.
    ''' </summary>
    Public Sub AddFileFolder(ByVal arrPaths As ArrayList, Optional ByVal objProperties As Object = Nothing)
        Try
            If dsTree Is Nothing Then dsTree = NewSourceSet()
            If PropProf.dsFl_Prof Is Nothing OrElse PropProf.dsFl_Prof.Tables.Count = 0 Then PropProf.createDSFl_prof()
            trvAdd.BeginUpdate()
            For Each objPath As Object In arrPaths
                Dim strPath As String = objPath.ToString
                If Directory.Exists(strPath) Then
                    AddFolder(strPath, "\" & IO.Path.GetFileName(strPath.TrimEnd("\"c)), Nothing)
                ElseIf File.Exists(strPath) Then
                    AddSource(strPath, IO.Path.GetFileName(strPath), "\File", "DF", Nothing)
                End If
            Next
            trvAdd.EndUpdate()
            trvAdd.ExpandAll()
            WinModeOpened = If(dsTree.Tables("SOURCE").Rows.Count > 1, WinMode.MultipleFile, WinMode.SingleFile)
            lblCount.Text = intFileCount & " " & My.Resources.Files & " && " & intFolderCount & " " & My.Resources.Folders
            SetButtons(True)
            If trvAdd.Nodes.Count > 0 AndAlso trvAdd.FocusedNode Is Nothing Then trvAdd.FocusedNode = trvAdd.Nodes(0)
        Catch ex As Exception
            trvAdd.EndUpdate()
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub AddFolder(ByVal strPath As String, ByVal strDir As String, ByVal parent As TreeListNode)
        Dim node As TreeListNode = AddSource(strPath, IO.Path.GetFileName(strPath.TrimEnd("\"c)), strDir, "F", parent)
        If node Is Nothing Then Exit Sub
        For Each strSub As String In Directory.GetDirectories(strPath)
            AddFolder(strSub, strDir & "\" & IO.Path.GetFileName(strSub), node)
        Next
        For Each strFile As String In Directory.GetFiles(strPath)
            AddSource(strFile, IO.Path.GetFileName(strFile), strDir, "FF", node)
        Next
    End Sub

    Private Function AddSource(ByVal strPath As String, ByVal strName As String, ByVal strDir As String, ByVal strKind As String, ByVal parent As TreeListNode) As TreeListNode
        If dsTree.Tables("SOURCE").Rows.Find(strPath) IsNot Nothing Then Return Nothing
        Dim dtCreated As Date = If(strKind = "F", Directory.GetCreationTime(strPath), File.GetCreationTime(strPath))
        dsTree.Tables("SOURCE").Rows.Add(strPath, strName, strDir, "", strKind, dtCreated, strSecID)
        arrFileFolder.Add(strPath)
        If strKind = "F" Then intFolderCount += 1 Else intFileCount += 1
        Return trvAdd.AppendNode(New Object() {strName, strPath, strDir, strKind}, parent)
    End Function

    ''' <summary>
    ''' Records the profile, values and details of every row that has none yet: the focused
    ''' profile's values go to new files (blnAll True: to every file again).
    ''' </summary>
    Public Sub AddProfPro(Optional ByVal blnAll As Boolean = False)
        Try
            If dsTree Is Nothing Then Exit Sub
            Dim rows As New List(Of DataRow)
            For Each dr As DataRow In dsTree.Tables("SOURCE").Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                Dim strPath As String = dr("PATH").ToString
                If blnAll OrElse PropProf.dsFl_Prof.Tables("FILEDETAILS").Select("FILEPATH='" & strPath.Replace("'", "''") & "'").Length = 0 Then rows.Add(dr)
            Next
            If rows.Count = 0 Then Exit Sub
            Dim blnUpdated As Boolean = False
            PropProf.setFiledetailsprofiledata_forimportonly(rows.ToArray, "", If(cmdPath.Tag, "").ToString, lkupSection.EditValue, txtDesc.Text.Trim, "",
                ProfileProperty.ProfileProperty.OCRProf.NotDone, txtNotes.Text.Trim, CShort(If(cmbIcon.EditValue, -1)), lkupWF.EditValue, "ADD",
                If(trvAdd.FocusedNode IsNot Nothing, trvAdd.FocusedNode("PATH").ToString, rows(0)("PATH").ToString), True, blnUpdated)
            If blnUpdated Then
                For Each dr As DataRow In rows
                    Dim nd As TreeListNode = trvAdd.FindNodeByFieldValue("PATH", dr("PATH"))
                    If nd IsNot Nothing Then
                        nd("NAME") = dr("NAME")
                        nd("DIR") = dr("DIR")
                    End If
                Next
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Before more files from an add-in are added to the open dialog, the details typed for the
    ''' focused file are kept for it.
    ''' </summary>
    Public Sub CopyOFPrvData()
        Try
            If trvAdd.FocusedNode Is Nothing Then Exit Sub
            PropProf.setFiledetailsprofiledata(trvAdd.FocusedNode("PATH").ToString, txtFilename.Text.Trim, If(cmdPath.Tag, "").ToString, lkupSection.EditValue,
                txtDesc.Text.Trim, "", ProfileProperty.ProfileProperty.OCRProf.NotDone, txtNotes.Text.Trim, cmbIcon.EditValue, lkupWF.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Import, Add and Remove follow whether anything is in the list.</summary>
    Private Sub SetButtons(ByVal blnEnable As Boolean)
        Dim blnAny As Boolean = trvAdd.Nodes.Count > 0
        cmdImport.Enabled = blnEnable AndAlso blnAny
        btnRemove.Enabled = blnEnable AndAlso blnAny
        btnAdd.Enabled = blnEnable AndAlso impFrom <> ImportFrom.Addins AndAlso impFrom <> ImportFrom.Outlook
        popRename.Enabled = blnAny
        popRemove.Enabled = blnAny
    End Sub

    ''' <summary>Shows the details recorded for a file or folder in the boxes under the tree.</summary>
    Private Sub ShowDetails(ByVal node As TreeListNode)
        If node Is Nothing Then Exit Sub
        blnDoNotFireProfileChng = True
        PropProf.getFileDetailsprofiledata(node("PATH").ToString)
        blnDoNotFireProfileChng = False
        txtFilename.Text = If(PropProf.FileName <> "", PropProf.FileName, node("NAME").ToString)
        txtDesc.Text = PropProf.Desc
        txtNotes.Text = PropProf.Notes
        If PropProf.Sectionid IsNot Nothing AndAlso Not IsDBNull(PropProf.Sectionid) AndAlso PropProf.Sectionid.ToString <> "" Then lkupSection.EditValue = PropProf.Sectionid
        If PropProf.FlagID IsNot Nothing AndAlso Not IsDBNull(PropProf.FlagID) AndAlso PropProf.FlagID.ToString <> "" Then cmbIcon.EditValue = CInt(PropProf.FlagID)
        If PropProf.WFID <> "" Then lkupWF.EditValue = PropProf.WFID
        If PropProf.FolderNamePath <> "" Then
            cmdPath.Text = PropProf.FolderNamePath
            cmdPath.ToolTip = PropProf.FolderNamePath
            cmdPath.Tag = PropProf.FolderPath
        End If
        SETLOCKED_FILENAMEDESCNOTE()
        btnApplytoSubFolders.Enabled = node("FILEFOLDER").ToString = "F"
    End Sub

    ''' <summary>Makes name, description and notes read only where the profile's mapping locks them.</summary>
    Private Sub SETLOCKED_FILENAMEDESCNOTE()
        Dim blnAdmin As Boolean = blnIsAdmin
        txtFilename.Properties.ReadOnly = Locked("FLNAME") AndAlso Not blnAdmin
        txtDesc.Properties.ReadOnly = Locked("FLDESC") AndAlso Not blnAdmin
        txtNotes.Properties.ReadOnly = Locked("FLNOTE") AndAlso Not blnAdmin
    End Sub

    Private Function Locked(ByVal strMappedTo As String) As Boolean
        If PropProf.dtProfPropMap Is Nothing Then Return False
        Dim rows() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='" & strMappedTo & "'")
        Return rows.Length > 0 AndAlso Not IsDBNull(rows(0)("LOCKED")) AndAlso CBool(rows(0)("LOCKED"))
    End Function

    ''' <summary>
    ''' Fills the FILEPROPERTIES and FOLDERPROPERTIES rows of dsFile with each file's and folder's
    ''' index values from the profile control (the SOURCE path is the key).
    ''' </summary>
    Private Sub FillProperty()
        Try
            For Each drw As DataRow In dsTree.Tables("SOURCE").Rows
                If drw.RowState = DataRowState.Deleted Then Continue For
                Dim strIds As String = "", strVals As String = "", strProfile As String = ""
                PropProf.GetFilePropIdPropval(drw("PATH").ToString, strIds, strVals, strProfile)
                If strIds = "" Then Continue For
                Dim ids() As String = strIds.Split(","c)
                Dim vals() As String = strVals.Split("♠"c)
                Dim blnFolder As Boolean = drw("FILEFOLDER").ToString = "F"
                Dim dt As DataTable = dsFile.Tables(If(blnFolder, "FOLDERPROPERTIES", "FILEPROPERTIES"))
                For i As Integer = 0 To ids.Length - 1
                    If ids(i).Trim = "" Then Continue For
                    Dim dr As DataRow = dt.NewRow
                    dr("PROPERTYID") = ids(i)
                    dr("PROPERTYVALUE") = If(i < vals.Length, vals(i), "")
                    dr("PARENTFOLDERPATH") = drw("DIR")
                    If blnFolder Then
                        dr("SFOLDERPATH") = drw("PATH")
                    Else
                        dr("SFILEPATH") = drw("PATH")
                        dr("PROFILEID") = strProfile
                    End If
                    dt.Rows.Add(dr)
                Next
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-filing puts files where their index values say; a folder chosen by hand must then not
    ''' contradict it. Without a destination at all the user is asked for one (A160).
    ''' </summary>
    Private Function CheckIfOKAutofillingWithFolder() As Boolean
        If rdgFiling.SelectedIndex = 1 Then Return True
        If String.IsNullOrEmpty(strFolderHeader) AndAlso (cmdPath.Tag Is Nothing OrElse cmdPath.Tag.ToString = "") Then
            XtraMessageBox.Show(Message("A160"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmdPath.Focus()
            Return False
        End If
        If Not FileFolderRight(strFolderHeader, MainModule.RIGHT.NEWFILE, Nothing) Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>Shows (1) or hides (0) the AI capture panel with its cancel button.</summary>
    Private Sub ShowPanelVisible(ByVal val As Long)
        pnlAI.Visible = val = 1
        If val = 1 Then pnlAI.BringToFront()
        cmdImport.Enabled = val <> 1 AndAlso trvAdd.Nodes.Count > 0
    End Sub

    ''' <summary>
    ''' Splits a PDF in the list into one file per page (beside it in the temp folder) that take
    ''' its place in the list. False when it has fewer than two pages or cannot be read.
    ''' </summary>
    Private Function SplitPDFDocument(ByVal strFile As String) As Boolean
        Try
            Dim lstPages As New ArrayList
            Using src As PdfSharp.Pdf.PdfDocument = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                If src.PageCount < 2 Then Return False
                Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "Melranex", "Split", Guid.NewGuid.ToString("N"))
                Directory.CreateDirectory(strDir)
                For i As Integer = 0 To src.PageCount - 1
                    Using doc As New PdfSharp.Pdf.PdfDocument
                        doc.AddPage(src.Pages(i))
                        Dim strPage As String = IO.Path.Combine(strDir, IO.Path.GetFileNameWithoutExtension(strFile) & "_" & (i + 1).ToString & ".pdf")
                        doc.Save(strPage)
                        lstPages.Add(strPage)
                    End Using
                Next
            End Using
            RemoveSource(strFile)
            AddFileFolder(lstPages)
            AddProfPro(False)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub RemoveSource(ByVal strPath As String)
        Dim dr As DataRow = dsTree.Tables("SOURCE").Rows.Find(strPath)
        If dr Is Nothing Then Exit Sub
        If dr("FILEFOLDER").ToString = "F" Then intFolderCount -= 1 Else intFileCount -= 1
        dr.Delete()
        dsTree.Tables("SOURCE").AcceptChanges()
        arrFileFolder.Remove(strPath)
        PropProf.RemoveFileDetailsProfileData(strPath)
        Dim nd As TreeListNode = trvAdd.FindNodeByFieldValue("PATH", strPath)
        If nd IsNot Nothing Then trvAdd.DeleteNode(nd)
    End Sub
#End Region

#Region "Events"
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Try
            If cts IsNot Nothing Then cts.Cancel()
            DvDocViewer1.ReleaseGDPImage()
            DvPDFViewer1.CloseDoc()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>Adds more files to the list (a file dialog), with the current profile values.</summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            Using dlg As New OpenFileDialog With {.Multiselect = True}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim arr As New ArrayList(dlg.FileNames)
                arrImpFilesFolders.AddRange(arr)
                AddFileFolder(arr)
                AddProfPro(False)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Chooses the destination folder in the vault.</summary>
    Private Sub cmdPath_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles cmdPath.ButtonClick
        Try
            openDLGSMB = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            If openDLGSMB.ShowDialog(Me) = DialogResult.OK AndAlso openDLGSMB.arrIDPath.Count > 0 Then
                strFullParentIDPath = openDLGSMB.arrIDPath(0).ToString
                strFolderHeader = IO.Path.GetFileName(strFullParentIDPath.TrimEnd("\"c))
                Dim strName As String = openDLGSMB.arrNamePath(0).ToString
                cmdPath.Text = strName
                cmdPath.ToolTip = strName
                cmdPath.Tag = strFullParentIDPath
                rdgFiling_SelectedIndexChanged(rdgFiling, EventArgs.Empty)
                GET_PROFILE_SECTION()
                AddProfPro(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub trvAdd_BeforeFocusNode(sender As Object, e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles trvAdd.BeforeFocusNode
        ' What was typed for the file left is kept for it.
        Try
            If trvAdd.FocusedNode IsNot Nothing AndAlso Not blnDoNotFireProfileChng Then CopyOFPrvData()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub trvAdd_FocusedNodeChanged(sender As Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvAdd.FocusedNodeChanged
        Try
            If e.Node Is Nothing Then Exit Sub
            ShowDetails(e.Node)
            Dim strPath As String = e.Node("PATH").ToString
            btnPreview.Enabled = e.Node("FILEFOLDER").ToString <> "F"
            If pnlDocPrev.Visible AndAlso btnPreview.Enabled Then PreviewFile(strPath)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub btnPreview_Click(sender As Object, e As EventArgs) Handles btnPreview.Click
        Try
            If trvAdd.FocusedNode Is Nothing Then Exit Sub
            dcPanelPreview.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            pnlDocPrev.Visible = True
            PreviewFile(trvAdd.FocusedNode("PATH").ToString)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>A source file is shown in the document viewer (the PDF viewer shows vault documents only).</summary>
    Private Sub PreviewFile(ByVal strPath As String)
        If Not File.Exists(strPath) Then Exit Sub
        DvPDFViewer1.Visible = False
        DvDocViewer1.Visible = True
        DvDocViewer1.PreviewDocument(strPath, strUserId)
    End Sub

    Private Sub btnSplitPDF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSplitPDF.ItemClick, popSplit.ItemClick
        Try
            If trvAdd.FocusedNode Is Nothing Then Exit Sub
            Dim strPath As String = trvAdd.FocusedNode("PATH").ToString
            If Not strPath.ToUpper(Cl_En).EndsWith(".PDF") Then Exit Sub
            DvPDFViewer1.CloseDoc()
            If SplitPDFDocument(strPath) AndAlso trvAdd.Nodes.Count > 1 Then
                pnlTree.Visible = True
                splitLeft.Visible = True
                btnApply.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkImportDelete_CheckedChanged(sender As Object, e As EventArgs) Handles chkImportDelete.CheckedChanged
        ' Deleting the sources after import keeps nothing to come back to, so the original dates go with it.
        blnImportDelete = chkImportDelete.Checked
    End Sub

    Private Sub lkupSection_EditValueChanged(sender As Object, e As EventArgs) Handles lkupSection.EditValueChanged
        If lkupSection.EditValue IsNot Nothing Then strSecID = lkupSection.EditValue.ToString
        blnsectionchngd = True
    End Sub

    ''' <summary>
    ''' Single filing (0) uses the folder chosen (FILE files straight into it; with none chosen yet Import asks for
    ''' one); auto-filing (1) the profile's rules, so the folder box is off.
    ''' </summary>
    Private Sub rdgFiling_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdgFiling.SelectedIndexChanged
        Try
            cmdPath.Enabled = rdgFiling.SelectedIndex = 0
            PropProf.DynamicFillingMode = If(rdgFiling.SelectedIndex = 1, ProfileProperty.ProfileProperty.FillingMode.AutoFillMode,
                                             If(strFolderHeader = "", ProfileProperty.ProfileProperty.FillingMode.Default, ProfileProperty.ProfileProperty.FillingMode.FILE))
            ' With no folder, auto-filing offers the profiles that file by location.
            If rdgFiling.SelectedIndex = 1 AndAlso strFolderHeader = "" Then PropProf.GetLookupData("", False, False)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub splitLeft_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles splitLeft.SplitterMoved
        docPrvWidth = pnlTree.Width
    End Sub

    ''' <summary>The tree shows a file's full source path as its tip.</summary>
    Private Sub toolTipsAddTree_GetActiveObjectInfo(sender As Object, e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles toolTipsAddTree.GetActiveObjectInfo
        Try
            If e.SelectedControl IsNot trvAdd Then Exit Sub
            Dim hi = trvAdd.CalcHitInfo(e.ControlMousePosition)
            If hi.Node IsNot Nothing Then e.Info = New DevExpress.Utils.ToolTipControlInfo(hi.Node, hi.Node("PATH").ToString)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub txtDesc_EditValueChanged(sender As Object, e As EventArgs) Handles txtDesc.EditValueChanged
        blndescchngd = True
    End Sub

    Private Sub txtDesc_GotFocus(sender As Object, e As EventArgs) Handles txtDesc.GotFocus
        focusedcontrol = txtDesc
    End Sub

    ''' <summary>A file needs a name without the characters Windows forbids (A420, A62).</summary>
    Private Sub txtFilename_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFilename.Validating
        Try
            If trvAdd.FocusedNode Is Nothing Then Exit Sub
            Dim strName As String = txtFilename.Text.Trim
            If strName = "" Then
                XtraMessageBox.Show(Message("A420"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                txtFilename.Text = trvAdd.FocusedNode("NAME").ToString
                e.Cancel = True
            ElseIf Checkstring(strName, "/\:*?<>|" & Chr(34)) OrElse strName.StartsWith(".") Then
                XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|" & Chr(34) & " ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtFilename.Text = trvAdd.FocusedNode("NAME").ToString
                e.Cancel = True
            ElseIf strName <> trvAdd.FocusedNode("NAME").ToString Then
                ' Setting the node's name raises CellValueChanged, whose handler renames the row the way an edit in the tree does.
                blnfireTrvAddCellValueChangeEvent = True
                oldVal = trvAdd.FocusedNode("NAME").ToString
                trvAdd.FocusedNode("NAME") = strName
                blnfireTrvAddCellValueChangeEvent = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub PropProf_ProfileChanged(ByVal value As Object) Handles PropProf.ProfileChanged
        Try
            If blnDoNotFireProfileChng Then Exit Sub
            blnprofchngd = True
            FillWF()
            If trvAdd.FocusedNode IsNot Nothing AndAlso PropProf.dtProfPropMap IsNot Nothing AndAlso PropProf.dtProfPropMap.Rows.Count > 0 Then
                Dim strPath As String = trvAdd.FocusedNode("PATH").ToString
                Dim strName As String = PropProf.SetMappedFileName(strPath, If(trvAdd.FocusedNode("FILEFOLDER").ToString = "F", "", IO.Path.GetExtension(strPath)), "", Nothing)
                If strName <> "" Then txtFilename.Text = strName
                Dim strDesc As String = PropProf.SetMappedFileDesc(strPath, "", Nothing)
                If strDesc <> "" Then txtDesc.Text = strDesc
                Dim strNotes As String = PropProf.SetMappedDocNotes(strPath, "", Nothing)
                If strNotes <> "" Then txtNotes.Text = strNotes
            End If
            SETLOCKED_FILENAMEDESCNOTE()
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub PropProf_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles PropProf.AuditTrailProfileProperty
        Try
            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub SpellChecker1_CheckCompleteFormShowing(ByVal sender As Object, ByVal e As DevExpress.XtraSpellChecker.FormShowingEventArgs) Handles SpellChecker1.CheckCompleteFormShowing
        e.Handled = True
    End Sub
#End Region
End Class
