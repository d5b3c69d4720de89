Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DVCommon

''' <summary>
''' The window's construction, Load and closing; the helpers the other pieces call (the viewer's
''' document list and pages, the watch folders' listing, the profile's default values and locks);
''' and the handlers of the viewer's toolbar, the watch-folder tree's menu and the folder search.
''' </summary>
Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Set by RefershServerWF once it has synchronised the node it was first given.</summary>
    Private bolnodeFA As Boolean

    Public Sub New()
        InitializeComponent()
        ShowPanel = New DisplayPnl(AddressOf ShowPanelVisible)
        arrwf = New Hashtable
        sortinfo = New Hashtable
        arrPictureFiles = New ArrayList
        arrFileName = New ArrayList
        dtProp_WFServer = New DataTable
        dtTable = GridTable()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If cts IsNot Nothing Then cts.Cancel() : cts.Dispose()
                If components IsNot Nothing Then components.Dispose()
                If oGdPictureImaging IsNot Nothing Then
                    If Main_image_id <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                    oGdPictureImaging.Dispose()
                End If
                If memorystreamPDFViewer IsNot Nothing Then memorystreamPDFViewer.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Load"
    Private Sub frmWatchFolderFiling_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            WaitCursor()
            oGdPictureImaging = New GdPicture10.GdPictureImaging
            GDPicPDF = New GdPicture10.GdPicturePDF

            ProfPropWF.ConString = connectionString
            ProfPropWF.strUserID = strUserId
            ProfPropWF.strusername = strUserName
            ProfPropWF.struserfullname = strUserFullName
            ProfPropWF.struseremail = strUserEmail
            ProfPropWF.createDSFl_prof()
            ProfPropWF.clear_lkpProfile(strUserId, connectionString)

            gdFileData.DataSource = dtTable
            gvFiledata = gdFileData.MainView
            GridSetting()

            LoadWatchFoldersTree()
            LoadDVTree()
            blnUpdating = True
            FillFlag()
            FillWF()
            rdgFiling.SelectedIndex = 0
            blnUpdating = False

            ViewMode = ViewerMode.LWGrid
            pnlGrid.BringToFront()
            PnlViewer.SendToBack()
            ShowPanelVisible(0)
            btnFilling.Enabled = False
            tbtnMouseWheelZoomChanging.Down = True

            ' The local watch folders are shown first.
            If trvWF.Nodes.Count > 0 Then
                trvWF.SetFocusedNode(trvWF.Nodes(0))
                trvWF.Nodes(0).Expanded = True
                FillWFGrid()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>The flags a document can be given, a blank first (-1).</summary>
    Private Sub FillFlag()
        Try
            cmbIcon.Properties.Items.Clear()
            If objMain IsNot Nothing Then cmbIcon.Properties.SmallImages = objMain.ImgFlag
            cmbIcon.Properties.Items.Add(New ImageComboBoxItem("", -1, -1))
            Dim dt As DataTable = objDB.cmdDataTable("SELECT FLAGID,FLAGIMAGEID,FLGNAME FROM FLAGMASTER ORDER BY UPPER(FLGNAME)")
            For Each dr As DataRow In dt.Rows
                cmbIcon.Properties.Items.Add(New ImageComboBoxItem(dr("FLGNAME").ToString, CInt(dr("FLAGID")), CInt(If(IsDBNull(dr("FLAGIMAGEID")), -1, dr("FLAGIMAGEID")))))
            Next
            dt.Dispose()
            cmbIcon.EditValue = -1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The workflows the chosen profile's documents can be routed through, a blank first.</summary>
    Private Sub FillWF()
        Try
            Dim dtWF As DataTable = New MelranexBL.MelranexWorkflow.Workflow().GetAvailableWorkflow(If(ProfPropWF.ProfileId, ""), strUserId)
            If dtWF Is Nothing OrElse dtWF.Columns.Count < 2 Then Exit Sub
            Dim dr As DataRow = dtWF.NewRow
            dr(0) = ""
            dr(1) = ""
            dtWF.Rows.InsertAt(dr, 0)
            lkupWF.Properties.Columns.Clear()
            lkupWF.Properties.DataSource = dtWF
            lkupWF.Properties.DisplayMember = dtWF.Columns(1).ColumnName
            lkupWF.Properties.ValueMember = dtWF.Columns(0).ColumnName
            lkupWF.Properties.Columns.Add(New LookUpColumnInfo(dtWF.Columns(1).ColumnName))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Watch folders"
    ''' <summary>
    ''' Brings a node of the watch-folder tree up to date: the roots and the server's folders from
    ''' the database (their lists of watch folders, subfolders and counts), a local folder from disk.
    ''' </summary>
    Private Sub RefershWatchFolder(ByVal node As TreeListNode)
        Try
            If node Is Nothing Then Exit Sub
            If node.Level = 0 OrElse CBool(node("WFSTATUS")) Then
                bolnodeFA = False
                RefershServerWF(node)
            Else
                RefreshWFLocal(node)
            End If
            trvWF.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The id of the watch folder (WATCHFOLDER.WFID) a node lies in, or "" for a root.</summary>
    Private Function GetWatchFolderId(ByVal node As TreeListNode) As String
        If node Is Nothing OrElse node.Level = 0 Then Return ""
        Do While node.Level > 1
            node = node.ParentNode
        Loop
        Return CStr(node.Tag)
    End Function

    ''' <summary>
    ''' Lists in the grid what a watch folder, or a folder in it, holds: its subfolders (TAG "b", or
    ''' none where the watch folder leaves subfolders out) and its documents (TAG "c"). A local
    ''' folder is read from disk; the server's are listed from what the server found in them.
    ''' </summary>
    Private Sub GetWatchFolderDet(ByVal node As TreeListNode)
        Try
            dtTable.Rows.Clear()
            dtTable.AcceptChanges()
            Dim blnSubFolders As Boolean = node("INCFOLDER") Is Nothing OrElse IsDBNull(node("INCFOLDER")) OrElse CBool(node("INCFOLDER"))
            If Not CBool(node("WFSTATUS")) Then
                Dim di As New DirectoryInfo(node("WFPATH").ToString)
                If Not di.Exists Then
                    gdFileData.DataSource = dtTable
                    Exit Sub
                End If
                If blnSubFolders Then
                    For Each sub_ As DirectoryInfo In di.GetDirectories()
                        If (sub_.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then Continue For
                        If sub_.Name.ToUpper(Cl_En) = "BACKUPDATA_MELRANEX" Then Continue For
                        AddGridRow(sub_.Name, sub_.FullName, sub_.FullName, "b", 0, sub_.CreationTime, sub_.LastWriteTime, sub_.LastAccessTime, 0)
                    Next
                End If
                For Each fi As FileInfo In di.GetFiles()
                    If (fi.Attributes And FileAttributes.Hidden) = FileAttributes.Hidden Then Continue For
                    AddGridRow(fi.Name, fi.FullName, fi.FullName, "c", fi.Length, fi.CreationTime, fi.LastWriteTime, fi.LastAccessTime, GetIconIDX(fi.Extension))
                Next
            Else
                Dim strSQL As String
                Dim strKey As String = CStr(node.Tag)
                If strKey.StartsWith("WD") Then
                    strSQL = "SELECT FFID,FFNAME,FFSIZE,CREATEDDATE,MODIFYDATE,ACCESSDATE,PHYSICALPATH,PAGECOUNT FROM WATCHFILEFOLDERSTRUCTURE WHERE FOLDERHEADER=@KEY ORDER BY FFID DESC, FFNAME"
                Else
                    strSQL = "SELECT FFID,FFNAME,FFSIZE,CREATEDDATE,MODIFYDATE,ACCESSDATE,PHYSICALPATH,PAGECOUNT FROM WATCHFILEFOLDERSTRUCTURE WHERE FOLDERHEADER=" &
                             "(SELECT FFID FROM WATCHFILEFOLDERSTRUCTURE WHERE WFID=@KEY AND FOLDERHEADER IS NULL) ORDER BY FFID DESC, FFNAME"
                End If
                Dim dt As DataTable = ParamTable(strSQL, "KEY", strKey)
                For Each dr As DataRow In dt.Rows
                    Dim blnFolder As Boolean = dr("FFID").ToString.StartsWith("WD")
                    If blnFolder AndAlso Not blnSubFolders Then Continue For
                    Dim strName As String = dr("FFNAME").ToString
                    AddGridRow(strName, dr("PHYSICALPATH").ToString, dr("FFID").ToString, If(blnFolder, "b", "c"),
                               If(IsDBNull(dr("FFSIZE")), 0, CDbl(dr("FFSIZE"))), dr("CREATEDDATE"), dr("MODIFYDATE"), dr("ACCESSDATE"),
                               If(blnFolder, 0, GetIconIDX(Path.GetExtension(strName))), dr("PAGECOUNT"))
                Next
                dt.Dispose()
            End If
            dtTable.DefaultView.Sort = "TAG,NAME"
            gdFileData.DataSource = dtTable
            gvFiledata = gdFileData.MainView
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub AddGridRow(ByVal strName As String, ByVal strPath As String, ByVal strId As String, ByVal strTag As String, ByVal dblSize As Double,
                           ByVal objCreated As Object, ByVal objModified As Object, ByVal objAccessed As Object, ByVal intIcon As Integer,
                           Optional ByVal objPages As Object = Nothing)
        Dim dr As DataRow = dtTable.NewRow
        dr("NAME") = strName
        dr("PATH") = strPath
        dr("ID") = strId
        dr("TAG") = strTag
        dr("SIZE") = dblSize
        dr("DISPLAY SIZE") = If(strTag = "b", "", FormatSize(dblSize))
        dr("CREATED DATE") = If(objCreated Is Nothing, DBNull.Value, objCreated)
        dr("MODIFIED DATE") = If(objModified Is Nothing, DBNull.Value, objModified)
        dr("ACCESSED DATE") = If(objAccessed Is Nothing, DBNull.Value, objAccessed)
        dr("ICON") = intIcon
        dr("PAGE COUNT") = If(objPages Is Nothing OrElse IsDBNull(objPages), "", objPages.ToString)
        If objMain IsNot Nothing AndAlso intIcon >= 0 AndAlso intIcon < objMain.imglstmain.Images.Count Then
            dr("THUMBNAIL") = objMain.imglstmain.Images(intIcon)
        End If
        dtTable.Rows.Add(dr)
    End Sub

    Private Shared Function FormatSize(ByVal dblSize As Double) As String
        If dblSize < 1024 Then Return String.Format("{0} B", dblSize)
        If dblSize < 1024 * 1024 Then Return String.Format("{0:0.##} KB", dblSize / 1024)
        Return String.Format("{0:0.##} MB", dblSize / (1024 * 1024))
    End Function

    Private Shared Function ParamTable(ByVal strSQL As String, ByVal strName As String, ByVal objValue As Object) As DataTable
        Dim dt As DataTable = objDB.cmdDataTable(strSQL, New ArrayList From {strName}, New ArrayList From {objValue})
        Return If(dt, New DataTable)
    End Function

    ''' <summary>
    ''' Opens what a grid row of the watch-folder list names: a folder is focused in the tree (its
    ''' node below focNode whose WFPATH is strPath) and listed; a document is shown in the viewer.
    ''' </summary>
    Private Sub WFFolderOpenByPath(ByVal focNode As TreeListNode, ByVal strPath As String)
        Try
            If focNode Is Nothing OrElse strPath Is Nothing Then Exit Sub
            If File.Exists(strPath) Then
                FileOpen(strPath, strPath)
                Exit Sub
            End If
            If Not focNode.Expanded Then focNode.Expanded = True
            For Each child As TreeListNode In focNode.Nodes
                If String.Equals(child("WFPATH").ToString, strPath, StringComparison.OrdinalIgnoreCase) Then
                    trvWF.SetFocusedNode(child)
                    FillWFGrid()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a document of the list in the viewer, the list's documents being the ones the viewer
    ''' moves through (next / previous).
    ''' </summary>
    Private Sub FileOpen(ByVal strPath As String, ByVal objId As Object)
        Try
            arrPictureFiles = New ArrayList
            arrFileName = New ArrayList
            For intHandle As Integer = 0 To gvFiledata.RowCount - 1
                If gvFiledata.GetRowCellValue(intHandle, "TAG").ToString = "c" Then
                    arrPictureFiles.Add(gvFiledata.GetRowCellValue(intHandle, "PATH").ToString)
                    arrFileName.Add(gvFiledata.GetRowCellValue(intHandle, "NAME").ToString)
                End If
            Next
            ipic = arrPictureFiles.IndexOf(strPath)
            If ipic < 0 Then
                arrPictureFiles.Add(strPath)
                arrFileName.Add(Path.GetFileName(strPath))
                ipic = arrPictureFiles.Count - 1
            End If
            ShowPicture()
            If trvWF.FocusedNode IsNot Nothing AndAlso trvWF.FocusedNode.RootNode.Tag = "SW" Then
                ViewMode = ViewerMode.SWViewer
            Else
                ViewMode = ViewerMode.LWViewer
            End If
            PnlViewer.BringToFront()
            pnlGrid.SendToBack()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Shows arrPictureFiles(ipic), its first page, and the row it comes from.</summary>
    Private Sub ShowPicture()
        If ipic < 0 OrElse ipic >= arrPictureFiles.Count Then Exit Sub
        If Main_image_id <> 0 Then
            oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            Main_image_id = 0
        End If
        GdViewerWatchFolder.CloseDocument()
        strfladrs = arrPictureFiles(ipic).ToString
        strflname = arrFileName(ipic).ToString
        If GdViewerWatchFolder.DisplayFromFile(strfladrs) <> GdPicture10.GdPictureStatus.OK Then
            XtraMessageBox.Show(Me, Message("A11"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        tbtnFileName.Caption = strflname
        tbtnPrevPict.Enabled = ipic > 0
        tbtnNextPict.Enabled = ipic < arrPictureFiles.Count - 1
        ShowPageNo()
        ' The grid's focus follows the document shown, so the filing fields are its.
        For intHandle As Integer = 0 To gvFiledata.RowCount - 1
            If gvFiledata.GetRowCellValue(intHandle, "PATH").ToString = strfladrs Then
                blnWFClickGrid = True
                gvFiledata.ClearSelection()
                gvFiledata.FocusedRowHandle = intHandle
                gvFiledata.SelectRow(intHandle)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Moves the viewer to the next ("N") or previous ("P") document of the list.</summary>
    Private Sub MoveFileTo(ByVal strDirection As String)
        Try
            If arrPictureFiles Is Nothing OrElse arrPictureFiles.Count = 0 Then Exit Sub
            If strDirection = "N" Then
                If ipic < arrPictureFiles.Count - 1 Then ipic += 1
            ElseIf strDirection = "P" Then
                If ipic > 0 Then ipic -= 1
            End If
            If ipic >= arrPictureFiles.Count Then ipic = arrPictureFiles.Count - 1
            ShowPicture()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>"page / pages" of the viewer and the page buttons that can move.</summary>
    Private Sub ShowPageNo()
        Dim intPage As Integer = GdViewerWatchFolder.CurrentPage
        Dim intPages As Integer = GdViewerWatchFolder.PageCount
        tbstNoOfPage.Caption = String.Format("{0} / {1}", intPage, intPages)
        tbtnFirstPg.Enabled = intPage > 1
        tbtnPrevPg.Enabled = intPage > 1
        tbtnNextPg.Enabled = intPage < intPages
        tbtnLastPg.Enabled = intPage < intPages
    End Sub

    ''' <summary>The document of a grid row the AI capture reads: a listed file that exists ("" otherwise).</summary>
    Private Function GetFileForAI(ByVal intRowHandle As Integer) As String
        Dim strPath As String = Convert.ToString(gvFiledata.GetRowCellValue(intRowHandle, "PATH"))
        If strPath <> "" AndAlso File.Exists(strPath) Then Return strPath
        Return ""
    End Function

    ''' <summary>Shows (1) or hides (0) the band that tells the AI capture is running.</summary>
    Private Sub ShowPanelVisible(ByVal val As Long)
        pnlAI.Visible = (val = 1)
        If val = 1 Then pnlAI.BringToFront()
        btnFilling.Enabled = (val <> 1) AndAlso gvFiledata.SelectedRowsCount > 0
    End Sub

    ''' <summary>Fetches a file over HTTP (a web folder's "\" read as "/") to a local path.</summary>
    Private Function DownloadFiles(ByVal strUrl As String, ByVal strLocalFile As String) As Boolean
        Try
            Using client As New System.Net.WebClient
                client.UseDefaultCredentials = True
                client.Headers.Add("User-Agent", "FilingClient")
                client.DownloadFile(strUrl.Replace("\", "/"), strLocalFile)
            End Using
            Return File.Exists(strLocalFile)
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "Profile defaults"
    ''' <summary>
    ''' The index values the focused document's watch folder gives its documents
    ''' (WATCHFOLDERPROPERTY), put into the profile's values that are still empty.
    ''' </summary>
    Private Sub GetDefaultPropertyValue()
        Try
            Dim strWFId As String = GetWatchFolderId(trvWF.FocusedNode)
            If strWFId = "" OrElse dtProp_WFServer Is Nothing OrElse Not dtProp_WFServer.Columns.Contains("WFID") Then Exit Sub
            If ProfPropWF.dtProp Is Nothing OrElse Not ProfPropWF.dtProp.Columns.Contains("PROPERTYID") Then Exit Sub
            For Each drDef As DataRow In dtProp_WFServer.Select("WFID='" & strWFId.Replace("'", "''") & "'")
                For Each dr As DataRow In ProfPropWF.dtProp.Select("PROPERTYID='" & drDef("PROPERTYID").ToString.Replace("'", "''") & "'")
                    If IsDBNull(dr("PROPERTYVALUE")) OrElse dr("PROPERTYVALUE").ToString = "" Then
                        dr("PROPERTYVALUE") = drDef("PROPERTYVALUE")
                    End If
                Next
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The description the focused document's watch folder gives its documents, when it has one.</summary>
    Private Sub GetDefaultDescription()
        Try
            Dim strWFId As String = GetWatchFolderId(trvWF.FocusedNode)
            If strWFId = "" OrElse dtDesc_WFServer Is Nothing Then Exit Sub
            For Each dr As DataRow In dtDesc_WFServer.Select("WFID='" & strWFId.Replace("'", "''") & "'")
                If dr("WFDESC").ToString <> "" Then txtBatDesc.Text = dr("WFDESC").ToString
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The name, description and notes a profile locks (its mapping marked LOCKED) cannot be typed
    ''' over.
    ''' </summary>
    Private Sub SETLOCKED_FILENAMEDESCNOTE()
        mruFlnmWF.Properties.ReadOnly = IsMappingLocked("FLNAME")
        txtBatDesc.Properties.ReadOnly = IsMappingLocked("FLDESC")
        txtNotes.Properties.ReadOnly = IsMappingLocked("FLNOTE")
    End Sub

    Private Function IsMappingLocked(ByVal strMappedTo As String) As Boolean
        If ProfPropWF.dtProfPropMap Is Nothing OrElse Not ProfPropWF.dtProfPropMap.Columns.Contains("LOCKED") Then Return False
        Dim rows() As DataRow = ProfPropWF.dtProfPropMap.Select("MAPPEDTO='" & strMappedTo & "'")
        Return rows.Length > 0 AndAlso Not IsDBNull(rows(0)("LOCKED")) AndAlso CBool(rows(0)("LOCKED"))
    End Function
#End Region

#Region "Profile events"
    Private Sub ProfPropWF_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles ProfPropWF.AuditTrailProfileProperty
        Try
            ' Documents still in a watch folder have no audit trail; one filed already has.
            If e.fid IsNot Nothing AndAlso (e.fid.StartsWith("FL") OrElse e.fid.StartsWith("FD")) Then
                AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>A new profile brings its workflows and the name, description and notes it maps.</summary>
    Private Sub ProfPropWF_ProfileChanged(ByVal value As Object) Handles ProfPropWF.ProfileChanged
        Try
            If blnUpdating Then Exit Sub
            FillWF()
            If gvFiledata.FocusedRowHandle >= 0 AndAlso ProfPropWF.ProfileId <> "" Then
                blnUpdating = True
                Dim strPath As String = gvFiledata.GetFocusedRowCellValue("PATH").ToString
                GetDefaultPropertyValue()
                Dim strName As String = ProfPropWF.SetMappedFileName(strPath, Path.GetExtension(gvFiledata.GetFocusedRowCellValue("NAME").ToString), "", Nothing)
                If strName <> "" Then
                    mruFlnmWF.Tag = strName
                    mruFlnmWF.Text = Path.GetFileNameWithoutExtension(strName)
                End If
                Dim strDesc As String = ProfPropWF.SetMappedFileDesc(strPath, "", Nothing)
                If strDesc <> "" Then txtBatDesc.Text = strDesc
                Dim strNotes As String = ProfPropWF.SetMappedDocNotes(strPath, "", Nothing)
                If strNotes <> "" Then txtNotes.Text = strNotes
                blnUpdating = False
                SETLOCKED_FILENAMEDESCNOTE()
                SetFiledata()
            End If
            btnFilling.Enabled = gvFiledata.SelectedRowsCount > 0 AndAlso (rdgFiling.SelectedIndex = 1 OrElse trvFilingLoc.FocusedNode IsNot Nothing AndAlso trvFilingLoc.FocusedNode("PATH").ToString <> "DV")
        Catch ex As Exception
            blnUpdating = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>A value that the name, description or notes are made from remakes them, and the document's details are kept.</summary>
    Private Sub ProfPropWF_PropValChanged(ByVal irow As Integer, ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Object) Handles ProfPropWF.PropValChanged
        Try
            If blnUpdating OrElse gvFiledata.FocusedRowHandle < 0 Then Exit Sub
            Dim strPath As String = gvFiledata.GetFocusedRowCellValue("PATH").ToString
            blnUpdating = True
            Dim strName As String = ProfPropWF.SetMappedFileName(strPath, Path.GetExtension(gvFiledata.GetFocusedRowCellValue("NAME").ToString), "", Nothing)
            If strName <> "" Then
                mruFlnmWF.Tag = strName
                mruFlnmWF.Text = Path.GetFileNameWithoutExtension(strName)
            End If
            Dim strDesc As String = ProfPropWF.SetMappedFileDesc(strPath, "", Nothing)
            If strDesc <> "" Then txtBatDesc.Text = strDesc
            Dim strNotes As String = ProfPropWF.SetMappedDocNotes(strPath, "", Nothing)
            If strNotes <> "" Then txtNotes.Text = strNotes
            blnUpdating = False
            SetFiledata()
        Catch ex As Exception
            blnUpdating = False
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub ProfPropWF_SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable) Handles ProfPropWF.SavePropertyColumns
        Try
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>The spell checker's "check complete" box is not shown.</summary>
    Private Sub SpellChecker1_CheckCompleteFormShowing(ByVal sender As Object, ByVal e As DevExpress.XtraSpellChecker.FormShowingEventArgs) Handles SpellChecker1.CheckCompleteFormShowing
        e.Handled = True
    End Sub
#End Region

#Region "Filing fields"
    ''' <summary>
    ''' Filing to a folder (0) files the documents where the location tree points; filing by the
    ''' profile (1) lets the profile's rules place them, so the tree is off.
    ''' </summary>
    Private Sub rdgFiling_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdgFiling.SelectedIndexChanged
        Try
            Dim blnFolder As Boolean = rdgFiling.SelectedIndex = 0
            trvFilingLoc.Enabled = blnFolder
            mruSrchFldr.Enabled = blnFolder
            lkpBatSection.Enabled = blnFolder
            ProfPropWF.DynamicFillingMode = If(blnFolder, ProfileProperty.ProfileProperty.FillingMode.FILE, ProfileProperty.ProfileProperty.FillingMode.AutoFillMode)
            If blnUpdating Then Exit Sub
            ' Filing by profile lists the documents only (as FillWFGrid does).
            If trvWF.FocusedNode IsNot Nothing AndAlso Not (trvWF.FocusedNode.Tag = "LW" OrElse trvWF.FocusedNode.Tag = "SW") Then
                If blnFolder Then gvFiledata.ActiveFilter.Clear() Else gvFiledata.ActiveFilterString = "TAG = 'c'"
            End If
            GetFileData()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmbIcon_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbIcon.SelectedIndexChanged
        If Not blnUpdating Then SetFiledata()
    End Sub

    Private Sub lkupWF_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkupWF.EditValueChanged
        If Not blnUpdating Then SetFiledata()
    End Sub

    Private Sub txtNotes_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNotes.EditValueChanged
        If Not blnUpdating AndAlso Not txtNotes.Focused Then SetFiledata()
    End Sub

    Private Sub txtNotes_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtNotes.Validated
        If Not blnUpdating Then SetFiledata()
    End Sub

    ''' <summary>With zone OCR on, the box focused is the one a read area goes to.</summary>
    Private Sub txtNotes_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNotes.GotFocus, mruFlnmWF.GotFocus
        If blnZoneOCR Then focusedcontrol = sender
    End Sub

    Private Sub spiltLocationSection_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles spiltLocationSection.SplitterMoved
        trvFilingLoc.BestFitVisibleOnly = True
        If trvFilingLoc.Columns.Count > 0 Then trvFilingLoc.Columns(0).BestFit()
    End Sub
#End Region

#Region "Grid"
    Private Sub gdFileData_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdFileData.MouseDown
        HitPoint = e.Location
    End Sub

    ''' <summary>A right click on the list offers the watch-folder menu of a local watch folder.</summary>
    Private Sub gdFileData_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdFileData.MouseUp
        Try
            downHitInfo = Nothing
            If e.Button = MouseButtons.Right AndAlso trvWF.FocusedNode IsNot Nothing AndAlso trvWF.FocusedNode.RootNode.Tag = "LW" Then
                popupWF.ShowPopup(gdFileData.PointToScreen(e.Location))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Toolbar"
    Private Sub tbtnRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRefresh.ItemClick
        Try
            WaitCursor()
            RefershWatchFolder(trvWF.FocusedNode)
            If trvWF.Nodes.Count > 1 AndAlso trvWF.FocusedNode IsNot trvWF.Nodes(1) Then RefershWatchFolder(trvWF.Nodes(1))
            Refresh_Count_LW()
            Refresh_Count_SW()
            FillWFGrid()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    ''' <summary>Switches between the list and the viewer (showing the focused document).</summary>
    Private Sub tbtnMode_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMode.ItemClick
        Try
            If ViewMode = ViewerMode.LWViewer OrElse ViewMode = ViewerMode.SWViewer Then
                CloseViewer()
            ElseIf gvFiledata.FocusedRowHandle >= 0 AndAlso gvFiledata.GetFocusedRowCellValue("TAG").ToString = "c" Then
                FileOpen(gvFiledata.GetFocusedRowCellValue("PATH").ToString, gvFiledata.GetFocusedRowCellValue("ID"))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnClose_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnClose.ItemClick
        CloseViewer()
    End Sub

    Private Sub CloseViewer()
        GdViewerWatchFolder.CloseDocument()
        If Main_image_id <> 0 Then
            oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            Main_image_id = 0
        End If
        If trvWF.FocusedNode IsNot Nothing AndAlso trvWF.FocusedNode.RootNode.Tag = "SW" Then
            ViewMode = ViewerMode.SWGrid
        Else
            ViewMode = ViewerMode.LWGrid
        End If
        pnlGrid.BringToFront()
        PnlViewer.SendToBack()
    End Sub

    Private Sub tbtnFirstPg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFirstPg.ItemClick
        GdViewerWatchFolder.DisplayPage(1)
        ShowPageNo()
    End Sub

    Private Sub tbtnPrevPg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevPg.ItemClick
        GdViewerWatchFolder.DisplayPreviousPage()
        ShowPageNo()
    End Sub

    Private Sub tbtnNextPg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextPg.ItemClick
        GdViewerWatchFolder.DisplayNextPage()
        ShowPageNo()
    End Sub

    Private Sub tbtnLastPg_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnLastPg.ItemClick
        GdViewerWatchFolder.DisplayPage(GdViewerWatchFolder.PageCount)
        ShowPageNo()
    End Sub

    Private Sub tbtnZoomIn_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoomIn.ItemClick
        GdViewerWatchFolder.Zoom = GdViewerWatchFolder.Zoom * 1.25
    End Sub

    Private Sub tbtnZoomOut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnZoomOut.ItemClick
        GdViewerWatchFolder.Zoom = GdViewerWatchFolder.Zoom / 1.25
    End Sub

    Private Sub tbtnActualSize_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnActualSize.ItemClick
        GdViewerWatchFolder.ZoomMode = GdPicture10.ViewerZoomMode.ZoomMode100
    End Sub

    Private Sub tbtnFitPage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitPage.ItemClick
        GdViewerWatchFolder.ZoomMode = GdPicture10.ViewerZoomMode.ZoomModeFitToViewer
    End Sub

    Private Sub tbtnFitWidth_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFitWidth.ItemClick
        GdViewerWatchFolder.ZoomMode = GdPicture10.ViewerZoomMode.ZoomModeWidthViewer
    End Sub

    Private Sub tbtnAutoZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnAutoZoom.ItemClick
        GdViewerWatchFolder.ZoomMode = GdPicture10.ViewerZoomMode.zoomModeStandard
    End Sub

    Private Sub tbtnRotateLeft_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateLeft.ItemClick
        RotatePage(RotateFlipType.Rotate270FlipNone)
    End Sub

    Private Sub tbtnRotateRight_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnRotateRight.ItemClick
        RotatePage(RotateFlipType.Rotate90FlipNone)
    End Sub

    ''' <summary>Turns the page shown (the view only; the file is not changed).</summary>
    Private Sub RotatePage(ByVal rotation As RotateFlipType)
        Try
            Dim page As Bitmap = GdViewerWatchFolder.ShownPage
            If page Is Nothing Then Exit Sub
            Dim intPage As Integer = GdViewerWatchFolder.CurrentPage
            Dim intId As Integer
            Using ms As New MemoryStream
                page.Save(ms, Imaging.ImageFormat.Png)
                ms.Position = 0
                intId = oGdPictureImaging.CreateGdPictureImageFromStream(ms)
            End Using
            If intId = 0 Then Exit Sub
            oGdPictureImaging.Rotate(intId, rotation)
            If Main_image_id <> 0 Then oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
            Main_image_id = intId
            GdViewerWatchFolder.DisplayFromGdPictureImage(Main_image_id)
            tbstNoOfPage.Caption = String.Format("{0} / {1}", intPage, intPage)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnMousepan_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMousepan.ItemClick
        If GdViewerWatchFolder.MouseMode = GdPicture10.ViewerMouseMode.MouseModePan Then
            GdViewerWatchFolder.MouseMode = GdPicture10.ViewerMouseMode.MouseModeDefault
            tbtnMousepan.Down = False
        Else
            GdViewerWatchFolder.MouseMode = GdPicture10.ViewerMouseMode.MouseModePan
            tbtnMousepan.Down = True
        End If
    End Sub

    Private Sub tbtnMouseWheelPageChanging_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelPageChanging.ItemClick
        SetWheelMode(GdPicture10.ViewerMouseWheelMode.mouseWheelPageChanging, tbtnMouseWheelPageChanging)
    End Sub

    Private Sub tbtnMouseWheelPageScrolling_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelPageScrolling.ItemClick
        SetWheelMode(GdPicture10.ViewerMouseWheelMode.MouseWheelModeVerticalScroll, tbtnMouseWheelPageScrolling)
    End Sub

    Private Sub tbtnMouseWheelZoomChanging_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnMouseWheelZoomChanging.ItemClick
        SetWheelMode(GdPicture10.ViewerMouseWheelMode.MouseWheelModeZoom, tbtnMouseWheelZoomChanging)
    End Sub

    Private Sub SetWheelMode(ByVal mode As GdPicture10.ViewerMouseWheelMode, ByVal item As DevExpress.XtraBars.BarButtonItem)
        GdViewerWatchFolder.MouseWheelMode = mode
        tbtnMouseWheelPageChanging.Down = item Is tbtnMouseWheelPageChanging
        tbtnMouseWheelPageScrolling.Down = item Is tbtnMouseWheelPageScrolling
        tbtnMouseWheelZoomChanging.Down = item Is tbtnMouseWheelZoomChanging
    End Sub

    ''' <summary>The wheel menu shows the mode in force.</summary>
    Private Sub tbtnmousewheel_Popup(ByVal sender As Object, ByVal e As EventArgs) Handles tbtnmousewheel.Popup
        tbtnMouseWheelPageChanging.Down = GdViewerWatchFolder.MouseWheelMode = GdPicture10.ViewerMouseWheelMode.mouseWheelPageChanging
        tbtnMouseWheelPageScrolling.Down = GdViewerWatchFolder.MouseWheelMode = GdPicture10.ViewerMouseWheelMode.MouseWheelModeVerticalScroll
        tbtnMouseWheelZoomChanging.Down = GdViewerWatchFolder.MouseWheelMode = GdPicture10.ViewerMouseWheelMode.MouseWheelModeZoom
    End Sub

    ''' <summary>
    ''' With zone OCR on, the area drawn on the page is read (in the OCR language chosen) into the
    ''' box that had the focus.
    ''' </summary>
    Private Sub GdViewerWatchFolder_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GdViewerWatchFolder.MouseUp
        Try
            If Not blnZoneOCR OrElse Not GdViewerWatchFolder.IsRect() Then Exit Sub
            Dim l, t, w, h As Integer
            GdViewerWatchFolder.GetRectCoordinatesOnDocument(l, t, w, h)
            If w <= 0 OrElse h <= 0 Then Exit Sub
            Dim page As Bitmap = GdViewerWatchFolder.ShownPage
            If page Is Nothing Then Exit Sub
            Dim intId As Integer
            Using ms As New MemoryStream
                page.Save(ms, Imaging.ImageFormat.Png)
                ms.Position = 0
                intId = oGdPictureImaging.CreateGdPictureImageFromStream(ms)
            End Using
            If intId = 0 Then Exit Sub
            Dim strLang As String = Convert.ToString(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Unstructured_Translation_Destination_Language))
            If strLang = "" Then strLang = "eng"
            oGdPictureImaging.SetROI(l, t, w, h)
            ocrtext = oGdPictureImaging.OCRTesseractDoOCR(intId, strLang, Application.StartupPath & "\OCR")
            oGdPictureImaging.ResetROI()
            oGdPictureImaging.ReleaseGdPictureImage(intId)
            GdViewerWatchFolder.ClearRect()
            If ocrtext Is Nothing Then Exit Sub
            ocrtext = ocrtext.Trim
            If TypeOf focusedcontrol Is BaseEdit AndAlso Not DirectCast(focusedcontrol, BaseEdit).Properties.ReadOnly Then
                DirectCast(focusedcontrol, BaseEdit).Text = ocrtext
                SetFiledata()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Filing location tree"
    ''' <summary>A new folder under the focused folder of the filing tree (the new-folder dialog), then the tree reloads it.</summary>
    Private Sub tbtnFolderNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFolderNew.ItemClick
        Try
            Dim node As TreeListNode = trvFilingLoc.FocusedNode
            If node Is Nothing OrElse node.Tag = "DV" Then Exit Sub
            If Not FileFolderRight(node("SEID").ToString, node("OWNERID").ToString, MainModule.RIGHT.NEWFOLDER) Then
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Using frm As New frmNewfolder(node("PATH").ToString, "", False, False)
                frm.ShowDialog(Me)
            End Using
            node.Nodes.Clear()
            FillFolder_WFLocation(node)
            node.Expanded = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Renames the focused folder of the filing tree in place (CellValueChanged saves it).</summary>
    Private Sub tbtnFolderRename_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFolderRename.ItemClick
        Try
            Dim node As TreeListNode = trvFilingLoc.FocusedNode
            If node Is Nothing OrElse node.Tag = "DV" Then Exit Sub
            tempnode = node
            strOldObjName = node(0).ToString
            blnRename_trvFillingLoc = True
            trvFilingLoc.OptionsBehavior.Editable = True
            trvFilingLoc.Columns(0).OptionsColumn.AllowEdit = True
            trvFilingLoc.OptionsSelection.InvertSelection = False
            trvFilingLoc.FocusedColumn = trvFilingLoc.Columns(0)
            trvFilingLoc.ShowEditor()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Moves the focused folder of the filing tree to the recycle bin after asking.</summary>
    Private Sub tbtnFolderDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFolderDelete.ItemClick
        Try
            Dim node As TreeListNode = trvFilingLoc.FocusedNode
            If node Is Nothing OrElse node.Tag = "DV" OrElse node.Level < 2 Then Exit Sub
            If Not FileFolderRight(node("SEID").ToString, node("OWNERID").ToString, MainModule.RIGHT.OVERWRITEANDDELETE) Then
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If XtraMessageBox.Show(Me, Message("A14") & " " & node(0).ToString, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            Dim strId As String = Path.GetFileName(node("PATH").ToString)
            objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET FOLDERDELETEFLAG='Y' WHERE FOLDERID=@ID", New ArrayList From {"ID"}, New ArrayList From {strId}, Nothing, Nothing)
            AddEvent(strId, AuditEvent.Delete, "", AuditAccess.Access, 2)
            Dim parent As TreeListNode = node.ParentNode
            trvFilingLoc.DeleteNode(node)
            If parent IsNot Nothing Then trvFilingLoc.SetFocusedNode(parent)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>Reloads the focused folder's subfolders in the filing tree.</summary>
    Private Sub tbtnFolderRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnFolderRefresh.ItemClick
        Try
            Dim node As TreeListNode = trvFilingLoc.FocusedNode
            If node Is Nothing Then Exit Sub
            If node.Tag = "DV" Then
                LoadDVTree()
                Exit Sub
            End If
            node.Nodes.Clear()
            If node.Level = 0 Then Filldrawer_WFLocation(node) Else FillFolder_WFLocation(node)
            node.Expanded = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub trvFilingLoc_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles trvFilingLoc.MouseUp
        Try
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim hit As TreeListHitInfo = trvFilingLoc.CalcHitInfo(e.Location)
            If hit.Node Is Nothing Then Exit Sub
            trvFilingLoc.SetFocusedNode(hit.Node)
            Dim blnFolder As Boolean = hit.Node.Tag <> "DV"
            tbtnFolderNew.Enabled = blnFolder
            tbtnFolderRename.Enabled = blnFolder
            tbtnFolderDelete.Enabled = blnFolder AndAlso hit.Node.Level >= 2
            popupFileLocTree.ShowPopup(trvFilingLoc.PointToScreen(e.Location))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Folder search"
    ''' <summary>
    ''' The search box above the filing tree: its first button finds the folders whose name is like
    ''' the text typed ("*" and "?" wildcards), listed in the results tree; its second closes them.
    ''' </summary>
    Private Sub mruSrchFldr_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles mruSrchFldr.ButtonClick
        Try
            If mruSrchFldr.Properties.Buttons.Count > 1 AndAlso e.Button Is mruSrchFldr.Properties.Buttons(1) Then
                CloseFolderSearch()
            Else
                SearchFolders()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub mruSrchFldr_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mruSrchFldr.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            e.Handled = True
            SearchFolders()
        End If
    End Sub

    ''' <summary>Picking an earlier search from the list runs it again.</summary>
    Private Sub mruSrchFldr_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.EditValueChanged
        If mruSrchFldr.IsPopupOpen Then SearchFolders()
    End Sub

    ''' <summary>The prompt text leaves the box when it is entered, and comes back when it is left empty.</summary>
    Private Sub mruSrchFldr_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.GotFocus
        If mruSrchFldr.Text = My.Resources.frmMain_FolderSearch Then mruSrchFldr.Text = ""
    End Sub

    Private Sub mruSrchFldr_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles mruSrchFldr.Leave
        If mruSrchFldr.Text.Trim = "" Then mruSrchFldr.Text = My.Resources.frmMain_FolderSearch
    End Sub

    Private Sub SearchFolders()
        Dim strText As String = mruSrchFldr.Text.Trim
        If strText = "" OrElse strText = My.Resources.frmMain_FolderSearch Then Exit Sub
        If Checkstring(strText, "/\:|<>""") Then
            XtraMessageBox.Show(Me, Message("A140") & "' / \ : | < > """, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        If Not mruSrchFldr.Properties.Items.Contains(strText) Then mruSrchFldr.Properties.Items.Insert(0, strText)
        Dim strLike As String
        If strText = "*.*" Then
            strLike = "%"
        ElseIf strText.Contains("*") Then
            strLike = strText.Replace("*", "%")
        Else
            strLike = "%" & strText & "%"
        End If
        strLike = strLike.Replace("?", "_")
        Dim dt As DataTable = ParamTable("SELECT FOLDERID, FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERDELETEFLAG='N' AND UPPER(FOLDERNAME) LIKE UPPER(@NAME) ORDER BY FOLDERNAME", "NAME", strLike)
        TrvTop.BeginUnboundLoad()
        TrvTop.Nodes.Clear()
        For Each dr As DataRow In dt.Rows
            Dim strId As String = dr("FOLDERID").ToString.Trim
            ' The path of ids from the cabinet down, as the filing tree's PATH holds it.
            Dim arrPath() As String = Convert.ToString(GetPath(strId, "N")).Split(">"c)
            Dim strIdPath As String = arrPath(0)
            Dim strNamePath As String = If(arrPath.Length > 1, arrPath(1), "")
            Dim n As TreeListNode = TrvTop.AppendNode(New Object() {dr("FOLDERNAME").ToString, strNamePath, strIdPath}, -1)
            n.Tag = strId
        Next
        TrvTop.EndUnboundLoad()
        dt.Dispose()
        TrvTop.Visible = True
        TrvTop.BringToFront()
        mruSrchFldr.ClosePopup()
        If mruSrchFldr.Properties.Buttons.Count > 1 Then
            mruSrchFldr.Properties.Buttons(0).Visible = False
            mruSrchFldr.Properties.Buttons(1).Visible = True
        End If
    End Sub

    Private Sub CloseFolderSearch()
        TrvTop.Nodes.Clear()
        TrvTop.Visible = False
        mruSrchFldr.Text = My.Resources.frmMain_FolderSearch
        If mruSrchFldr.Properties.Buttons.Count > 1 Then
            mruSrchFldr.Properties.Buttons(0).Visible = True
            mruSrchFldr.Properties.Buttons(1).Visible = False
        End If
    End Sub

    ''' <summary>A folder found is opened in the filing tree (expanding down to it) and the results close.</summary>
    Private Sub TrvTop_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles TrvTop.DoubleClick
        OpenFoundFolder()
    End Sub

    Private Sub TrvTop_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TrvTop.KeyUp
        If e.KeyCode = Keys.Enter Then OpenFoundFolder()
        If e.KeyCode = Keys.Escape Then CloseFolderSearch()
    End Sub

    Private Sub TrvTop_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TrvTop.MouseUp
        Dim hit As TreeListHitInfo = TrvTop.CalcHitInfo(e.Location)
        If hit.Node IsNot Nothing Then TrvTop.SetFocusedNode(hit.Node)
    End Sub

    Private Sub OpenFoundFolder()
        Try
            If TrvTop.FocusedNode Is Nothing Then Exit Sub
            Dim strIdPath As String = TrvTop.FocusedNode(2).ToString
            If strIdPath = "" Then Exit Sub
            ' The filing tree's nodes load as they are expanded: each level of the path is opened in turn.
            Dim node As TreeListNode = trvFilingLoc.Nodes(0)
            node.Expanded = True
            Dim strSoFar As String = ""
            For Each strId As String In strIdPath.Split("\"c)
                strSoFar = If(strSoFar = "", strId, strSoFar & "\" & strId)
                Dim nextNode As TreeListNode = Nothing
                For Each child As TreeListNode In node.Nodes
                    If child("PATH").ToString = strSoFar Then nextNode = child : Exit For
                Next
                If nextNode Is Nothing Then Exit For
                node = nextNode
                If strSoFar <> strIdPath Then node.Expanded = True
            Next
            trvFilingLoc.SetFocusedNode(node)
            CloseFolderSearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
#End Region

End Class
