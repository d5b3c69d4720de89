' Fills the filing-location tree and the watch-folder file grid of this form.
' Filldrawer_WFLocation adds the top-level cabinet and drawer nodes, and FillFolder_WFLocation
' adds the child folders of a node. Both call the SELECTDRFL procedure, merge the returned
' security rows into the shared dsSecurityRight cache, and drop rows the user may not list. Each
' node's PATH chains folder ids with backslashes, and GetSection_Batch splits such a path to find
' the sections for the batch lookup. Grid clicks, focus changes and double-clicks lead to
' GetFileData or viewfile, and FillWFGrid refills the grid according to the tag of the focused
' watch-folder node.
Imports ZenriMex.MainModule
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports System.Collections
Imports System.Collections.Generic
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraTreeList.Nodes
Imports System.ComponentModel
Imports System.Drawing

Partial Public Class frmWatchFolderFiling
    Inherits DevExpress.XtraEditors.XtraForm

#Region "WatchFolderFiling"
    ''' <summary>
    ''' Adds the child folders of parNode under it in trvFilingLoc, but only when the user has READ
    ''' right on parNode; otherwise message A49 is shown and the tree is left unchanged.
    ''' </summary>
    Private Sub FillFolder_WFLocation(ByVal parNode As TreeListNode)
        Dim icondx As Int16
        Dim dsrFiling As DataSet
        Dim Cols As ArrayList
        Dim data As ArrayList
        Dim dtSecurity As DataTable
        Dim arLstSec As New ArrayList
        Try
            If FileFolderRight(parNode.Item("SEID"), parNode.Item("OWNERID"), MainModule.RIGHT.READ) Then
                Cols = New ArrayList
                Cols.Add("INTID")
                Cols.Add("FLID")
                Cols.Add("UID")
                data = New ArrayList
                ' INTID 2 selects the child-folder query; for a node whose tag starts with "DR"
                ' the FLID sent is the node's PATH instead of its tag.
                data.Add(2)
                If Mid(parNode.Tag.ToString(), 1, 2) = "DR" Then
                    data.Add(parNode.Item("PATH"))
                Else
                    data.Add(parNode.Tag)
                End If
                data.Add(strUserId)
                ' Table 0 holds the child rows and table 1 the security rows that the LIST checks
                ' below filter on.
                dsrFiling = objDB.storeProcedureDataset("SELECTDRFL", Cols, data, Nothing, Nothing, Nothing, Nothing)
                dtSecurity = New DataTable
                dsrFiling.Tables(1).TableName = "SECURITY"
                dtSecurity = dsrFiling.Tables("SECURITY")
                'Added Try Catch
                'For some reason the Datatype of the SECURITYID is being converted to text by .Net and some entries are converted to 1E+10 format and that is causing the primary key error.
                Try
                    ' A failure here, such as duplicate key values, is swallowed so loading goes
                    ' on without a key on this table.
                    dtSecurity.PrimaryKey = New DataColumn() {dtSecurity.Columns("SECURITYID"), dtSecurity.Columns("USERID")}
                Catch ex As Exception

                End Try
                'Security Checking 
                If dsSecurityRight Is Nothing Then
                    ' The cache is seeded with the SecurityTableSchema table before its first
                    ' merge, so later merges from either fill method have a table to merge into.
                    dsSecurityRight = New DataSet
                    Dim dtSecurityRight As New DataTable
                    dtSecurityRight = SecurityTableSchema()
                    dsSecurityRight.Merge(dtSecurityRight)
                End If
                ' Each call adds its security rows to dsSecurityRight, which stays on the form
                ' across calls.
                dsSecurityRight.Merge(dtSecurity)
                'If FolderId is NULL then deleting the folder.so so don't have read permission 
                trvFilingLoc.BeginUnboundLoad()
                ' BeginUnboundLoad and EndUnboundLoad bracket the appends so the tree updates once
                ' after the loop and not once for each node.
                For js As Int32 = 0 To dsrFiling.Tables(0).Rows.Count - 1
                    If Not IsDBNull(dsrFiling.Tables(0).Rows(js)("FOLDERID")) AndAlso Not dsrFiling.Tables(0).Rows(js)("FOLDERID") = "FD99999998" Then
                        ' Owners skip the rights check; for anyone else, LIST right on the row's
                        ' SEID decides whether the row is shown.
                        If Not strUserId = dsrFiling.Tables(0).Rows(js)("OWNERID") Then
                            ' arLstSec remembers the SEIDs that already passed in this call, so
                            ' each granted SEID is checked once; SEIDs that fail are not
                            ' remembered and are checked again on every row that carries them.
                            If Not arLstSec.Contains(dsrFiling.Tables(0).Rows(js)("SEID")) Then
                                Dim dr() As DataRow = dtSecurity.Select(String.Format("SECURITYID='{0}'", dsrFiling.Tables(0).Rows(js)("SEID")))
                                If Not FileFolderRight(dsrFiling.Tables(0).Rows(js)("SEID"), dsrFiling.Tables(0).Rows(js)("OWNERID"), MainModule.RIGHT.LIST, , dr) Then
                                    Continue For
                                Else
                                    arLstSec.Add(dsrFiling.Tables(0).Rows(js)("SEID"))
                                End If
                            End If
                        End If

                        Dim ichk As Int16
                        ' The check-out state picks the icon variant: 0 when CKOUT is null, 1 when
                        ' the current user holds the file, 2 when another user does.
                        If dsrFiling.Tables(0).Rows(js).Item("CKOUT") Is DBNull.Value Then
                            ichk = 0 'For normal file
                        ElseIf strUserId = dsrFiling.Tables(0).Rows(js).Item("CKOUT") Then
                            ichk = 1 'for file is checked in
                        Else
                            ichk = 2 'For file is checked out 
                        End If
                        icondx = GetIconIDX("AUM" & dsrFiling.Tables(0).Rows(js).Item("ICONID"), ichk)
                        Dim nNode As TreeListNode = trvFilingLoc.AppendNode(New Object() {dsrFiling.Tables(0).Rows(js).Item("DFNAME")}, parNode.Id, -1, -1, icondx)
                        nNode.Tag = dsrFiling.Tables(0).Rows(js)("FOLDERID")
                        ' HasChildren comes from HASCHILD, so the node shows an expand button
                        ' before its children are loaded.
                        nNode.HasChildren = dsrFiling.Tables(0).Rows(js)("HASCHILD")
                        ' The child's PATH extends the parent's, e.g. parent PATH "A\B" with
                        ' FOLDERID "C" gives "A\B\C".
                        nNode.Item("PATH") = String.Format("{0}\{1}", parNode.Item("PATH"), dsrFiling.Tables(0).Rows(js)("FOLDERID"))
                        nNode.Item("SEID") = dsrFiling.Tables(0).Rows(js).Item("SEID")
                        nNode.Item("NOTES") = dsrFiling.Tables(0).Rows(js).Item("NOTES")
                        nNode.Item("OWNERID") = dsrFiling.Tables(0).Rows(js).Item("OWNERID")
                        nNode.Item("ICONID") = dsrFiling.Tables(0).Rows(js).Item("ICONID")

                    End If
                Next
                trvFilingLoc.EndUnboundLoad()
            Else
                XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'fetching from resource file
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            Cols = Nothing
            data = Nothing

        End Try
    End Sub

    'Loading All Cabinet and Drawer for Local Filing
    Private Sub Filldrawer_WFLocation(ByVal parNode As TreeListNode)
        ' Loads the top-level rows under parNode. Each node's Tag is its DFID, and its PATH starts
        ' as the bare FOLDERID, which FillFolder_WFLocation then extends for the children.
        Dim dsCabinetDet As New DataSet
        Dim Cols As ArrayList
        Dim data As ArrayList
        Dim dtSecurity As DataTable
        Dim arLstSec As New ArrayList
        Try
            Cols = New ArrayList
            Cols.Add("INTID")
            Cols.Add("FLID")
            Cols.Add("UID")
            data = New ArrayList
            ' INTID 1 with FLID 0 asks for the top-level rows; the first result table is named
            ' FOLDERST.
            data.Add(1)
            data.Add(0)
            data.Add(strUserId)
            dsCabinetDet = objDB.storeProcedureDataset("SELECTDRFL", Cols, data, "FOLDERST", Nothing, Nothing, Nothing)
            dtSecurity = New DataTable
            dsCabinetDet.Tables(1).TableName = "SECURITY"
            dtSecurity = dsCabinetDet.Tables("SECURITY")
            'Added Try Catch
            'For some reason the Datatype of the SECURITYID is being converted to text by .Net and some entries are converted to 1E+10 format and that is causing the primary key error.
            Try
                dtSecurity.PrimaryKey = New DataColumn() {dtSecurity.Columns("SECURITYID"), dtSecurity.Columns("USERID")}
            Catch ex As Exception

            End Try
            'Security Checking 
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                Dim dtSecurityRight As New DataTable
                dtSecurityRight = SecurityTableSchema()
                dsSecurityRight.Merge(dtSecurityRight)
            End If
            dsSecurityRight.Merge(dtSecurity)
            'If FolderId is NULL then deleting the folder.so so don't have read permission 
            trvFilingLoc.BeginUnboundLoad()
            For js As Int32 = 0 To dsCabinetDet.Tables("FOLDERST").Rows.Count - 1
                ' The same filters as in FillFolder_WFLocation apply here: rows with a null
                ' FOLDERID or the fixed id are skipped, and non-owners need LIST right on SEID,
                ' cached per call in arLstSec.
                If Not IsDBNull(dsCabinetDet.Tables(0).Rows(js)("FOLDERID")) AndAlso Not dsCabinetDet.Tables(0).Rows(js)("FOLDERID") = "FD99999998" Then
                    If Not strUserId = dsCabinetDet.Tables("FOLDERST").Rows(js)("OWNERID") Then
                        If Not arLstSec.Contains(dsCabinetDet.Tables(0).Rows(js)("SEID")) Then
                            Dim dr() As DataRow = dtSecurity.Select(String.Format("SECURITYID='{0}'", dsCabinetDet.Tables(0).Rows(js)("SEID")))
                            If Not FileFolderRight(dsCabinetDet.Tables(0).Rows(js)("SEID"), dsCabinetDet.Tables(0).Rows(js)("OWNERID"), MainModule.RIGHT.LIST, , dr) Then
                                Continue For
                            Else
                                arLstSec.Add(dsCabinetDet.Tables(0).Rows(js)("SEID"))
                            End If
                        End If
                    End If

                    ' The icon index is the position of "AUM" plus ICONID in IconArrayMain, with
                    ' no check-out variant; IndexOf gives -1 when the key is absent.
                    Dim nNode As TreeListNode = trvFilingLoc.AppendNode(New Object() {dsCabinetDet.Tables("FOLDERST").Rows(js).Item("DFNAME")}, parNode.Id, -1, -1, IconArrayMain.IndexOf(("AUM" & dsCabinetDet.Tables("FOLDERST").Rows(js).Item("ICONID"))))
                    nNode.Tag = dsCabinetDet.Tables("FOLDERST").Rows(js)("DFID")
                    nNode.HasChildren = dsCabinetDet.Tables("FOLDERST").Rows(js)("HASCHILD")
                    nNode.Item("PATH") = dsCabinetDet.Tables("FOLDERST").Rows(js)("FOLDERID")
                    nNode.Item("NOTES") = dsCabinetDet.Tables(0).Rows(js).Item("NOTES")
                    nNode.Item("SEID") = dsCabinetDet.Tables(0).Rows(js).Item("SEID")
                    nNode.Item("OWNERID") = dsCabinetDet.Tables(0).Rows(js).Item("OWNERID")
                    nNode.Item("ICONID") = dsCabinetDet.Tables(0).Rows(js).Item("ICONID")
                End If
            Next
            trvFilingLoc.EndUnboundLoad()
            dsCabinetDet.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            Cols = Nothing
            data = Nothing

        End Try
    End Sub
    'Show Exiting Section in the lookupedit
    Public Sub GetSection_Batch(ByVal sectionid As String)
        ' Fills lkpBatSection with the sections for a folder id or a backslash path of ids. A path
        ' first tries its last segment with SECTYPE 0 and, if that finds nothing, its parent
        ' segment with SECTYPE 1.
        Dim sQuery As String
        Dim ds As DataSet
        Try
            ' The columns are cleared first so that repeated calls don't pile up lookup columns.
            Me.lkpBatSection.Properties.Columns.Clear()
            If sectionid.Contains("\") Then
                ' The folder id is the first 10 characters of the last path segment, e.g.
                ' "ROOT000001\CHILD00002" gives "CHILD00002"; a segment shorter than 10 characters
                ' makes Substring throw, and the Catch logs it.
                Dim folderid As String = System.IO.Path.GetFileName(sectionid).ToString.Substring(0, 10)
                sQuery = String.Format("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='{0}' AND SECTYPE = 0 ORDER BY S.ORDERID", folderid.Replace("'", "''"))
                ds = objDB.cmdDataset(sQuery)
                'if filing is based on drawer 
                If ds.Tables(0).Rows.Count = 0 Then
                    ' The fallback uses the parent segment, e.g. "ROOT000001" from
                    ' "ROOT000001\CHILD00002", with SECTYPE 1.
                    folderid = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(sectionid)).ToString.Substring(0, 10)
                    sQuery = String.Format("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='{0}' AND SECTYPE = 1 ORDER BY S.ORDERID", folderid.Replace("'", "''"))
                    ds = objDB.cmdDataset(sQuery)
                End If
            Else
                ' Without a backslash, the whole argument is taken as the folder id.
                sQuery = String.Format("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='{0}' AND SECTYPE = 0 ORDER BY S.ORDERID", sectionid.Replace("'", "''"))
                ds = objDB.cmdDataset(sQuery)
            End If
            If ds.Tables(0).Rows.Count = 0 Then
                ' When no sections are found, the lookup is disabled and left unbound.
                lkpBatSection.Enabled = False
                lkpBatSection.Properties.DataSource = Nothing
            Else
                lkpBatSection.Enabled = True
                ' A blank row with an empty name, an empty id and DEFAULTSECTION 0 goes first so
                ' the lookup can show no section.
                Dim dr As DataRow = ds.Tables(0).NewRow
                dr(0) = ""
                dr(1) = ""
                dr(2) = 0
                ds.Tables(0).Rows.InsertAt(dr, 0)
                lkpBatSection.Properties.DataSource = ds.Tables(0)
                lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                lkpBatSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                lkpBatSection.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
                lkpBatSection.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
                lkpBatSection.Properties.Columns.Item(0).Caption = My.Resources.Section_Cap_Name
                lkpBatSection.Properties.Columns.Item(1).Caption = My.Resources.Section_Cap_ID
                lkpBatSection.Properties.Columns.Item(2).Caption = My.Resources.Default_Text
                ' Only the section name stays visible; the id is the value member, and
                ' DEFAULTSECTION is read by the loop below.
                lkpBatSection.Properties.Columns.Item(ds.Tables(0).Columns(1).ToString).Visible = False
                lkpBatSection.Properties.Columns.Item(ds.Tables(0).Columns(2).ToString).Visible = False
                lkpBatSection.Properties.DropDownRows = 5
                ' The lookup starts on the blank row. The loop below replaces it with any section
                ' marked default, and if several are marked, the last one in ORDERID order wins.
                lkpBatSection.EditValue = ds.Tables(0).Rows(0).Item(1)

                'Set Default Section
                Dim defaultSection As Integer = 1
                For Each itm As String In (From s In ds.Tables(0) Where s.Item("DEFAULTSECTION") = defaultSection Select s.Item("SECTIONID"))
                    Me.lkpBatSection.EditValue = itm
                Next

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvFiledata_Click(sender As Object, e As EventArgs) Handles gvFiledata.Click
        Try
            ' Clicking the row that already has focus raises no FocusedRowChanged. FillWFGrid
            ' focuses row 0 after each refill, so a click on row 0 calls GetFileData directly.
            If (gvFiledata.FocusedRowHandle = 0) Then
                Call GetFileData()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvFiledata_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvFiledata.FocusedRowChanged
        Try
            ' While blnUpdating is set, focus changes don't reload the file data.
            If blnUpdating Then Exit Sub
            Call GetFileData()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvFiledata_DoubleClick(sender As Object, e As EventArgs) Handles gvFiledata.DoubleClick
        Try
            Dim nodHit As New GridHitInfo()
            nodHit = gvFiledata.CalcHitInfo(New Point(DXMouseEventArgs.GetMouseArgs(e).X, DXMouseEventArgs.GetMouseArgs(e).Y))
            ' Double-clicks on a column header or the column panel are ignored; any other hit
            ' calls viewfile.
            Select Case nodHit.HitTest.ToString().ToUpper(Cl_En)
                Case "COLUMN", "COLUMNPANEL"
                    Exit Sub
                Case Else
                    Call viewfile()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens what the focused grid row stands for. A row whose first column equals the Watch_SWF or
    ''' Watch_LCF caption moves tree focus to that root node and refills its grid. Otherwise the tag
    ''' of the focused tree node decides which column holds the path.
    ''' </summary>
    Private Sub viewfile()
        Try
            Dim strpath As String

            ' focNode is the form-level field that FillWFGrid also sets.
            focNode = trvWF.FocusedNode
            If gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns(0)) = My.Resources.Watch_SWF Then
                trvWF.SetFocusedNode((trvWF.FindNodeByFieldValue("Folder", My.Resources.Watch_SWF)))
                FillGridServerWF()
            ElseIf gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns(0)) = My.Resources.Watch_LCF Then
                trvWF.SetFocusedNode(trvWF.FindNodeByFieldValue("Folder", My.Resources.Watch_LCF))
                FillGridLocalWF()
            Else
                ' Server watch-folder rows carry their path in NAME, local ones in PATH.
                If focNode.Tag = "SW" Then
                    strpath = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns("NAME"))
                    WFFolderOpenByPath(focNode, strpath)
                ElseIf focNode.Tag = "LW" Then
                    strpath = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns("PATH"))
                    WFFolderOpenByPath(focNode, strpath)
                Else
                    If gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "NAME") = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "ID") Then ' i.e it's a parimary key value
                        strpath = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "PATH")

                        ' TAG "c" marks a document, which FileOpen opens by path and ID; any other
                        ' row is opened as a folder through WFFolderOpenByPath.
                        If gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns("TAG")) = "c" Then
                            FileOpen(strpath, gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "ID"))
                        Else
                            WFFolderOpenByPath(focNode, strpath)
                        End If
                    Else ' i.e we got a document omn click , while we were in a folder
                        strpath = gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "PATH")
                        If gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, gvFiledata.Columns("TAG")) = "c" Then
                            FileOpen(strpath, gvFiledata.GetRowCellValue(gvFiledata.FocusedRowHandle, "ID"))
                        Else
                            WFFolderOpenByPath(focNode, strpath)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty table with the columns the file grid binds to; on an exception it logs the
    ''' error and returns Nothing.
    ''' </summary>
    Public Function GridTable() As DataTable
        Try
            Dim dtgrid As New DataTable
            Dim dccol(13) As DataColumn
            dccol(0) = New DataColumn("NAME", Type.GetType("System.String"))
            dccol(1) = New DataColumn("DESCRIPTION", Type.GetType("System.String"))
            dccol(2) = New DataColumn("DISPLAY SIZE", Type.GetType("System.String"))
            dccol(3) = New DataColumn("CREATED DATE", Type.GetType("System.DateTime"))
            dccol(4) = New DataColumn("MODIFIED DATE", Type.GetType("System.DateTime"))
            dccol(5) = New DataColumn("ACCESSED DATE", Type.GetType("System.DateTime"))
            dccol(6) = New DataColumn("PATH", Type.GetType("System.String"))
            dccol(7) = New DataColumn("ICON", Type.GetType("System.Object"))
            ' TAG holds "c" for documents, which viewfile and the filter in FillWFGrid rely on.
            dccol(8) = New DataColumn("TAG", Type.GetType("System.String"))
            dccol(9) = New DataColumn("SIZE", Type.GetType("System.Double"))
            'page count column: start
            dccol(10) = New DataColumn("PAGE COUNT", Type.GetType("System.String"))
            dccol(11) = New DataColumn("THUMBNAIL", Type.GetType("System.Object"))
            'page count column end
            dccol(12) = New DataColumn("ID", Type.GetType("System.String"))
            dtgrid.Columns.AddRange(dccol)

            Return dtgrid
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Refills gvFiledata for the focused trvWF node and then resets grid focus to the first row;
    ''' when no node is focused, only the reset runs.
    ''' </summary>
    Private Sub FillWFGrid()  'for synchronization
        Try
            WaitCursor()
            If trvWF.FocusedNode Is Nothing Then
            Else
                focNode = trvWF.FocusedNode
                Select Case focNode.Tag
                    Case "LW"
                        ' Local and server watch-folder views hide PAGE COUNT and clear any filter
                        ' before loading.
                        gvFiledata.Columns("PAGE COUNT").VisibleIndex = -1
                        gvFiledata.ActiveFilter.Clear()
                        Call FillGridLocalWF()
                    Case "SW"
                        gvFiledata.Columns("PAGE COUNT").VisibleIndex = -1
                        gvFiledata.ActiveFilter.Clear()
                        Call FillGridServerWF()
                    Case Else
                        ' For other nodes, rdgFiling index 0 shows all rows, and any other index
                        ' keeps only rows with TAG 'c', that is, documents.
                        If rdgFiling.SelectedIndex = 0 Then
                            gvFiledata.ActiveFilter.Clear()
                        Else
                            gvFiledata.ActiveFilterString = "TAG = 'c'"
                        End If
                        Call GetWatchFolderDet(focNode)
                End Select
            End If
            'selected the first rows row 
            gvFiledata.FocusedRowHandle = 0
            gvFiledata.ClearSelection()  'Added as highlight row after syncing proper first row present

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' DefaultCursorSB runs in Finally, so it follows WaitCursor even when loading fails.
            DefaultCursorSB()
        End Try
    End Sub

#End Region
End Class
