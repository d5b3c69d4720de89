' Loads a folder template's settings into the template form and sets up its column and template
' pickers. AddDefCol reads the folder's saved column properties into the assigned-property table
' in saved order. It then fills the DEFCOL table with each built-in display column not already
' assigned and binds that table to the default-column grid. ShowTemplateList fills and pops up one
' of three template lookups, and its Finally clears blnFillTemplate, a flag the property-display
' checkbox handler tests before marking the focused tree node as changed.
' Fill_FolderTemplateMaster copies the template's name, description and edit flag into the form,
' keeping each loaded value in the control's Tag.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Splits the built-in display columns into two tables: ones the folder already has go into
    ''' dsAssgProp.Tables(0) as (id, caption, order) rows, and the rest go into DEFCOL as (id,
    ''' caption) rows for the grid. Both tables must already exist with at least those columns,
    ''' since rows are filled by index.
    ''' </summary>
    Private Sub AddDefCol()
        Try
            Dim dr As DataRow
            Dim dtProp As New DataTable
            Dim DT_TEMP As New DataTable

            ' Reads the folder's saved property IDs and their order, doubling single quotes in the
            ' folder ID so it stays one SQL literal. IDs whose leading characters are PR or TH are
            ' filtered out, leaving only the display-column kind handled below. The ORDER BY makes
            ' the assigned rows come out in the saved ORDERID order.
            DT_TEMP = objDB.cmdDataTable("SELECT FOLDERSETTING.PROPERTYID,FOLDERSETTING.ORDERID  FROM FOLDERSETTING WHERE FOLDERSETTING.FOLDERID ='" & Replace(strFileFolderID, "'", "''") & "' AND  (SUBSTRING(FOLDERSETTING.PROPERTYID, 0,3)) <> 'PR' AND  (SUBSTRING(FOLDERSETTING.PROPERTYID ,0,3)) <> 'TH' ORDER BY FOLDERSETTING.ORDERID ")
            For i As Integer = 0 To DT_TEMP.Rows.Count - 1
                ' Reset on every pass so an ID with no matching Case, such as DC0009 or any
                ' unknown ID, leaves dr as Nothing and is skipped instead of re-adding the
                ' previous row.
                dr = Nothing
                ' Each known ID gets a localized caption from the resources; column 0 keeps the
                ' raw ID, which the second loop searches for.
                Select Case DT_TEMP.Rows(i)("PROPERTYID")
                    Case "DC0001"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_FDesc
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0002"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_DisplaySize
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0003"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_Version
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0004"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_OutBy
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0005"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_PageCount
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0006"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_ModifiedDt
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0007"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_CreatedDt
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0008"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_AccessedDt
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                    Case "DC0010"
                        dr = dsAssgProp.Tables(0).NewRow
                        dr(0) = DT_TEMP.Rows(i)("PROPERTYID")
                        dr(1) = My.Resources.clsGrid_Cap_DocID
                        dr(2) = DT_TEMP.Rows(i)("ORDERID")
                End Select
                ' Only IDs matched above reach the table, so the assigned list holds at most the
                ' nine known display columns.
                If Not dr Is Nothing Then
                    dsAssgProp.Tables(0).Rows.Add(dr)
                End If
            Next
            DT_TEMP.Dispose()

            ' Index i selects ID "DC000" & i (DC0010 for 10). There is no Case 9, so for i = 9 the
            ' flag stays False but the second Select also has no Case 9 and nothing is added.
            ' Example: if the folder has DC0002 and DC0005 saved, DEFCOL receives seven rows:
            ' DC0001, DC0003, DC0004, DC0006, DC0007, DC0008 and DC0010.
            For i As Short = 1 To 10
                Dim blnvalue_exists As Boolean = False
                Select Case i
                    Case 1
                        ' Linear search of the assigned table by ID; the search stops at the first
                        ' match because one hit is enough to keep the column out of DEFCOL.
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0001" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 2
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0002" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 3
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0003" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 4
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0004" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 5
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0005" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next

                    Case 6
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0006" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 7
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0007" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                    Case 8
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0008" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next

                    Case 10
                        For j As Integer = 0 To dsAssgProp.Tables(0).Rows.Count - 1
                            If dsAssgProp.Tables(0).Rows(j)("PROPERTYID").ToString = "DC0010" Then
                                blnvalue_exists = True
                                Exit For
                            End If
                        Next
                End Select

                ' Only columns not found in the assigned table are offered as defaults, so a
                ' column appears in one list or the other, never both.
                If blnvalue_exists = False Then
                    Select Case i

                        Case 1
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0001"
                            dr(1) = My.Resources.clsGrid_Cap_FDesc
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 2
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0002"
                            dr(1) = My.Resources.clsGrid_Cap_DisplaySize
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 3
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0003"
                            dr(1) = My.Resources.clsGrid_Cap_Version
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 4
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0004"
                            dr(1) = My.Resources.clsGrid_Cap_OutBy
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 5
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0005"
                            dr(1) = My.Resources.clsGrid_Cap_PageCount
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 6
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0006"
                            dr(1) = My.Resources.clsGrid_Cap_ModifiedDt
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 7
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0007"
                            dr(1) = My.Resources.clsGrid_Cap_CreatedDt
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                        Case 8
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0008"
                            dr(1) = My.Resources.clsGrid_Cap_AccessedDt
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)

                        Case 10
                            dr = dsDefProp.Tables("DEFCOL").NewRow
                            dr(0) = "DC0010"
                            dr(1) = My.Resources.clsGrid_Cap_DocID
                            dsDefProp.Tables("DEFCOL").Rows.Add(dr)
                    End Select
                End If
            Next
            ' Clearing the grid's columns before rebinding lets the grid rebuild them from
            ' DEFCOL's schema, so column indexes 0 and 1 below match the ID and caption columns.
            gvDefCol.Columns.Clear()
            gdDefCol.DataSource = dsDefProp.Tables("DEFCOL")
            ' Guarded because indexing Columns(0) and Columns(1) on a grid that built no columns
            ' would throw. The ID stays bound but hidden, and only the caption is shown.
            If gvDefCol.Columns.Count > 0 Then
                gvDefCol.Columns(0).Visible = False
                gvDefCol.Columns(1).Width = 500
            End If
        Catch ex As Exception
            ' Any failure is written to the log and shown in a message box only when show_error is
            ' set. The grid may then be left partly filled.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs Coloumnchooser on every toggle. Only in Edit mode, and only when the change comes while
    ''' blnFillTemplate is False, does it flag the focused folder node so its changes are applied.
    ''' </summary>
    Private Sub ChkPropertyDisplay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPropertyDisplay.CheckedChanged
        Coloumnchooser()
        ' The blnFillTemplate test keeps toggles made while the form is being filled from marking
        ' the node. If no node is focused, nothing is flagged.
        If strFormMode = "Edit" And blnFillTemplate = False Then
            If Not trvFolder.FocusedNode Is Nothing Then
                trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills and opens the lookup matching strProfileType ("Profile", "Security" or "Audit") with
    ''' user templates of type PF, SE or AT. Any other value does nothing, but the Finally still
    ''' disposes ds and clears blnFillTemplate.
    ''' </summary>
    Private Sub ShowTemplateList(ByVal strProfileType As String)
        Dim ds As New DataSet
        Try
            Select Case strProfileType
                Case "Profile"
                    ds = objDB.cmdDataset("SELECT TEMPLATEID,TEMPNAME,TEMPDESC AS DESCRIPTION  FROM TEMPLATEMASTER WHERE TEMPTYPE = 'PF' AND  USERTEMPLATE = 1")
                    ' Old columns are cleared and EditValue blanked before the new source is
                    ' attached, so no stale selection or duplicate column survives a second call.
                    lkupProfieTemplate.Properties.Columns.Clear()
                    lkupProfieTemplate.EditValue = ""
                    lkupProfieTemplate.Properties.DataSource = ds.Tables(0)
                    ' Columns are added in query order, so index 0 is TEMPLATEID, 1 is TEMPNAME
                    ' and 2 is the DESCRIPTION alias; the caption and Visible lines below rely on
                    ' that order.
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupProfieTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    ' The user sees and types the template name, while the lookup's value is the
                    ' template ID.
                    lkupProfieTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupProfieTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupProfieTemplate.Properties.Columns(0).Caption = "ID"
                    lkupProfieTemplate.Properties.Columns(1).Caption = My.Resources.Profile_Text
                    lkupProfieTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
                    ' The ID stays the value member but is hidden from the popup list.
                    lkupProfieTemplate.Properties.Columns(0).Visible = False
                    ' The returned row is discarded; with EditValue blank, this call does not
                    ' change the selection.
                    lkupProfieTemplate.Properties.GetDataSourceRowByDisplayValue(lkupProfieTemplate.EditValue)
                    lkupProfieTemplate.SendToBack()
                    lkupProfieTemplate.Visible = True
                    ' Making the lookup visible, opening its popup and focusing it lets the user
                    ' pick straight away, without an extra click.
                    lkupProfieTemplate.ShowPopup()
                    lkupProfieTemplate.Focus()
                    ' Exit Sub leaves the Select but still runs the Finally block, so cleanup is
                    ' the same for every case.
                    Exit Sub
                Case "Security"
                    ' Outside the Enterprise edition the template with ID SE00000000 is left out
                    ' of the security list.
                    If blnEnterpriseEdition = True Then
                        ds = objDB.cmdDataset("SELECT TEMPLATEID,TEMPNAME,TEMPDESC AS DESCRIPTION  FROM TEMPLATEMASTER WHERE TEMPTYPE = 'SE' AND  USERTEMPLATE = 1")
                    Else
                        ds = objDB.cmdDataset("SELECT TEMPLATEID,TEMPNAME,TEMPDESC AS DESCRIPTION  FROM TEMPLATEMASTER WHERE TEMPTYPE = 'SE' AND  USERTEMPLATE = 1 AND TEMPLATEID<>'SE00000000'")
                    End If
                    lkupSecurityTemplate.Properties.Columns.Clear()
                    lkupSecurityTemplate.EditValue = ""
                    lkupSecurityTemplate.Properties.DataSource = ds.Tables(0)
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupSecurityTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    lkupSecurityTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupSecurityTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupSecurityTemplate.Properties.Columns(0).Caption = "ID"
                    lkupSecurityTemplate.Properties.Columns(1).Caption = My.Resources.Security_Text
                    lkupSecurityTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
                    lkupSecurityTemplate.Properties.Columns(0).Visible = False
                    lkupSecurityTemplate.Properties.GetDataSourceRowByDisplayValue(lkupSecurityTemplate.EditValue)
                    lkupSecurityTemplate.SendToBack()
                    lkupSecurityTemplate.Visible = True
                    lkupSecurityTemplate.ShowPopup()
                    lkupSecurityTemplate.Focus()
                    Exit Sub
                Case "Audit"
                    ds = objDB.cmdDataset("SELECT TEMPLATEID,TEMPNAME,TEMPDESC AS DESCRIPTION  FROM TEMPLATEMASTER WHERE TEMPTYPE = 'AT' AND  USERTEMPLATE = 1")
                    lkupAuditTemplate.Properties.Columns.Clear()
                    lkupAuditTemplate.EditValue = ""
                    lkupAuditTemplate.Properties.DataSource = ds.Tables(0)
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                    lkupAuditTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))
                    lkupAuditTemplate.Properties.DisplayMember = ds.Tables(0).Columns(1).ToString
                    lkupAuditTemplate.Properties.ValueMember = ds.Tables(0).Columns(0).ToString
                    lkupAuditTemplate.Properties.Columns(0).Caption = "ID"
                    lkupAuditTemplate.Properties.Columns(1).Caption = My.Resources.Audit_Text
                    lkupAuditTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
                    lkupAuditTemplate.Properties.Columns(0).Visible = False
                    lkupAuditTemplate.Properties.GetDataSourceRowByDisplayValue(lkupAuditTemplate.EditValue)
                    lkupAuditTemplate.SendToBack()
                    lkupAuditTemplate.Visible = True
                    lkupAuditTemplate.ShowPopup()
                    lkupAuditTemplate.Focus()
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The Finally runs on success, error and early exit alike, so blnFillTemplate is
            ' always False after this method returns.
            ds.Dispose()
            blnFillTemplate = False
        End Try
    End Sub
    ''' <summary>
    ''' Copies the header fields of the template whose ID is TemplateID into the form. If no row
    ''' matches, the controls keep whatever they held.
    ''' </summary>
    Private Sub Fill_FolderTemplateMaster()
        Try
            Dim dt As DataTable
            ' Single quotes in TemplateID are doubled so the ID stays inside one SQL string
            ' literal.
            dt = objDB.cmdDataTable("SELECT TEMPLATENAME,TEMPDESCRIPTION,ALLOWEDIT FROM FOLDERTEMPLATEMASTER WHERE TEMPLATEID ='" & Replace(TemplateID, "'", "''") & "'")
            If dt.Rows.Count > 0 Then
                ' Each Tag keeps the value as loaded, which does not change when the user edits
                ' the Text. A NULL column makes the string conversion throw, which lands in the
                ' Catch and leaves the later fields unset.
                txtTemplate.Text = dt.Rows(0)("TEMPLATENAME")
                txtTemplate.Tag = dt.Rows(0)("TEMPLATENAME")
                txtDesc.Text = dt.Rows(0)("TEMPDESCRIPTION")
                txtDesc.Tag = dt.Rows(0)("TEMPDESCRIPTION")
                ' Only the exact value "T" checks the box; any other value leaves it unchecked.
                ' The raw flag is kept in the Tag.
                chkPreventEdit.Checked = IIf(dt.Rows(0)("ALLOWEDIT") = "T", True, False)
                chkPreventEdit.Tag = dt.Rows(0)("ALLOWEDIT")
            End If
            dt.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
