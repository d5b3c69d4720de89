' Finds duplicate documents under a chosen vault location and lists them in a grid. The ellipsis
' button on txtDocsLocation opens the vault chooser and sets strFileId. btnFind then calls
' FindDuplicates, which runs the FIND_DUPLICATES stored procedure with that id, the radio group
' index and the current user, keeps only rows the user may list, and refills dtTable, which is
' bound to gvFiles. The popup menu acts on the focused row, and deleting reruns the search. A
' custom sort first groups rows by a flag taken from each FID's prefix, then orders them by column
' value, comparing sizes as numbers.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports System.IO
Imports DVCommon
Public Class frmFindDuplicates
    ''' <summary>
    ''' Sent as the ID parameter of the search; it is reset to "DV" whenever the main node is chosen
    ''' or the location is cleared.
    ''' </summary>
    Private strFileId As String = "DV"
    ''' <summary>
    ''' Built once in Load, then cleared and refilled by each search; it is the grid's data source,
    ''' so FindDuplicates needs Load to have created it.
    ''' </summary>
    Private dtTable As DataTable
    ''' <summary>
    ''' Holds the row under construction inside the FindDuplicates loop.
    ''' </summary>
    Private dr As DataRow
    ''' <summary>
    ''' Declared WithEvents so the dialog's NewCabinetFolder event reaches this form; a new instance
    ''' is created on every ellipsis click and disposed afterwards.
    ''' </summary>
    Friend WithEvents objopenvault As OpenVault.frmOpenvault

    Private Sub frmFindDuplicates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)

            Me.Text = strDVTitleClient & " - " & Me.Text

            txtDocsLocation.Properties.ReadOnly = True
            txtDocsLocation.Text = MainModule.openVaultMainNodeName
            dtTable = GridTable()
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Column names here must match the names used by the grid layout code and by the menu and sort
    ''' handlers; every column holds text except ATTACHMENT, which holds the icon index from
    ''' GetIconIDX.
    ''' </summary>
    Private Function GridTable() As DataTable
        Try
            GridTable = New DataTable
            With GridTable
                .Columns.Add("FID", Type.GetType("System.String"))
                .Columns.Add("FILENAME", Type.GetType("System.String"))
                .Columns.Add("FILESIZE", Type.GetType("System.String"))
                .Columns.Add("DOCID", Type.GetType("System.String"))
                .Columns.Add("SECURITYID", Type.GetType("System.String"))
                .Columns.Add("OWNERID", Type.GetType("System.String"))
                .Columns.Add("LOCATION", Type.GetType("System.String"))
                .Columns.Add("DOCUMENTTYPE", Type.GetType("System.String"))
                .Columns.Add("ATTACHMENT", Type.GetType("System.Object"))
            End With
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Function

    Private Sub txtDocsLocation_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtDocsLocation.ButtonClick
        Try
            ' Ellipsis opens the location chooser; the Delete button resets the location to the
            ' main node without opening it.
            If e.Button.Kind = ButtonPredefines.Ellipsis Then
                Dim strSelectedv As String
                ' Reads the last used location for the current user; if the key is missing,
                ' OpenSubKey returns Nothing, the GetValue call throws, the error is logged and no
                ' dialog is shown.
                strSelectedv = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Melranex\DVSB").GetValue("Openvault")
                objopenvault = New OpenVault.frmOpenvault(strUserId, "QSEARCH", "", False, "*.msg", "DV", False, 0)
                objopenvault.DefaultLocation = strSelectedv
                If (objopenvault.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    Dim strMainfolder As String
                    ' Only the first selected id is used; "DV" in that slot means the main node
                    ' was picked.
                    If objopenvault.arrIDPath(0) = "DV" Then
                        strMainfolder = MainModule.openVaultMainNodeName
                        strFileId = "DV"
                        txtDocsLocation.Text = MainModule.openVaultMainNodeName
                    Else
                        strMainfolder = objopenvault.arrNamePath(0)
                        ' Path-like ids keep only the segment after the last backslash, so "A\B\C"
                        ' becomes "C".
                        If objopenvault.arrIDPath(0).ToString().Contains("\") Then
                            strFileId = objopenvault.arrIDPath(0).ToString.Substring(objopenvault.arrIDPath(0).ToString.LastIndexOf("\") + 1)
                        Else
                            strFileId = objopenvault.arrIDPath(0)
                        End If
                        txtDocsLocation.Text = strMainfolder

                    End If
                End If
                objopenvault.Dispose()
            ElseIf e.Button.Kind = ButtonPredefines.Delete Then
                txtDocsLocation.Text = MainModule.openVaultMainNodeName
                strFileId = "DV"
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes folder or cabinet creation requested inside the chooser on to MainModule, always with
    ''' True as the third argument.
    ''' </summary>
    Private Sub objopenvault_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles objopenvault.NewCabinetFolder
        Try
            MainModule.NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            ' The wait dialog stays up for the whole search; FindDuplicates logs its own errors,
            ' so Close and Dispose are still reached when it fails.
            Dim frm As New DevExpress.Utils.WaitDialogForm("", My.Resources.App_PleaseWait, New System.Drawing.Size(170, 50), Me)
            frm.Show()
            FindDuplicates()
            frm.Close()
            frm.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub FindDuplicates()
        Try
            ' Clearing and accepting changes drops the previous results, so a rerun after a delete
            ' starts from an empty table.
            dtTable.Rows.Clear()
            dtTable.AcceptChanges()
            Dim arrCGUID As New ArrayList
            arrParam = New ArrayList : arrValue = New ArrayList
            arrParam.Add("ID") : arrValue.Add(strFileId)
            ' The radio group index also picks the sort applied at the end: 0 sorts by FILENAME, 1
            ' by FILESIZE.
            arrParam.Add("DUPBY") : arrValue.Add(rdDuplicateby.SelectedIndex)
            arrParam.Add("UID") : arrValue.Add(strUserId)
            ' Table 0 holds the candidate files and table 1 their security entries, which is
            ' renamed SECURITY so it merges under that name.
            Dim ds As DataSet = objDB.storeProcedureDataset("FIND_DUPLICATES", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
            Dim dtSecurity As New DataTable
            ds.Tables(1).TableName = "SECURITY"
            dtSecurity = ds.Tables("SECURITY") : Dim strFileOwnerid As String

            Try
                ' Keying on SECURITYID plus USERID lets Merge update matching rows in
                ' dsSecurityRight instead of appending copies; if the key can't be set, the error
                ' is ignored and the merge still runs.
                dtSecurity.PrimaryKey = New DataColumn() {dtSecurity.Columns.Item("SECURITYID"), dtSecurity.Columns.Item("USERID")}
            Catch ex As Exception
            End Try

            ' dsSecurityRight is shared state; it gets the security schema on first use, and each
            ' search then merges its rows into it.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                Dim dtSecurityTemp As New DataTable
                dtSecurityTemp = SecurityTableSchema()
                dsSecurityRight.Merge(dtSecurityTemp)
            End If
            dsSecurityRight.Merge(dtSecurity)
            ' Rows the current user owns are always added. For other rows, each SECURITYID is
            ' checked for the LIST right, and ids that pass are cached in arrCGUID so later rows
            ' with the same id skip the check. Ids that fail are not cached, so they are checked
            ' again for every such row, and those rows are skipped.
            For iRow As Integer = 0 To ds.Tables(0).Rows.Count - 1

                ' A null owner becomes "" so the comparison with strUserId below has a string to
                ' work with.
                strFileOwnerid = IIf(ds.Tables(0).Rows(iRow)("OWNERID") Is DBNull.Value, "", ds.Tables(0).Rows(iRow)("OWNERID"))
                If Not (strUserId = strFileOwnerid) Then
                    If Not arrCGUID.Contains(ds.Tables(0).Rows(iRow)("SECURITYID")) Then
                        ' Only the security rows for this id are passed to FileFolderRight.
                        Dim drSecurityTemp As DataRow() = dtSecurity.Select("SECURITYID='" & ds.Tables(0).Rows(iRow)("SECURITYID") & "'")
                        If Not (FileFolderRight(ds.Tables(0).Rows(iRow)("SECURITYID"), strFileOwnerid, MainModule.RIGHT.LIST, Nothing, drSecurityTemp)) Then Continue For
                        arrCGUID.Add(ds.Tables(0).Rows(iRow)("SECURITYID"))
                    End If
                End If

                dr = dtTable.NewRow
                dr("FID") = ds.Tables(0).Rows(iRow)("FID")
                dr("FILENAME") = ds.Tables(0).Rows(iRow)("FILENAME")
                dr("FILESIZE") = ds.Tables(0).Rows(iRow)("FILESIZE")
                dr("DOCID") = ds.Tables(0).Rows(iRow)("DOCID")
                dr("SECURITYID") = ds.Tables(0).Rows(iRow)("SECURITYID")
                dr("OWNERID") = ds.Tables(0).Rows(iRow)("OWNERID")
                ' Keeps the text before the last backslash, so "Root\Sub\x" is shown as
                ' "Root\Sub"; a value without a backslash is kept whole.
                If ds.Tables(0).Rows(iRow)("LOCATION").ToString().Contains("\") Then
                    dr("LOCATION") = ds.Tables(0).Rows(iRow)("LOCATION").ToString().Substring(0, ds.Tables(0).Rows(iRow)("LOCATION").ToString().LastIndexOf("\"))
                Else
                    dr("LOCATION") = ds.Tables(0).Rows(iRow)("LOCATION").ToString()
                End If

                dr("DOCUMENTTYPE") = ds.Tables(0).Rows(iRow)("DOCUMENTTYPE")
                ' For a shortcut, the icon comes from the inner extension: "REPORT.PDF.LNK" gives
                ' ".PDF", and True is passed to GetIconIDX; "REPORT.LNK" gives "".
                Dim strExtension As String = Path.GetExtension(ds.Tables(0).Rows(iRow)("FILENAME").ToUpper(Cl_En))
                If strExtension = ".LNK" Then
                    strExtension = Path.GetExtension(Path.GetFileNameWithoutExtension(ds.Tables(0).Rows(iRow)("FILENAME").ToUpper(Cl_En)))
                    dr("ATTACHMENT") = MainModule.GetIconIDX(strExtension, 0, 0, True)
                Else
                    dr("ATTACHMENT") = MainModule.GetIconIDX(strExtension, 0, 0, False)
                End If
                dtTable.Rows.Add(dr)
            Next
            ' Rebinding and PopulateColumns regenerate the columns on every search, so all of the
            ' layout below must be applied again each time.
            gdFiles.DataSource = dtTable

            gvFiles.PopulateColumns()

            gvFiles.Columns("ATTACHMENT").ColumnEdit = MainModule.iconCombo
            gvFiles.Columns("ATTACHMENT").VisibleIndex = 0
            gvFiles.Columns("ATTACHMENT").Width = 25
            gvFiles.Columns("ATTACHMENT").OptionsColumn.AllowEdit = False
            gvFiles.Columns("ATTACHMENT").OptionsColumn.AllowSize = False
            gvFiles.Columns("ATTACHMENT").OptionsFilter.AllowFilter = False

            gvFiles.Columns("FID").Visible = False
            gvFiles.Columns("DOCID").Visible = False
            gvFiles.Columns("SECURITYID").Visible = False
            gvFiles.Columns("OWNERID").Visible = False
            gvFiles.Columns("DOCUMENTTYPE").Visible = False

            gvFiles.Columns("ATTACHMENT").OptionsColumn.ShowCaption = False
            gvFiles.Columns("FILENAME").Caption = My.Resources.clsGrid_Cap_FName
            gvFiles.Columns("FILESIZE").Caption = My.Resources.clsGrid_Cap_DisplaySize
            gvFiles.Columns("LOCATION").Caption = My.Resources.clsGrid_Cap_Location

            gvFiles.Columns("FILENAME").VisibleIndex = 1
            gvFiles.Columns("FILESIZE").VisibleIndex = 2
            gvFiles.Columns("LOCATION").VisibleIndex = 3
            gvFiles.Columns("FILENAME").Width = 250
            gvFiles.Columns("FILESIZE").Width = 80
            ' LOCATION takes the remaining width; a 600-pixel grid gives 600 - (25 + 80 + 250) =
            ' 245.
            gvFiles.Columns("LOCATION").Width = gdFiles.Width - (gvFiles.Columns("ATTACHMENT").Width + gvFiles.Columns("FILESIZE").Width + gvFiles.Columns("FILENAME").Width)

            gvFiles.Columns("FILESIZE").AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
            ' Custom mode sends sorting of these three columns through gvFiles_CustomColumnSort.
            gvFiles.Columns("FILENAME").SortMode = ColumnSortMode.Custom
            gvFiles.Columns("FILESIZE").SortMode = ColumnSortMode.Custom
            gvFiles.Columns("LOCATION").SortMode = ColumnSortMode.Custom
            ' For any other index the current sort is left unchanged.
            If rdDuplicateby.SelectedIndex = 0 Then
                gvFiles.BeginSort()
                gvFiles.ClearSorting()
                gvFiles.Columns("FILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                gvFiles.EndSort()
            ElseIf rdDuplicateby.SelectedIndex = 1 Then
                gvFiles.BeginSort()
                gvFiles.ClearSorting()
                gvFiles.Columns("FILESIZE").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                gvFiles.EndSort()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub miView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miView.ItemClick
        Try
            MainModule.WaitCursor()

            MainModule.FileOpenCommon(gvFiles.GetFocusedRowCellValue("FID"), gvFiles.GetFocusedRowCellValue("FILENAME"), False, True)

            MainModule.DefaultCursorSB()
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub miOpenLoc_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miOpenLoc.ItemClick
        Try
            MainModule.OpenLocation(gvFiles.GetFocusedRowCellValue("FID"))
            ' Closes this dialog with OK after moving to the file's location.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub miDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles miDelete.ItemClick
        Try
            Dim arrFileGuid As New ArrayList : Dim arrFilename As New ArrayList
            arrFileGuid.Add(gvFiles.GetFocusedRowCellValue("FID"))
            arrFilename.Add(gvFiles.GetFocusedRowCellValue("FILENAME"))
            ' Deletion only happens when DOCUMENTTYPE is "0" or FID is empty; the search below
            ' reruns either way, so the grid reflects the current state.
            If (gvFiles.GetFocusedRowCellValue("DOCUMENTTYPE")).ToString() = "0" Or (gvFiles.GetFocusedRowCellValue("FID")).ToString = "" Then ' Delete File
                MainModule.DeleteFileFolder(arrFileGuid, arrFilename, True)
            End If
            FindDuplicates()
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub gvFiles_CustomColumnSort(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnSortEventArgs) Handles gvFiles.CustomColumnSort
        Try
            e.Handled = True
            ' ItemArray(0) is FID; an FID starting with "FL" gets flag "0", and every other FID
            ' gets "1".
            Dim vFirstFolderFiles As Object = IIf(CType(e.RowObject1, System.Data.DataRowView).Row.ItemArray(0).Substring(0, 2) = "FL", "0", "1")
            Dim vSecondFolderFiles As Object = IIf(CType(e.RowObject2, System.Data.DataRowView).Row.ItemArray(0).Substring(0, 2) = "FL", "0", "1")
            ' Equal flags give 0 and fall through to comparing the column values; different flags
            ' put the "1" row first.
            Dim iResult As Short = FolderComparer(vFirstFolderFiles, vSecondFolderFiles)
            If iResult = 0 Then 'sort by document type finish
                Dim vFirstColValue As Object
                Dim vSecondColValue As Object

                ' The last three characters of a FILESIZE value containing "KB" are cut off, so "120 KB"
                ' becomes "120". Values of the other custom-sorted columns are compared whole.
                If e.Column.FieldName = "FILESIZE" AndAlso InStr(CType(e.Value1, String), "KB") > 0 Then
                    vFirstColValue = e.Value1.ToString.Substring(0, e.Value1.ToString.Length - 3)
                Else
                    vFirstColValue = e.Value1
                End If
                If e.Column.FieldName = "FILESIZE" AndAlso InStr(CType(e.Value2, String), "KB") > 0 Then
                    vSecondColValue = e.Value2.ToString.Substring(0, e.Value2.ToString.Length - 3)
                Else
                    vSecondColValue = e.Value2
                End If

                ' Val reads the leading number, so "9" sorts before "120" instead of after it as
                ' it would in a text comparison; text with no leading number counts as 0.
                If e.Column.FieldName = "FILESIZE" Then
                    iResult = System.Collections.Comparer.Default.Compare(Val(vFirstColValue), Val(vSecondColValue))
                Else
                    iResult = System.Collections.Comparer.Default.Compare(vFirstColValue, vSecondColValue)
                End If
            ElseIf iResult <> 0 AndAlso e.SortOrder = DevExpress.Data.ColumnSortOrder.Descending Then 'sort by document type
                iResult = IIf(iResult > 0, -1, 1)
            ElseIf iResult <> 0 AndAlso e.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending Then  'sort by document type
                iResult = IIf(iResult > 0, 1, -1)
            End If
            ' Setting Handled makes the grid use e.Result in place of its own comparison.
            e.Result = iResult
            e.Handled = True
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    ' Sorting folder and all files, all folder groupe together and then all files
    Private Function FolderComparer(ByVal item1 As Object, ByVal item2 As Object) As Integer
        Try
            ' Flags are "0" or "1" strings from gvFiles_CustomColumnSort; if an exception is
            ' logged, the function returns Integer's default, 0.
            If item1 <> item2 Then
                If item1 = "1" Then Return -1  'item 1 contains files, 1 is for Files
                If item2 = "1" Then Return 1 'item 2 contains file,1 is for Files
            End If
            Return 0
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Function

    Private Sub gvFiles_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvFiles.FocusedRowChanged
        Try
            ' The document viewer reloads only when the focused FID differs from the file it
            ' already shows.
            If gvFiles.GetFocusedRowCellValue("FID") <> objMain.DvDocViewer.FileID Then
                objMain.ShowDocumentViewer(gvFiles.GetFocusedRowCellValue("FID"))
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub

    Private Sub gvFiles_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvFiles.MouseUp
        Try
            ' A right-click on a cell or row indicator focuses and selects that row before the
            ' popup opens, so the menu handlers, which read the focused row, act on the clicked
            ' row; clicks elsewhere show no menu.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim rhi As New GridHitInfo
                rhi = gvFiles.CalcHitInfo(New Point(e.X, e.Y))
                If rhi.HitTest.ToString() = "RowCell" Or rhi.HitTest.ToString() = "RowIndicator" Then
                    gvFiles.FocusedRowHandle = rhi.RowHandle
                    gvFiles.SelectRow(rhi.RowHandle)
                    ' MousePosition is in screen coordinates, which is what ShowPopup receives
                    ' here.
                    popupFile.ShowPopup(MousePosition)
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.onFileORFolder, ex)
        End Try
    End Sub


End Class
