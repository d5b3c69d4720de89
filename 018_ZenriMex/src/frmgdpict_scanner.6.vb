' Implements part of the scanner form: it fills the section lookup, maps the dvScan viewer's
' tables and fields, loads address rows into dtADR, switches the simple or batch scanner settings
' on and off, and builds the batch location tree. The section lookup reads form state (blnApndFlg,
' strfolderid, section) and writes the chosen default back into section. The batch tree starts
' from the root node made by InitMainNodeDV_Batch; FillFolder_Batch then appends children under
' any given parent node, reading its PATH, SEID and OWNERID values. FillFolder_Batch also folds
' each batch of folder security rows into the shared MainModule.dsSecurityRight.
Imports ZenriMex.MainModule
Imports ZenriMex.frmMain
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Controls
Imports System.IO
Imports System.Windows.Forms

Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the section lookup's data source. In append mode it is one row copied from the
    ''' focused row of the main window's active grid view; otherwise it queries SECTION for the
    ''' current folder. A blank first row is then added and the default section is chosen.
    ''' </summary>
    Private Sub fillsectionsim()
        Dim dsSection As New DataSet
        Dim drSection As DataRow
        Dim dtSection As DataTable
        Try

            ' Columns are cleared on every call because they are added again further down, so a
            ' second call would otherwise list each column twice.
            lkpSimSection.Properties.Columns.Clear()
            ' In append mode the table is built by hand with the same three column names that the
            ' query returns, so the binding code below works the same for both sources.
            If blnApndFlg Then
                dsSection = New DataSet
                dtSection = New DataTable("SECTION")
                dtSection.Columns.Add("SECTIONNAME", Type.GetType("System.String"))
                dtSection.Columns.Add("SECTIONID", Type.GetType("System.String"))
                dtSection.Columns.Add("DEFAULTSECTION", Type.GetType("System.String"))
                dsSection.Tables.Add(dtSection)
                drSection = dsSection.Tables(0).NewRow()
                drSection(0) = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "SECTIONNAME")
                drSection(1) = MainModule.objMain.gvActiveView.GetRowCellValue(MainModule.objMain.gvActiveView.FocusedRowHandle, "SECTIONID")
                drSection(2) = ""
                dsSection.Tables(0).Rows.Add(drSection)
                dsSection.Tables(0).AcceptChanges()
            Else
                ' A folder id containing a backslash is treated as a path, and the first 10
                ' characters of its last segment are used as the FOLDERID. For example
                ' "A\B\ABCDEFGHIJKL" gives "ABCDEFGHIJ". A segment shorter than 10 characters
                ' makes Substring throw, which the Catch below logs.
                If strfolderid.Contains("\") Then
                    Dim foldId As String = System.IO.Path.GetFileName(strfolderid).ToString.Substring(0, 10)
                    ' Single quotes are doubled so that the folder id stays inside the SQL string
                    ' literal.
                    dsSection = MainModule.objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION" _
                        & " FROM  SECTION S" _
                        & " WHERE S.FOLDERID='" & foldId.Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                    ' If the last segment has no SECTYPE 0 sections, the parent segment's first 10
                    ' characters are tried instead, this time for SECTYPE 1 sections.
                    If dsSection.Tables(0).Rows.Count = 0 Then
                        foldId = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(strfolderid)).ToString.Substring(0, 10)
                        dsSection = MainModule.objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION" _
                            & " FROM  SECTION S" _
                            & " WHERE S.FOLDERID='" & foldId.Replace("'", "''") & "' AND SECTYPE = 1 ORDER BY S.ORDERID")
                    End If
                Else
                    dsSection = MainModule.objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION" _
                        & " FROM  SECTION S" _
                        & " WHERE S.FOLDERID='" & strfolderid.Replace("'", "''") & "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                End If

                ' With no rows the lookup is disabled and unbound, and the block below is skipped,
                ' so no blank row or columns are added.
                If dsSection.Tables(0).Rows.Count = 0 Then

                    lkpSimSection.Enabled = False
                    lkpSimSection.Properties.DataSource = Nothing
                Else
                    lkpSimSection.Enabled = True
                End If
            End If


            ' A blank row is inserted at index 0 so that the user can pick no section. Its
            ' DEFAULTSECTION of 0 keeps it out of the default search.
            If dsSection.Tables(0).Rows.Count > 0 Then
                drSection = dsSection.Tables(0).NewRow
                drSection(0) = ""
                drSection(1) = ""
                drSection(2) = 0
                dsSection.Tables(0).Rows.InsertAt(drSection, 0)
                dsSection.Tables(0).AcceptChanges()

                lkpSimSection.Properties.DataSource = dsSection.Tables(0)
                lkpSimSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables(0).Columns(0).ToString))
                lkpSimSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables(0).Columns(1).ToString))
                lkpSimSection.Properties.Columns.Add(New LookUpColumnInfo(dsSection.Tables(0).Columns(2).ToString))
                lkpSimSection.Properties.DisplayMember = dsSection.Tables(0).Columns(0).ToString
                lkpSimSection.Properties.ValueMember = dsSection.Tables(0).Columns(1).ToString
                lkpSimSection.Properties.Columns(0).Caption = My.Resources.Section_Cap_Name
                lkpSimSection.Properties.Columns(1).Caption = My.Resources.Section_Cap_ID
                lkpSimSection.Properties.Columns(2).Caption = My.Resources.Default_Text

                ' Only SECTIONNAME stays visible in the drop-down. SECTIONID remains the value
                ' member that EditValue is matched against.
                lkpSimSection.Properties.Columns(dsSection.Tables(0).Columns(1).ToString).Visible = False
                lkpSimSection.Properties.Columns(dsSection.Tables(0).Columns(2).ToString).Visible = False
                lkpSimSection.Properties.DropDownRows = 5

                ' The default is looked up only when no section is already set and the list came
                ' from the database, not from append mode.
                If section = "" And blnApndFlg = False Then
                    ' Item(1) is SECTIONID, the lookup's value member; DEFAULTSECTION (a bit) reads as
                    ' a Boolean. If several rows are flagged as default, the last one in ORDERID order wins.
                    Dim expr = From myrd In dsSection.Tables(0) Where myrd.Item("DEFAULTSECTION") = True Select myrd.Item(1)
                    For Each rowVal As String In expr
                        section = rowVal
                    Next
                End If
                ' The trimmed section is matched against SECTIONID. An empty section matches the
                ' blank row added above.
                lkpSimSection.EditValue = section.Trim
            End If

        Catch ex As Exception
            ' On any error the message is written to the log and shown only when show_error is
            ' set, so the lookup may be left partly configured.
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Tells dvScan which tables and key fields describe documents (MASTER, keyed by DOCID) and
    ''' pages (CHILD, keyed by PAGEID). Both levels are ordered by an ORDERID column in their own
    ''' table. blnsetdvscan is raised before any property is set.
    ''' </summary>
    Private Sub Setdvscan()
        Try
            blnsetdvscan = True
            dvScan.MasterTableName = "MASTER"
            dvScan.ChildTableName = "CHILD"
            dvScan.MasterTablePKName = "DOCID"
            dvScan.ChildTablePKName = "PAGEID"
            dvScan.PageOrderFieldName = "ORDERID"
            dvScan.DocOrderFieldName = "ORDERID"
            dvScan.DocFieldName = "DOCNAME"
            dvScan.FileNameFieldName = "FILENAME"
            dvScan.ScanDocFolderName = strScanFolderName
            dvScan.MaxThumbnailSize = 200

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Appends one dtADR row for each ADR record, unchecked, with no image and the cross icon.
    ''' Existing dtADR rows are kept, so each call adds the addresses again.
    ''' </summary>
    Private Sub filltableadr()
        Dim dr As DataRow
        Dim ds As DataSet
        Try
            ds = New DataSet
            ds = objDB.cmdDataset("SELECT ADRID,ADRNAME FROM ADR")
            If ds.Tables(0).Rows.Count > 0 Then
                For Each rw As DataRow In ds.Tables(0).Rows
                    dr = dtADR.NewRow
                    dr("ADRBLN") = False
                    dr("ADRID") = rw("ADRID")
                    dr("ADRNAME") = rw("ADRNAME")
                    dr("ADRIMG") = DBNull.Value
                    ' The icon is written to dtADR's fifth column by position, not by name.
                    dr(4) = My.Resources.icon_cross
                    dtADR.Rows.Add(dr)
                Next
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Works like filltableadr, except that ADRIMG takes the stored ADRTHUMBNAIL instead of DBNull.
    ''' </summary>
    Private Sub filltableadr_withThumbnail()
        Dim dr As DataRow
        Dim ds As DataSet
        Try
            ds = New DataSet
            ds = objDB.cmdDataset("SELECT ADRID,ADRNAME,ADRTHUMBNAIL FROM ADR")
            If ds.Tables(0).Rows.Count > 0 Then
                For Each rw As DataRow In ds.Tables(0).Rows
                    dr = dtADR.NewRow
                    dr("ADRBLN") = False
                    dr("ADRID") = rw("ADRID")
                    dr("ADRNAME") = rw("ADRNAME")
                    dr("ADRIMG") = rw("ADRTHUMBNAIL")
                    dr(4) = My.Resources.icon_cross
                    dtADR.Rows.Add(dr)
                Next
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When i is 0 the controls are disabled, when i is 1 they are enabled, and any other value
    ''' does nothing. Only the group for the selected scanner mode is touched: index 0 is the simple
    ''' settings and any other index is the batch settings. The mode selector itself is toggled in
    ''' both cases.
    ''' </summary>
    Private Sub Enable_DisableAll(ByVal i As Integer)
        If i = 0 Then 'disabled
            If rdgScanner.SelectedIndex = 0 Then
                cmbFileFormat.Enabled = False
                cmbPaperSize.Enabled = False
                cmbQuality.Enabled = False
                cmbScanMode.Enabled = False
                lkpSimScanSettings.Enabled = False
                hypSimChngScan.Enabled = False
                hypsimAddEditScanSetting.Enabled = False
                btnsimopt.Enabled = False
                chkScanUI.Enabled = False
            Else
                cmbBatPaperSize.Enabled = False
                cmbBatQuality.Enabled = False
                cmbBatscanmode.Enabled = False
                cmbBatFileFormat.Enabled = False
                lkpBatScanSettings.Enabled = False
                hypbatChngScan.Enabled = False
                hypAddEditScanSetting.Enabled = False
                btnOptBatch.Enabled = False
                chkBatUI.Enabled = False
            End If
            rdgScanner.Enabled = False
        ElseIf i = 1 Then
            If rdgScanner.SelectedIndex = 0 Then

                cmbFileFormat.Enabled = True
                ' Paper size, quality and scan mode are enabled again only while the scanner UI
                ' box is unchecked, so re-enabling keeps whatever locked state that box imposes.
                If chkScanUI.Checked = False Then
                    cmbPaperSize.Enabled = True
                    cmbQuality.Enabled = True
                    cmbScanMode.Enabled = True
                End If

                lkpSimScanSettings.Enabled = True
                hypSimChngScan.Enabled = True
                hypsimAddEditScanSetting.Enabled = True
                btnsimopt.Enabled = True
                chkScanUI.Enabled = True

            Else
                cmbBatFileFormat.Enabled = True
                If chkBatUI.Checked = False Then
                    cmbBatPaperSize.Enabled = True
                    cmbBatQuality.Enabled = True
                    cmbBatscanmode.Enabled = True
                End If

                lkpBatScanSettings.Enabled = True
                hypbatChngScan.Enabled = True
                hypAddEditScanSetting.Enabled = True
                btnOptBatch.Enabled = True
                chkBatUI.Enabled = True

            End If
            rdgScanner.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Creates the single root node of the batch tree with Tag and PATH "DV" and state image 18.
    ''' HasChildren is set to True so that the node shows an expand button before any children are
    ''' loaded. The node is also stored in preNode.
    ''' </summary>
    Private Sub InitMainNodeDV_Batch()
        Try


            trvBatLocation.StateImageList = objMain.imglstMain
            trvBatLocation.BeginUnboundLoad()
            Dim topNode As TreeListNode = trvBatLocation.AppendNode(New Object() {"Melranex"}, -1, -1, -1, 18)
            topNode.Tag = "DV"
            topNode.HasChildren = True
            topNode.SetValue("PATH", "DV")
            trvBatLocation.SetFocusedNode(topNode)
            preNode = topNode
            topNode.Expanded = True
            trvBatLocation.EndUnboundLoad()

        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the child folders of parNode. It first checks the READ right on the parent, then calls
    ''' SELECTDRFL with INTID 2, the folder reference and the current user. Result table 0 holds the
    ''' folders and table 1 holds their security rows.
    ''' </summary>
    Private Sub FillFolder_Batch(ByVal parNode As TreeListNode)
        Dim arrFolderId As New ArrayList
        Dim arrparams, arrvalues As ArrayList
        Try
            Dim rightFindView As Boolean = MainModule.FileFolderRight(CStr(parNode.GetValue("SEID")), CStr(parNode.GetValue("OWNERID")), MainModule.RIGHT.READ, Nothing, Nothing)
            If rightFindView Then
                arrparams = New ArrayList
                arrparams.Add("INTID")
                arrparams.Add("FLID")
                arrparams.Add("UID")
                arrvalues = New ArrayList
                arrvalues.Add(2)
                ' A parent whose Tag starts with "DR" is identified by its PATH value; any other
                ' parent is identified by its Tag.
                If Mid(parNode.Tag.ToString(), 1, 2) = "DR" Then
                    arrvalues.Add(parNode.GetValue("PATH"))
                Else
                    arrvalues.Add(parNode.Tag)
                End If
                arrvalues.Add(MainModule.strUserId)
                Dim dsfolderdata As DataSet = MainModule.objDB.storeProcedureDataset("SELECTDRFL", arrparams, arrvalues, Nothing, Nothing, Nothing, Nothing)
                'FOrm Security DataTable
                Dim dtsec As New DataTable
                dsfolderdata.Tables(1).TableName = "SECURITY"
                dtsec = dsfolderdata.Tables("SECURITY")
                ' The first call seeds the shared rights set with this table. The loop below then
                ' deletes any row with the same SECURITYID and USERID, and the merge puts in the
                ' fresh copy, so the latest rows replace earlier ones.
                If MainModule.dsSecurityRight Is Nothing Then
                    MainModule.dsSecurityRight = New DataSet
                    MainModule.dsSecurityRight.Merge(dtsec)
                End If
                For rowidx As Integer = 0 To dtsec.Rows.Count - 1
                    Dim rowarr() As DataRow = MainModule.dsSecurityRight.Tables(0).Select("SECURITYID='" & dtsec.Rows(rowidx).Item("SECURITYID") & " ' AND USERID='" & dtsec.Rows(rowidx).Item("USERID") & "'")
                    If rowarr.Length > 0 Then
                        rowarr(0).Delete()
                    End If
                Next
                ' Accepting changes removes the deleted rows before merging, so the merge adds new
                ' rows instead of meeting rows marked as deleted.
                MainModule.dsSecurityRight.Tables(0).AcceptChanges()
                MainModule.dsSecurityRight.Merge(dtsec)

                trvBatLocation.BeginUnboundLoad()
                For ik As Integer = 0 To dsfolderdata.Tables(0).Rows.Count - 1
                    ' The LIST right is checked once per distinct SEID. A row whose SEID already
                    ' passed skips the check. A failing row is skipped and its SEID is not
                    ' recorded, so a later row with the same SEID is checked again.
                    If Not (arrFolderId.Contains(dsfolderdata.Tables(0).Rows(ik).Item("SEID"))) Then
                        Dim dtrights() As DataRow = dtsec.Select("SECURITYID='" & dsfolderdata.Tables(0).Rows(ik).Item("SEID") & "'")
                        Dim rightFindList As Boolean = MainModule.FileFolderRight(CStr(dsfolderdata.Tables(0).Rows(ik).Item("SEID")), CStr(dsfolderdata.Tables(0).Rows(ik).Item("OWNERID")), MainModule.RIGHT.LIST, Nothing, dtrights)
                        If rightFindList = False Then
                            Continue For
                        End If
                        arrFolderId.Add(dsfolderdata.Tables(0).Rows(ik).Item("SEID"))
                    End If
                    ' The icon state is 0 when the folder is not checked out, 1 when the current
                    ' user has it checked out, and 2 when someone else does.
                    Dim intState As Int16
                    If dsfolderdata.Tables(0).Rows(ik).Item("CKOUT") Is DBNull.Value Then
                        intState = 0
                    ElseIf strUserId = dsfolderdata.Tables(0).Rows(ik).Item("CKOUT") Then
                        intState = 1
                    Else
                        intState = 2
                    End If
                    'ICONID
                    Dim imgIndex As Int16 = CShort(MainModule.GetIconIDX("AUM" & dsfolderdata.Tables(0).Rows(ik).Item("ICONID"), intState, 0, False))
                    Dim newNode As TreeListNode = trvBatLocation.AppendNode(New Object() {dsfolderdata.Tables(0).Rows(ik).Item("DFNAME")}, parNode.Id, -1, -1, imgIndex)
                    newNode.Tag = dsfolderdata.Tables(0).Rows(ik).Item("FOLDERID")
                    newNode.HasChildren = CBool(dsfolderdata.Tables(0).Rows(ik).Item("HASCHILD"))
                    ' A child's PATH extends its parent's PATH, so a folder "F1" under the root
                    ' gets "DV\F1".
                    newNode.SetValue("PATH", parNode.GetValue("PATH") & "\" & dsfolderdata.Tables(0).Rows(ik).Item("FOLDERID"))
                    newNode.SetValue("NOTES", dsfolderdata.Tables(0).Rows(ik).Item("NOTES"))
                    newNode.SetValue("SEID", dsfolderdata.Tables(0).Rows(ik).Item("SEID"))
                    newNode.SetValue("OWNERID", dsfolderdata.Tables(0).Rows(ik).Item("OWNERID"))
                    newNode.SetValue("ICONID", dsfolderdata.Tables(0).Rows(ik).Item("ICONID"))
                Next
                trvBatLocation.EndUnboundLoad()
            Else
                ' Without the READ right on the parent, a warning is shown and no nodes are added.
                DevExpress.XtraEditors.XtraMessageBox.Show(MainModule.Message("A49"), CStr(DVCommon.ModMain.strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            DVCommon.ModMain.WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        Finally
            ' Runs on both the success and the error path and drops the parameter lists.
            arrparams = Nothing
            arrvalues = Nothing
        End Try
    End Sub
End Class
