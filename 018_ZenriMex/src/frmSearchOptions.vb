' Lets a user set which parts of a document a search looks in, how conditions match, where the
' search runs, and which result columns appear and in what order. On load, the user's SAVESEARCH
' row fills the checkboxes and radio groups. The saved FOLDERSETTING rows for the pseudo folder
' FD99999999 are then turned into the in-memory table DEFCOL. Any built-in (DC) column or custom
' (PR) property missing from the saved layout is appended unticked, and Set_Grid binds the table
' to the grid. The up and down buttons reorder DEFCOL rows directly. Save writes the options back
' and replaces the layout with one row per ticked grid row, in grid order. Apply-to-all runs that
' save first and then calls a stored procedure.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon

Public Class frmSearchOptions

    ''' <summary>
    ''' Holds the single table DEFCOL, so Tables(0) and Tables("DEFCOL") are the same table. The
    ''' order of its rows is the order the grid shows and the order btnSave_Click stores.
    ''' </summary>
    Dim dsAssgProp As DataSet = New DataSet
    Dim repchkAssign As RepositoryItemCheckEdit
    ''' <summary>
    ''' Becomes True only after btnSave_Click has finished all its database writes.
    ''' btnApplyToAlluser_Click resets it and then reads it to learn whether that save went through,
    ''' was refused, or was cancelled.
    ''' </summary>
    Private blnSaved As Boolean = False

    ''' <summary>
    ''' Fills the option controls first and then builds the column layout. Any exception stops the
    ''' rest of the load and is only logged, so a bad stored value can leave the grid unbound.
    ''' </summary>
    Private Sub frmSearchOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)
            ' Only admins see the apply-to-all button. Its click handler checks blnIsAdmin again.
            btnApplyToAlluser.Visible = blnIsAdmin

            ' Reads the one options row keyed by SSNO equal to the user id. If there is no row,
            ' the loop body never runs and the controls keep their designer defaults.
            Dim ds As DataSet = objDB.cmdDataset("SELECT SSNO,SSNAME,CONDFLG,SFNAME,SDESC,SCONT,SVERSION,SPATH,FILECREATED,CHECKEDBY,CONVERT(VARCHAR,FROM_DT,101)AS FROM_DT,CONVERT(VARCHAR,[THROUGH_DT],101) AS THROUGH_DT,FILEMODE,DAYS,SIZEMODE,FSIZE,OWNERID,SPROFILE,STEXT,VERSION,SEARCHTEXT,SNOTE,FLAGNAME,SFOLDERFILE,SOWNER,SECURITY,TYPEOFSEARCH,SRCH_IN_CURNT_FOLDER, ARCHIVED FROM SAVESEARCH WHERE SSNO ='" + strUserId + "'")

            For Each Dr As DataRow In ds.Tables(0).Rows

                ' Text flags are stored as "Y"/"N", and any value other than "Y", null included,
                ' leaves the box unticked. SPROFILE is the exception: it uses "1"/"0".
                If Dr.Item("SFNAME").ToString() = "Y" Then
                    chkName.Checked = True
                Else
                    chkName.Checked = False
                End If
                If Dr.Item("SDESC").ToString() = "Y" Then
                    ChkDesc.Checked = True
                Else
                    ChkDesc.Checked = False
                End If

                If Dr.Item("SCONT").ToString() = "Y" Then
                    ChkInsdfile.Checked = True
                Else
                    ChkInsdfile.Checked = False
                End If
                If Dr.Item("SVERSION").ToString() = "Y" Then
                    chkVersionNotes.Checked = True
                Else
                    chkVersionNotes.Checked = False
                End If
                If Dr.Item("SPROFILE").ToString() = "1" Then
                    chkIndxVal.Checked = True
                Else
                    chkIndxVal.Checked = False
                End If
                If Dr.Item("SNOTE").ToString() = "Y" Then
                    ChkDocNotes.Checked = True
                Else
                    ChkDocNotes.Checked = False
                End If
                ' A null ARCHIVED is replaced by 0 in the in-memory row only, so CBool receives
                ' "0" and yields False instead of failing on an empty string.
                If IsDBNull(Dr.Item("ARCHIVED")) Then
                    Dr.Item("ARCHIVED") = 0
                End If
                If CBool(Dr.Item("ARCHIVED").ToString()) Then
                    chkArchive.Checked = True
                Else
                    chkArchive.Checked = False
                End If
                ' SFOLDERFILE and CONDFLG hold control indexes directly; btnSave_Click writes back
                ' SelectedIndex. A null or non-numeric value throws here and aborts the rest of
                ' the load.
                cmbfilefolder.SelectedIndex = Convert.ToInt32(Dr.Item("SFOLDERFILE").ToString())
                rdoOptionMatch.SelectedIndex = Convert.ToInt32(Dr.Item("CONDFLG").ToString())
                ' rdgSearchIn gets index 2 when SRCH_IN_CURNT_FOLDER is true. Otherwise it gets 0
                ' when SPATH equals "MELRANEX" in any letter case, and 1 for any other path. A
                ' null flag falls back to the same path test.
                If Not IsDBNull(Dr.Item("SRCH_IN_CURNT_FOLDER")) Then
                    If CBool(Dr.Item("SRCH_IN_CURNT_FOLDER").ToString()) = False Then
                        If Dr.Item("SPATH").ToString().ToUpper = "MELRANEX" Then
                            rdgSearchIn.SelectedIndex = 0
                        Else
                            rdgSearchIn.SelectedIndex = 1
                        End If
                    Else
                        rdgSearchIn.SelectedIndex = 2
                    End If
                Else
                    If Dr.Item("SPATH").ToString().ToUpper = "MELRANEX" Then
                        rdgSearchIn.SelectedIndex = 0
                    Else
                        rdgSearchIn.SelectedIndex = 1
                    End If
                End If
            Next

            Dim dsPro As DataSet
            dsPro = New DataSet
            Dim dtprop As DataTable
            ' Loads the user's saved column layout in stored order. The SQL Server SUBSTRING with
            ' start 0 and length 3 returns the first two characters, so any id beginning with TH
            ' or SO is left out of the grid.
            dsPro = objDB.cmdDataset("SELECT FS.PROPERTYID, ORDERID, PR.PROPERTYNAME FROM FOLDERSETTING FS LEFT OUTER JOIN  PROPERTIES PR ON FS.PROPERTYID=PR.PROPERTYID WHERE FS.FOLDERID ='FD99999999' AND FS.USERID ='" + strUserId + "' AND  (SUBSTRING(FS.PROPERTYID,0 , 3) <>'TH' AND SUBSTRING(FS.PROPERTYID,0 , 3) <>'SO') ORDER BY ORDERID")
            ' Every custom property, alphabetical. It is used below for the completeness check and
            ' to fill in properties absent from the saved layout.
            dtprop = objDB.cmdDataTable("SELECT PROPERTYID, PROPERTYNAME FROM PROPERTIES ORDER BY PROPERTYNAME")
            ' Must run before any row is added, because every later step indexes the DEFCOL table.
            CREATETABLESTRUC()
            ' With no saved layout, the default list is built: first eight built-ins ticked, the
            ' rest and all properties unticked.
            If dsPro.Tables(0).Rows.Count = 0 Then
                createtable(False)
            Else
                For Each dr As DataRow In dsPro.Tables(0).Rows
                    ' Rows are appended in the query's ORDERID order, which sets the grid order.
                    ' The ORDERID written into each built-in row is its fixed default position
                    ' (DC0007 gets 9, DC0009 gets 7), not the stored value. That is harmless,
                    ' because saving recomputes order from row position.
                    Select Case dr("PROPERTYID").ToString()
                        ' DC0000 is the marker btnSave_Click writes when nothing was ticked. It
                        ' rebuilds the full list with every row unticked; createtable also adds
                        ' all properties and binds the grid.
                        Case "DC0000"
                            createtable(True)
                        Case "DC0001"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0001"
                            rowprop1(1) = My.Resources.clsGrid_Cap_FDesc
                            rowprop1(2) = 1
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0002"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0002"
                            rowprop1(1) = My.Resources.clsGrid_Cap_DisplaySize
                            rowprop1(2) = 2
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0003"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0003"
                            rowprop1(1) = My.Resources.clsGrid_Cap_Version
                            rowprop1(2) = 3
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)

                        Case "DC0004"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0004"
                            rowprop1(1) = My.Resources.clsGrid_Cap_OutBy
                            rowprop1(2) = 4
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)

                        Case "DC0005"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0005"
                            rowprop1(1) = My.Resources.clsGrid_Cap_PageCount
                            rowprop1(2) = 5
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)

                        Case "DC0006"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0006"
                            rowprop1(1) = My.Resources.clsGrid_Cap_ModifiedDt
                            rowprop1(2) = 6
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0007"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0007"
                            rowprop1(1) = My.Resources.clsGrid_Cap_CreatedDt
                            rowprop1(2) = 9
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0008"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0008"
                            rowprop1(1) = My.Resources.clsGrid_Cap_AccessedDt
                            rowprop1(2) = 10
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)

                        Case "DC0009"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0009"
                            rowprop1(1) = My.Resources.clsGrid_Cap_Location
                            rowprop1(2) = 7
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0010"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0010"
                            rowprop1(1) = My.Resources.clsGrid_Cap_DocID
                            rowprop1(2) = 8
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0011"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0011"
                            rowprop1(1) = My.Resources.clsGrid_Cap_DocID_custom
                            rowprop1(2) = 11
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0012"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0012"
                            rowprop1(1) = My.Resources.clsGrid_Cap_DocStatus
                            rowprop1(2) = 12
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case "DC0013"
                            Dim rowprop1 As DataRow
                            rowprop1 = dsAssgProp.Tables("DEFCOL").NewRow()
                            rowprop1(0) = "DC0013"
                            rowprop1(1) = My.Resources.clsGrid_Cap_Owner
                            rowprop1(2) = 13
                            rowprop1.Item("ASSIGNED") = True
                            dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop1)
                        Case Else
                            ' Any other id is kept only if it starts with PR. It takes its name
                            ' from the join and its stored ORDERID. Ids matching neither a DC case
                            ' nor the PR prefix are dropped from the grid, and a later save
                            ' deletes them because they are not ticked.
                            If dr("PROPERTYID").ToString().ToUpper(Cl_En).StartsWith("PR") Then
                                Dim rprop As DataRow = dsAssgProp.Tables("DEFCOL").NewRow()
                                rprop(0) = dr("PROPERTYID")
                                rprop(1) = dr("PROPERTYNAME")
                                rprop(2) = dr("ORDERID")
                                rprop.Item("ASSIGNED") = True
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rprop)
                            End If
                    End Select
                Next
                ' Marks the rebuilt rows as unchanged so later AcceptChanges calls have no pending
                ' additions from the load.
                dsAssgProp.Tables(0).AcceptChanges()
            End If
            ' Missing rows are added only when the table holds fewer rows than 13 plus the number
            ' of properties.
            If dsAssgProp.Tables(0).Rows.Count < (13 + dtprop.Rows.Count) Then
                ADD_ADDITIONAL_COLUMNS(dtprop)
            End If
            ' Final binding after all rows exist. Calling Set_Grid again is harmless because it
            ' regenerates the grid columns each time.
            Call Set_Grid()
            ' Only controls visibility. The archived flag is still loaded and saved from the
            ' checkbox state in every edition.
            chkArchive.Visible = blnEnterpriseEdition

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Defines DEFCOL as PROPERTYID, FILE ATTRIBUTES (the shown caption), ORDERID (Double) and
    ''' ASSIGNED (Boolean). Other methods write rowprop(0), (1) and (2) by position, so the order of
    ''' these Add calls must stay as it is. Adding a second table named DEFCOL would throw, which
    ''' the catch only logs.
    ''' </summary>
    Private Sub CREATETABLESTRUC()
        Try

            Dim dt As DataTable = New DataTable
            dt.TableName = "DEFCOL"
            dt.Columns.Add("PROPERTYID")
            dt.Columns.Add("FILE ATTRIBUTES")
            dt.Columns.Add("ORDERID", System.Type.GetType("System.Double"))
            dt.Columns("FILE ATTRIBUTES").Caption = My.Resources.FileAttrib
            dt.Columns.Add("ASSIGNED", System.Type.GetType("System.Boolean"))
            dsAssgProp.Tables.Add(dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills DEFCOL with the 13 built-in columns in default display order, followed by every
    ''' property. With blncustomise True, all rows start unticked. With False, rows 1 to 8 (DC0001
    ''' to DC0006, DC0009, DC0010) start ticked and the rest unticked.
    ''' </summary>
    Private Sub createtable(ByVal blncustomise As Boolean)
        Try
            Dim rowprop As DataRow
            Dim i As Integer = 0

            ' i is incremented before the Select, so it takes the values 1 to 14. Value 14 matches
            ' no case, so exactly 13 built-in rows are added.
            While (i < 14)
                i = i + 1
                Select Case i
                    Case 1
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0001"
                        rowprop(1) = My.Resources.clsGrid_Cap_FDesc
                        rowprop(2) = 1
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If

                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    Case 2
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0002"
                        rowprop(1) = My.Resources.clsGrid_Cap_DisplaySize
                        rowprop(2) = 2
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If

                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    Case 3
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0003"
                        rowprop(1) = My.Resources.clsGrid_Cap_Version
                        rowprop(2) = 3
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 4
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0004"
                        rowprop(1) = My.Resources.clsGrid_Cap_OutBy
                        rowprop(2) = 4
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 5
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0005"
                        rowprop(1) = My.Resources.clsGrid_Cap_PageCount
                        rowprop(2) = 5
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 6
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0006"
                        rowprop(1) = My.Resources.clsGrid_Cap_ModifiedDt
                        rowprop(2) = 6
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    ' Position 7 holds DC0009 and position 9 holds DC0007, so the default display
                    ' order is not the numeric id order. ADD_ADDITIONAL_COLUMNS lists the ids in
                    ' this same order.
                    Case 7
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0009"
                        rowprop(1) = My.Resources.clsGrid_Cap_Location
                        rowprop(2) = 7
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    Case 8
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0010"
                        rowprop(1) = My.Resources.clsGrid_Cap_DocID
                        rowprop(2) = 8
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = True
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    ' From position 9 onward, both branches set False, so these built-ins start
                    ' unticked in either mode.
                    Case 9
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0007"
                        rowprop(1) = My.Resources.clsGrid_Cap_CreatedDt
                        rowprop(2) = 9
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = False
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 10
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0008"
                        rowprop(1) = My.Resources.clsGrid_Cap_AccessedDt
                        rowprop(2) = 10
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = False
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 11
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0011"
                        rowprop(1) = My.Resources.clsGrid_Cap_DocID_custom
                        rowprop(2) = 11
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = False
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                    Case 12
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0012"
                        rowprop(1) = My.Resources.clsGrid_Cap_DocStatus
                        rowprop(2) = 12
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = False
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                    Case 13
                        rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                        rowprop(0) = "DC0013"
                        rowprop(1) = My.Resources.clsGrid_Cap_Owner
                        rowprop(2) = 13
                        If blncustomise Then
                            rowprop.Item("ASSIGNED") = False
                        Else
                            rowprop.Item("ASSIGNED") = False
                        End If
                        dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                End Select
            End While
            ' Queries the properties again rather than using the load's dtprop. Each one is
            ' appended unticked after the built-ins.
            Dim dt As DataTable = objDB.cmdDataTable("SELECT PROPERTYID, PROPERTYNAME FROM PROPERTIES ORDER BY PROPERTYNAME")
            Dim i1 As Integer = 0
            For Each row As DataRow In dt.Rows
                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                rowprop(0) = row("PROPERTYID")
                rowprop(1) = row("PROPERTYNAME")
                i1 = i1 + 1
                ' The first property gets 1 + 9 + 1 = 11 and the second gets 12, overlapping
                ' built-in positions 11 to 13. ORDERID is hidden, though, and grid order comes
                ' from row position.
                rowprop(2) = 1 + 9 + i1
                rowprop.Item("ASSIGNED") = False
                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
            Next
            ' Binds here as well, because the DC0000 path in the load calls this method from
            ' inside its loop.
            Call Set_Grid()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Binds DEFCOL and shows two columns: the ASSIGNED checkbox first, then the caption.
    ''' PopulateColumns recreates the columns from the table, so every setting after it is reapplied
    ''' on each call. Sorting is turned off so the grid keeps the table's row order, which
    ''' btnUp_Click, btnDown_Click and the save loop read by row handle.
    ''' </summary>
    Private Sub Set_Grid()
        Try
            gdColumns.DataSource = dsAssgProp.Tables("DEFCOL")
            gvColumns.OptionsCustomization.AllowSort = False
            gvColumns.PopulateColumns()
            ' Column 0 is PROPERTYID. It is hidden but still readable through GetRowCellValue.
            gvColumns.Columns(0).Visible = False
            ' The caption column takes the grid width less 25, leaving room for the 20-pixel
            ' checkbox column placed before it.
            gvColumns.Columns(1).Width = gdColumns.Width - 25
            gvColumns.Columns(1).OptionsColumn.AllowEdit = False
            gvColumns.Columns(1).OptionsColumn.AllowMove = False
            gvColumns.Columns(1).OptionsColumn.AllowSize = False
            gvColumns.Columns(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvColumns.Columns("ORDERID").Visible = False
            gvColumns.Columns("ASSIGNED").VisibleIndex = 0
            gvColumns.Columns("ASSIGNED").ColumnEdit = repchkAssign
            gvColumns.Columns("ASSIGNED").Caption = " "
            gvColumns.Columns("ASSIGNED").Width = 20
            gvColumns.Columns("ASSIGNED").OptionsColumn.AllowMove = False
            gvColumns.Columns("ASSIGNED").OptionsColumn.AllowSize = False
            gvColumns.Columns("ASSIGNED").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Appends, unticked, every built-in id and every property that has no row in DEFCOL yet,
    ''' checking built-ins in the same order createtable uses. Rows already present keep their ticks
    ''' and positions.
    ''' </summary>
    Private Sub ADD_ADDITIONAL_COLUMNS(ByVal dtprop As DataTable)
        Try
            Dim rowprop As DataRow
            Dim arr As ArrayList = New ArrayList()
            arr.Add("DC0001")
            arr.Add("DC0002")
            arr.Add("DC0003")
            arr.Add("DC0004")
            arr.Add("DC0005")
            arr.Add("DC0006")
            arr.Add("DC0009")
            arr.Add("DC0010")
            arr.Add("DC0007")
            arr.Add("DC0008")
            arr.Add("DC0011")
            arr.Add("DC0012")
            arr.Add("DC0013")
            Dim sordid As Double = 0

            ' One index walks both lists: 0 to 12 for the built-ins in arr, then 13 onward for
            ' dtprop rows. Example: with 2 properties it runs 0 to 14, and i = 14 checks dtprop
            ' row 1.
            For i As Integer = 0 To arr.Count + dtprop.Rows.Count - 1
                Dim dr() As DataRow
                If i <= arr.Count - 1 Then
                    dr = dsAssgProp.Tables(0).Select("PROPERTYID='" + arr.Item(i).ToString() + "'")
                Else
                    dr = dsAssgProp.Tables(0).Select("PROPERTYID='" + dtprop.Rows(i - arr.Count).Item("PROPERTYID").ToString() + "'")
                End If
                If dr.Count = 0 Then
                    If dsAssgProp.Tables(0).Rows.Count = 0 Then
                        sordid = 1
                    Else
                        ' Each new row takes the last row's ORDERID plus 1, and it becomes the
                        ' last row in turn. Example: if the last row has 8, the next two missing
                        ' entries get 9 and 10.
                        sordid = Convert.ToInt32(dsAssgProp.Tables(0).Rows(dsAssgProp.Tables(0).Rows.Count - 1)("ORDERID")) + 1
                        Dim propstr As String = ""
                        If i <= arr.Count - 1 Then
                            propstr = arr.Item(i).ToString()
                        Else
                            propstr = dtprop.Rows(i - arr.Count).Item("PROPERTYID").ToString()
                        End If
                        Select Case propstr
                            Case "DC0001"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0001"
                                rowprop(1) = My.Resources.clsGrid_Cap_FDesc
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0002"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0002"
                                rowprop(1) = My.Resources.clsGrid_Cap_DisplaySize
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0003"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0003"
                                rowprop(1) = My.Resources.clsGrid_Cap_Version
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                            Case "DC0004"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0004"
                                rowprop(1) = My.Resources.clsGrid_Cap_OutBy
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                            Case "DC0005"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0005"
                                rowprop(1) = My.Resources.clsGrid_Cap_PageCount
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                            Case "DC0006"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0006"
                                rowprop(1) = My.Resources.clsGrid_Cap_ModifiedDt
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0007"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0007"
                                rowprop(1) = My.Resources.clsGrid_Cap_CreatedDt
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)

                            Case "DC0008"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0008"
                                rowprop(1) = My.Resources.clsGrid_Cap_AccessedDt
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0009"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0009"
                                rowprop(1) = My.Resources.clsGrid_Cap_Location
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0010"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0010"
                                rowprop(1) = My.Resources.clsGrid_Cap_DocID
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0011"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0011"
                                rowprop(1) = My.Resources.clsGrid_Cap_DocID_custom
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0012"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0012"
                                rowprop(1) = My.Resources.clsGrid_Cap_DocStatus
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            Case "DC0013"
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = "DC0013"
                                rowprop(1) = My.Resources.clsGrid_Cap_Owner
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                            ' arr holds 13 entries, so i - 13 equals i - arr.Count and picks the
                            ' same dtprop row whose id was looked up above.
                            Case Else
                                rowprop = dsAssgProp.Tables("DEFCOL").NewRow()
                                rowprop(0) = dtprop.Rows(i - 13).Item("PROPERTYID")
                                rowprop(1) = dtprop.Rows(i - 13).Item("PROPERTYNAME")
                                rowprop(2) = sordid
                                rowprop.Item("ASSIGNED") = False
                                dsAssgProp.Tables("DEFCOL").Rows.Add(rowprop)
                                dsAssgProp.Tables("DEFCOL").AcceptChanges()
                        End Select
                    End If
                End If
            Next
            ' Rebinds so the appended rows show. The load calls Set_Grid once more afterwards.
            Call Set_Grid()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Swaps the focused row with the one above it, keeping every field. It acts only when exactly
    ''' one row is selected, and it treats the focused row handle as the DataTable row index.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try

            If gvColumns.SelectedRowsCount = 1 Then
                Dim selectedRowIndex As Integer = gvColumns.FocusedRowHandle
                ' The top row cannot move up, and an unticked row is never moved up.
                If selectedRowIndex = 0 Then Return
                If gvColumns.GetRowCellValue(selectedRowIndex, "ASSIGNED") = False Then Return

                ' The row above is copied into a new row, removed, and reinserted at the focused
                ' index. Example: focus on 3; row 2 is copied and removed, so the focused row
                ' slides to 2; the copy goes back in at 3. Focus then follows the moved row to 2.
                Dim assigned As Boolean = gvColumns.GetRowCellValue(selectedRowIndex - 1, "ASSIGNED")
                Dim r As DataRow
                r = dsAssgProp.Tables("DEFCOL").NewRow()

                Dim ipropertyid As String = gvColumns.GetRowCellValue(selectedRowIndex - 1, "PROPERTYID")
                Dim fname As String = gvColumns.GetRowCellValue(selectedRowIndex - 1, "FILE ATTRIBUTES")
                Dim IORDERID As Double = gvColumns.GetRowCellValue(selectedRowIndex - 1, "ORDERID")
                r("PROPERTYID") = ipropertyid
                r("FILE ATTRIBUTES") = fname
                r("ORDERID") = IORDERID
                r("ASSIGNED") = assigned
                dsAssgProp.Tables("DEFCOL").Rows.RemoveAt(selectedRowIndex - 1)

                ' Commits the removal before the insert, so the table has no pending row states
                ' while indexes are shifting.
                dsAssgProp.Tables("DEFCOL").AcceptChanges()
                dsAssgProp.Tables("DEFCOL").Rows.InsertAt(r, selectedRowIndex)

                dsAssgProp.Tables("DEFCOL").AcceptChanges()
                gvColumns.RefreshData()
                gvColumns.FocusedRowHandle = selectedRowIndex - 1
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the focused row with the one below it. Here the focused row itself is copied, removed
    ''' and reinserted one position lower.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If gvColumns.SelectedRowsCount = 1 Then
                Dim selectedRowIndex As Integer = gvColumns.FocusedRowHandle
                ' The last row cannot move down.
                If selectedRowIndex = gvColumns.RowCount - 1 Then Return
                Dim assigned As Boolean = gvColumns.GetRowCellValue(selectedRowIndex + 1, "ASSIGNED")
                ' Refuses when the row below is unticked, so a row is never pushed down past an
                ' unticked row. The focused row's own tick is not checked here.
                If assigned = False Then Return
                Dim r As DataRow
                r = dsAssgProp.Tables("DEFCOL").NewRow()
                Dim ipropertyid As String = gvColumns.GetRowCellValue(selectedRowIndex, "PROPERTYID")
                Dim fname As String = gvColumns.GetRowCellValue(selectedRowIndex, "FILE ATTRIBUTES")
                Dim IORDERID As Double = gvColumns.GetRowCellValue(selectedRowIndex, "ORDERID")
                r("PROPERTYID") = ipropertyid
                r("FILE ATTRIBUTES") = fname
                r("ORDERID") = IORDERID
                r("ASSIGNED") = gvColumns.GetRowCellValue(selectedRowIndex, "ASSIGNED")
                ' Example: focus on 3; row 3 is copied and removed, so row 4 slides up to 3; the
                ' copy goes in at 4, and focus moves to 4.
                dsAssgProp.Tables("DEFCOL").Rows.RemoveAt(selectedRowIndex)
                dsAssgProp.Tables("DEFCOL").AcceptChanges()
                dsAssgProp.Tables("DEFCOL").Rows.InsertAt(r, selectedRowIndex + 1)
                dsAssgProp.Tables("DEFCOL").AcceptChanges()
                gvColumns.RefreshData()
                gvColumns.FocusedRowHandle = selectedRowIndex + 1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unticks every ticked custom property row, those whose id starts with PR. btnSave_Click calls
    ''' it when the user cancels the confirmation dialog, so the grid no longer shows those
    ''' properties as chosen.
    ''' </summary>
    Private Sub RemoveSelectedIndex()
        Try
            ' Comparing ToString() against "TRUE" reads a Boolean True as "True" and a null as an
            ' empty string, so null ticks count as unticked. The query is deferred and runs once
            ' for Count and again for the loop.
            Dim rowCustom As EnumerableRowCollection(Of DataRow) = From row In dsAssgProp.Tables("DEFCOL")
                                                                   Where (row("ASSIGNED").ToString().ToUpperInvariant() = "TRUE" And row("PROPERTYID").ToString().ToUpperInvariant().StartsWith("PR"))

            If rowCustom.Count > 0 Then
                For Each r1 As DataRow In rowCustom
                    r1.Item("ASSIGNED") = False
                Next
                dsAssgProp.Tables("DEFCOL").AcceptChanges()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Validates the options, confirms any ticked custom properties, then writes the options row
    ''' and the column layout, in that order. Any early exit or exception leaves blnSaved False and
    ''' the form open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim chknameval As String
            Dim chkdescval As String
            Dim chkinsdval As String
            Dim chkdocnoteVal As String
            Dim chkindxVal As String
            Dim chkVersVal As String
            Dim Chk As String = ""
            Dim iorder As Integer

            ' At least one of the six search-in checkboxes must be ticked. Otherwise message A513
            ' is shown and nothing is written.
            If chkName.Checked = False Then
                If ChkDesc.Checked = False Then
                    If ChkInsdfile.Checked = False Then
                        If ChkDocNotes.Checked = False Then
                            If Me.chkIndxVal.Checked = False Then
                                If chkVersionNotes.Checked = False Then
                                    'Search should have at least one element
                                    XtraMessageBox.Show(Message("A513"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Ticked custom properties need confirmation. Their captions are joined with commas,
            ' for example "A,B,C" for three properties, and passed to frmSearchOptionsMsg.
            Dim rowCustom As EnumerableRowCollection(Of DataRow) = From row In dsAssgProp.Tables("DEFCOL")
                                                                   Where (row("ASSIGNED").ToString().ToUpperInvariant() = "TRUE" And row("PROPERTYID").ToString().ToUpperInvariant().StartsWith("PR"))

            If rowCustom.Count > 0 Then
                Dim attrnames As String = ""
                For Each r1 As DataRow In rowCustom
                    ' The first name starts the list without a leading comma. Later names are
                    ' prefixed with one.
                    If attrnames = "" Then
                        attrnames = r1("FILE ATTRIBUTES")
                        Continue For
                    End If
                    attrnames = attrnames + "," & r1("FILE ATTRIBUTES")
                Next
                Dim msg As frmSearchOptionsMsg = New frmSearchOptionsMsg(attrnames)
                Dim dresult As DialogResult = msg.ShowDialog()
                ' Cancel unticks the custom properties and abandons the whole save, including the
                ' checkbox options, so nothing reaches the database.
                If dresult = Windows.Forms.DialogResult.Cancel Then
                    RemoveSelectedIndex()
                    Exit Sub

                End If
            End If

            If chkName.Checked = True Then
                chknameval = "Y"
            Else
                chknameval = "N"
            End If

            If ChkDesc.Checked = True Then
                chkdescval = "Y"
            Else
                chkdescval = "N"
            End If
            If ChkInsdfile.Checked = True Then
                chkinsdval = "Y"
            Else
                chkinsdval = "N"
            End If
            If ChkDocNotes.Checked = True Then
                chkdocnoteVal = "Y"
            Else
                chkdocnoteVal = "N"
            End If
            If Me.chkIndxVal.Checked = True Then
                chkindxVal = "1"
            Else
                chkindxVal = "0"
            End If
            If chkVersionNotes.Checked = True Then
                chkVersVal = "Y"
            Else
                chkVersVal = "N"
            End If
            ' This is the inverse of the load mapping. Index 2 writes an empty SPATH and relies on
            ' SRCH_IN_CURNT_FOLDER being True, which the load checks first. With no selection
            ' (-1), the path is empty and the flag False, which the load reads back as index 1.
            Dim searchin As String = ""
            If rdgSearchIn.SelectedIndex = 0 Then
                searchin = "MELRANEX"
            ElseIf rdgSearchIn.SelectedIndex = 1 Then
                searchin = "FOCUSEDFOLDER"
            ElseIf rdgSearchIn.SelectedIndex = 2 Then
                searchin = ""
            End If
            ' iorder holds the file/folder index for the UPDATE. It is reused below as a row
            ' position.
            iorder = cmbfilefolder.SelectedIndex
            Dim icond As Integer = rdoOptionMatch.SelectedIndex

            Dim sfocusedchk As Boolean
            If rdgSearchIn.SelectedIndex = 2 Then  'Search in current folder and under it.
                sfocusedchk = True
            Else
                sfocusedchk = False
            End If

            Dim archivedchk As Boolean
            If chkArchive.Checked = True Then
                archivedchk = True
            Else
                archivedchk = False
            End If

            ' The Boolean values are concatenated in their text form, "True" or "False". CONDFLG
            ' and SFOLDERFILE store the raw control indexes that the load assigns back to
            ' SelectedIndex.
            objDB.cmdExecuteNonQuery("UPDATE SAVESEARCH SET SFNAME='" + chknameval + "', CONDFLG='" & icond & "', SDESC='" + chkdescval + "',SPATH='" + searchin + "', SCONT='" + chkinsdval + "', SNOTE='" + chkdocnoteVal + "', SPROFILE='" + chkindxVal + "', SVERSION='" + chkVersVal + "', SFOLDERFILE=" & iorder & ", SRCH_IN_CURNT_FOLDER='" & sfocusedchk & "', ARCHIVED='" & archivedchk & "' WHERE SSNO='" + strUserId + "'", Nothing, Nothing, Nothing, Nothing)
            ' The layout is replaced wholesale: all rows for the pseudo folder are deleted, then
            ' re-inserted below. Only the exact ids TH0000 and SO0000 survive, even though the
            ' load hides every TH or SO id.
            objDB.cmdExecuteNonQuery("DELETE FROM FOLDERSETTING WHERE FOLDERID='FD99999999' AND USERID='" + strUserId + "' AND PROPERTYID <>'TH0000' AND PROPERTYID<>'SO0000'", Nothing, Nothing, Nothing, Nothing)

            Dim strBuilder As String = ""
            ' ORDERID is the grid row position of each ticked row, so the order set with the up
            ' and down buttons is what gets stored. Example: ticked rows at positions 0, 2 and 5
            ' store 0, 2 and 5, and the load later sorts by these.
            For ival As Integer = 0 To gvColumns.RowCount - 1
                If ((gvColumns.GetRowCellValue(ival, "ASSIGNED")).ToString.ToUpper = "TRUE") Then
                    Chk = (gvColumns.GetRowCellValue(ival, "PROPERTYID")).ToString
                    iorder = ival
                    If strBuilder = "" Then
                        ' All ticked rows go into one INSERT fed by SELECTs joined with UNION.
                        ' UNION drops identical rows, but each row here differs at least by its
                        ' position.
                        strBuilder = "INSERT INTO FOLDERSETTING (FOLDERID,USERID,PROPERTYID,SORTORDER,ORDERID) SELECT 'FD99999999', '" & strUserId & "','" & Chk & "',''," & iorder
                    Else
                        strBuilder = strBuilder + " UNION  SELECT 'FD99999999', '" & strUserId & "','" & Chk & "',''," & iorder
                    End If
                End If
            Next
            ' When nothing is ticked, the marker DC0000 with order 1 is stored. The load turns it
            ' back into the full list, all unticked.
            If strBuilder = "" Then
                strBuilder = "INSERT INTO FOLDERSETTING (FOLDERID,USERID,PROPERTYID,SORTORDER,ORDERID) SELECT 'FD99999999', '" & strUserId & "','DC0000','',1"
            End If
            objDB.cmdExecuteNonQuery(strBuilder, Nothing, Nothing, Nothing, Nothing)
            ' Set only after the UPDATE, DELETE and INSERT have all run without an exception.
            ' btnApplyToAlluser_Click depends on this.
            blnSaved = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Admin-only. It saves this user's options through the normal save handler first, and then
    ''' calls a stored procedure with this user's id.
    ''' </summary>
    Private Sub btnApplyToAlluser_Click(sender As Object, e As EventArgs) Handles btnApplyToAlluser.Click
        Try
            If blnIsAdmin Then
                ' Reset before the save, so a refused, cancelled or failed save is seen as False
                ' afterwards. The check below depends on the save handler having run inside
                ' PerformClick.
                blnSaved = False
                btnSave.PerformClick()
                If Not blnSaved Then Exit Sub
                Dim arrParam As ArrayList = New ArrayList()
                Dim arrVal As ArrayList = New ArrayList()
                arrParam.Add("USERID")
                arrVal.Add(strUserId)
                ' The SEARCH_OPTIONS procedure receives the current user's id as USERID. It runs
                ' only after this user's SAVESEARCH and FOLDERSETTING rows have been rewritten.
                objDB.storeProcedureNonQuery("SEARCH_OPTIONS", arrParam, arrVal)
                arrParam = Nothing
                arrVal = Nothing
                XtraMessageBox.Show("Selected options applied to all users successfully.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Unlike the other handlers, errors here go to WriteLogError and are never shown in a
            ' message box.
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

End Class
