' Moves folder-template edits between the form's controls and the in-memory dataset
' dsFolderTemplate, keyed by strFolderID when saving and by the focused trvFolder node's
' FOLTEMPLATEID when loading. The Save methods write the current tabs back: general fields and the
' three parent-inheritance flags update the existing FOLDERTEMPLATE row in place, while profile,
' property, security, audit and column-chooser rows are first deleted for the template and then
' rebuilt from the grids and options. setFocusNodeData goes the other way, filling the general and
' profile controls and then calling the security, audit and column-chooser loaders. Errors are
' written with WriteLog; the general, inheritance and profile methods show them only when
' show_error is set, while the property, security, audit and column savers rethrow them to the
' caller.
Imports DevExpress.XtraEditors
Imports DVCommon

Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Copies description and notes into the FOLDERTEMPLATE row for strFolderID. Icon and
    ''' restriction fields are written only for ids starting with "TD" whose FILEPATH is empty, the
    ''' same entries for which SetGeneralData shows those controls. If no row matches, nothing
    ''' changes.
    ''' </summary>
    Private Sub SaveGeneralData()
        Try
            Dim drGeneralData() As DataRow
            drGeneralData = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID & "'")
            ' Length is an Integer used as the condition, so any non-zero match count counts as
            ' True.
            If drGeneralData.Length Then 'If there is a category into the focused node
                drGeneralData(0)("FOLDERDESC") = txtGen_Desc.Text
                drGeneralData(0)("NOTES") = txtGen_Notes.Text
                If drGeneralData(0)("FOLTEMPLATEID").ToString.StartsWith("TD") = True Then
                    If drGeneralData(0)("FILEPATH") = "" Then
                        ' PictIconGen.Tag holds an image-list index, while PictIconFolder.Tag
                        ' holds the restriction icon id that SetGeneralData appends to "AUM". Both
                        ' are set by SetGeneralData when the node is loaded.
                        drGeneralData(0)("ICON") = PictIconGen.Tag
                        drGeneralData(0)("RESTRICTIONICONID") = PictIconFolder.Tag
                        drGeneralData(0)("RESTRICTIONID") = lkupFolderTemplate.EditValue
                        drGeneralData(0)("ACTUALICON") = ActualIcon
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Maps each radio group to its inheritance flag: index 0 stores True, and every other index
    ''' stores False.
    ''' </summary>
    Private Sub SaveFolderTemplate()
        Try
            Dim drGeneralData() As DataRow
            drGeneralData = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID & "'")
            If drGeneralData.Length Then 'If there is a category into the focused node
                If rdoProfileOption.SelectedIndex = 0 Then
                    drGeneralData(0)("APPLYPARENTPROFILE") = True
                Else
                    drGeneralData(0)("APPLYPARENTPROFILE") = False
                End If
                If rdoSecurityOption.SelectedIndex = 0 Then
                    drGeneralData(0)("APPLYPARENTSECURITY") = True
                Else
                    drGeneralData(0)("APPLYPARENTSECURITY") = False
                End If
                If rdoAuditOption.SelectedIndex = 0 Then
                    drGeneralData(0)("APPLYPARENTAUDIT") = True
                Else
                    drGeneralData(0)("APPLYPARENTAUDIT") = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the rebuild completes, and False after logging and, if show_error is set,
    ''' showing the error.
    ''' </summary>
    Private Function SaveProfileData() As Boolean
        Try
            Dim drPTemplates() As DataRow
            drPTemplates = dsFolderTemplate.Tables("PROFILETEMPLATE").Select("FOLTEMPLATEID = '" & strFolderID & "'")
            If drPTemplates.Count > 0 Then
                ' Existing profile rows for the template are deleted first, so the table ends up
                ' holding only the grid's current choices.
                For cnt As Integer = drPTemplates.Count - 1 To 0 Step -1
                    drPTemplates(cnt).Delete()
                Next
            End If
            ' Rows are rebuilt when a profile template is attached or when the option is not index
            ' 0, the inherit-from-parent choice. With index 0 and no attached template, the
            ' template keeps no profile rows.
            If pbxDeletePT.Tag IsNot Nothing Or Not rdoProfileOption.SelectedIndex = 0 Then
                For var As Integer = 0 To gvProfile.RowCount - 1
                    ' Only grid rows whose ADD cell is True produce a row.
                    If gvProfile.GetRowCellValue(var, gvProfile.Columns("ADD")) = True Then
                        Dim drNew As DataRow
                        drNew = dsFolderTemplate.Tables("PROFILETEMPLATE").NewRow
                        ' Columns are filled by position (template id, template reference, profile
                        ' id, default flag), so this order must match the PROFILETEMPLATE column
                        ' order.
                        drNew(0) = strFolderID
                        ' The template reference is kept only for option index 2 with an attached
                        ' template. Otherwise it is DBNull, which SetProfileData treats as no
                        ' template and shows the per-profile checkboxes instead.
                        If rdoProfileOption.SelectedIndex = 2 Then
                            If pbxDeletePT.Tag IsNot Nothing Then
                                drNew(1) = pbxDeletePT.Tag
                            Else
                                drNew(1) = DBNull.Value
                            End If
                        Else
                            drNew(1) = DBNull.Value
                        End If
                        drNew(2) = gvProfile.GetRowCellValue(var, gvProfile.Columns("PROFILEID"))
                        drNew(3) = gvProfile.GetRowCellValue(var, gvProfile.Columns("DEFAULT"))
                        dsFolderTemplate.Tables("PROFILETEMPLATE").Rows.Add(drNew)
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Rebuilds the PROPERTYTABLE rows for strFolderID from the ProfileProperties1 grid.
    ''' </summary>
    Private Sub SavePropertyData()
        Try
            Dim drPTemplates() As DataRow
            drPTemplates = dsFolderTemplate.Tables("PROPERTYTABLE").Select("FOLDERFILEID = '" & strFolderID & "'")
            If drPTemplates.Count > 0 Then
                For cnt As Integer = drPTemplates.Count - 1 To 0 Step -1
                    drPTemplates(cnt).Delete()
                Next
            End If
            ' AcceptChanges here removes the deleted rows outright, and the one at the end marks
            ' the new rows Unchanged, so the table carries no pending inserts or deletes for them
            ' afterwards.
            dsFolderTemplate.Tables("PROPERTYTABLE").AcceptChanges()
            Dim recIDs As New ArrayList
            Dim dtPropertyData As DataTable
            ' For a live profile, GetLiveMasterPropIDs runs before the grid's DataSource is read.
            If ProfileProperties1.IsLiveProfile = True Then
                ProfileProperties1.GetLiveMasterPropIDs()
            End If
            ' The grid must be bound to a DataTable, because its DataSource is assigned straight
            ' to a DataTable variable.
            dtPropertyData = ProfileProperties1.gdProfile.DataSource
            For var As Integer = 0 To dtPropertyData.Rows.Count - 1
                Dim drNew As DataRow
                drNew = dsFolderTemplate.Tables("PROPERTYTABLE").NewRow
                drNew("FOLDERFILEID") = strFolderID
                drNew("PROPERTYID") = dtPropertyData.Rows(var)("PROPERTYID")
                ' Null and empty values are both stored as DBNull. OrElse keeps a DBNull value
                ' from being compared with "".
                If dtPropertyData.Rows(var)("PROPERTYVALUE") Is DBNull.Value OrElse dtPropertyData.Rows(var)("PROPERTYVALUE") = "" Then
                    drNew("PROPERTYVALUE") = DBNull.Value
                Else
                    ' The type name is upper-cased with Cl_En, so "date" and "Date" both take the
                    ' String_to_Date conversion. Other types keep the grid value unchanged.
                    If dtPropertyData.Rows(var)("DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                        drNew("PROPERTYVALUE") = String_to_Date(dtPropertyData.Rows(var)("PROPERTYVALUE"))
                    Else
                        drNew("PROPERTYVALUE") = dtPropertyData.Rows(var)("PROPERTYVALUE")

                    End If
                End If
                ' Every row takes the profile id from ProfileProperties1, not from the source row.
                drNew("PROFILEID") = ProfileProperties1.ProfileId
                drNew("PROPERTYNAME") = dtPropertyData.Rows(var)("PROPERTYNAME")
                drNew("REQUIREDFIELD") = dtPropertyData.Rows(var)("REQUIREDFIELD")
                drNew("DATATYPE") = dtPropertyData.Rows(var)("DATATYPE")
                drNew("PROPERTYFLAG") = dtPropertyData.Rows(var)("PROPERTYFLAG")
                drNew("MASKNAME") = dtPropertyData.Rows(var)("MASKNAME")
                drNew("EDITMASK") = dtPropertyData.Rows(var)("EDITMASK")
                drNew("MASKTYPE") = dtPropertyData.Rows(var)("MASKTYPE")
                drNew("MASKID") = dtPropertyData.Rows(var)("MASKID")
                drNew("SAMPLE") = dtPropertyData.Rows(var)("SAMPLE")
                drNew("LOCKED") = dtPropertyData.Rows(var)("LOCKED")
                drNew("DYNAMIC_TAGS") = dtPropertyData.Rows(var)("DYNAMIC_TAGS")
                drNew("UNIQUEVAL") = dtPropertyData.Rows(var)("UNIQUEVAL")
                drNew("ISLIVE") = dtPropertyData.Rows(var)("ISLIVE")

                dsFolderTemplate.Tables("PROPERTYTABLE").Rows.Add(drNew)
            Next
            dsFolderTemplate.Tables("PROPERTYTABLE").AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the SECURITYTABLE rows for the template, using the same deletion and rebuild rule
    ''' as SaveProfileData with pbxDeleteST and rdoSecurityOption.
    ''' </summary>
    Private Sub SaveSecurityData()
        Try
            Dim drPTemplates() As DataRow
            drPTemplates = dsFolderTemplate.Tables("SECURITYTABLE").Select("FOLDERFILEID ='" & strFolderID.ToString & "'")
            If drPTemplates.Count > 0 Then
                For cnt As Integer = drPTemplates.Count - 1 To 0 Step -1
                    drPTemplates(cnt).Delete()
                Next
            End If
            If pbxDeleteST.Tag IsNot Nothing Or Not rdoSecurityOption.SelectedIndex = 0 Then
                ' Unlike the profile grid, no row is filtered here: each gvRight row becomes one
                ' security row.
                For var As Integer = 0 To gvRight.RowCount - 1
                    Dim drNew As DataRow
                    drNew = dsFolderTemplate.Tables("SECURITYTABLE").NewRow
                    If rdoSecurityOption.SelectedIndex = 2 Then
                        If pbxDeleteST.Tag IsNot Nothing Then
                            drNew(1) = pbxDeleteST.Tag
                        Else
                            drNew(1) = DBNull.Value
                        End If
                    Else
                        drNew(1) = DBNull.Value
                    End If
                    drNew(0) = strFolderID ' it is having the template id of folder
                    drNew(2) = gvRight.GetRowCellValue(var, "GUID").ToString
                    Dim strdata As String = ""
                    ' Cell values from column index 2 onward are joined in column order into one
                    ' rights string. For example, cells holding "1", "0" and "1" give "101".
                    For var1 As Integer = 2 To gvRight.Columns.Count - 1
                        strdata = strdata + gvRight.GetRowCellValue(var, gvRight.Columns(var1))
                    Next
                    drNew(3) = strdata
                    dsFolderTemplate.Tables("SECURITYTABLE").Rows.Add(drNew)
                Next
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the template's audit settings with at most one AUDITTABLE row.
    ''' </summary>
    Private Sub SaveAuditData()
        Try
            Dim drAudit() As DataRow
            drAudit = dsFolderTemplate.Tables("AUDITTABLE").Select("FOLDERFILEID ='" & strFolderID.ToString & "'")
            If drAudit.Count > 0 Then

                If drAudit.Count > 0 Then
                    For cnt As Integer = drAudit.Count - 1 To 0 Step -1
                        drAudit(cnt).Delete()
                    Next
                End If
            End If
            ' Deleted audit rows are dropped here rather than left pending, because AcceptChanges
            ' runs right after the delete.
            dsFolderTemplate.Tables("AUDITTABLE").AcceptChanges()
            ' The same condition as the profile and security savers: a row is written only when an
            ' audit template is attached or inheritance is not selected.
            If pbxDeleteAT.Tag IsNot Nothing Or Not rdoAuditOption.SelectedIndex = 0 Then

                Dim drNew As DataRow
                drNew = dsFolderTemplate.Tables("AUDITTABLE").NewRow
                drNew("FOLDERFILEID") = strFolderID
                If rdoAuditOption.SelectedIndex = 2 Then
                    If pbxDeleteAT.Tag IsNot Nothing Then
                        drNew("AUDITTEMPID") = pbxDeleteAT.Tag
                    Else
                        drNew("AUDITTEMPID") = DBNull.Value
                    End If
                Else
                    drNew("AUDITTEMPID") = DBNull.Value
                End If
                ' The flag value comes from getAuditflags. chkSubsettings decides AUDITINHERIT.
                drNew("AUDITFLG") = getAuditflags()
                drNew("AUDITINHERIT") = chkSubsettings.Checked
                dsFolderTemplate.Tables("AUDITTABLE").Rows.Add(drNew)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the CUSTOMISETABLE display columns for the template from gvAssgProp.
    ''' </summary>
    Private Sub SaveColoumnChooser()
        Try
            Dim drColoum() As DataRow
            drColoum = dsFolderTemplate.Tables("CUSTOMISETABLE").Select("FOLTEMPLATEID ='" & strFolderID.ToString & "'")
            If drColoum.Count > 0 Then
                For cnt As Integer = drColoum.Count - 1 To 0 Step -1
                    drColoum(cnt).Delete()
                Next
            End If
            drColoum = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID.ToString & "'")
            ' The old rows are already deleted at this point, so a missing template row leaves the
            ' template with no column rows.
            If drColoum.Length = 0 Then Exit Sub
            ' New rows are written only when property display is checked and the entry has an
            ' empty FILEPATH.
            If ChkPropertyDisplay.Checked = True And drColoum(0)("FILEPATH") = "" Then
                If gvAssgProp.RowCount > 0 Then
                    For var As Integer = 0 To gvAssgProp.RowCount - 1
                        Dim drNew As DataRow
                        drNew = dsFolderTemplate.Tables("CUSTOMISETABLE").NewRow
                        drNew(0) = strFolderID
                        drNew(1) = gvAssgProp.GetRowCellValue(var, "PROPERTYID")
                        ' Display positions are 1-based in grid order: the first grid row gets 1,
                        ' the second gets 2.
                        drNew(2) = var + 1
                        ' Each row records the current strUserId value.
                        drNew(3) = strUserId
                        drNew(4) = gvAssgProp.GetRowCellValue(var, "FILE ATTRIBUTES")
                        dsFolderTemplate.Tables("CUSTOMISETABLE").Rows.Add(drNew)
                    Next
                Else
                    ' With property display checked and no assigned properties, one row with
                    ' property "DC0000", position 1 and empty attributes is still written for the
                    ' template.
                    Dim drNew As DataRow
                    drNew = dsFolderTemplate.Tables("CUSTOMISETABLE").NewRow
                    drNew(0) = strFolderID
                    drNew(1) = "DC0000"
                    drNew(2) = 1
                    drNew(3) = strUserId
                    drNew(4) = ""
                    dsFolderTemplate.Tables("CUSTOMISETABLE").Rows.Add(drNew)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads every tab for the focused node in a fixed order: general, profile, security, audit,
    ''' then column chooser.
    ''' </summary>
    Private Sub setFocusNodeData()
        Try
            SetGeneralData()
            SetProfileData()
            SetSecurityData()
            SetAduitData()
            SetColoumnChooser(trvFolder.FocusedNode("FOLTEMPLATEID").ToString)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses one of three profile states: inherit (index 0) when the node's APPLYPARENTPROFILE is
    ''' True; template (index 2) when the first PROFILETEMPLATE row has a template id whose name
    ''' lookup does not return "-1"; otherwise explicit profiles (index 1). A template with no rows
    ''' also falls back to index 0.
    ''' </summary>
    Private Sub SetProfileData()
        Try
            Dim drPTemplates() As DataRow
            If trvFolder.FocusedNode("APPLYPARENTPROFILE") = True Then
                rdoProfileOption.SelectedIndex = 0
                rdoProfileOption.Visible = True
                pbxDeletePT.Visible = False
                lblPTTitle.Visible = False
                pbxDeletePT.Visible = False
                ' Clearing the tag matters because SaveProfileData treats a non-null tag as an
                ' attached template.
                pbxDeletePT.Tag = Nothing
                gdProfile.Enabled = False
            Else
                drPTemplates = dsFolderTemplate.Tables("PROFILETEMPLATE").Select("FOLTEMPLATEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
                If drPTemplates.Count > 0 Then
                    If Not IsDBNull(drPTemplates(0)("PROFTEMPID")) Then
                        rdoProfileOption.Visible = False
                        gdProfile.Enabled = False
                        pbxDeletePT.Tag = drPTemplates(0)("PROFTEMPID")
                        ' The template name is read from TEMPLATEMASTER, with single quotes in the
                        ' id doubled. A result of "-1" falls through to the explicit-profile
                        ' state, with the tag still set.
                        pbxDeletePT.Text = objDB.cmdExecuteScalar("Select TEMPNAME FROM TEMPLATEMASTER WHERE TEMPLATEID = '" & drPTemplates(0)("PROFTEMPID").ToString.Replace("'", "''") & "'", False)
                        If pbxDeletePT.Text <> "-1" Then
                            lblPTTitle.Visible = True
                            pbxDeletePT.Visible = True
                            pbxDeletePT.Visible = True
                            ' blnShowLookUp is False only while the index is set to 2 and is
                            ' restored right after.
                            blnShowLookUp = False
                            rdoProfileOption.SelectedIndex = 2
                            blnShowLookUp = True
                            ProfileData(True, pbxDeletePT.Tag)
                            Exit Sub
                        End If
                    End If
                    rdoProfileOption.SelectedIndex = 1
                    gdProfile.Enabled = True
                    rdoProfileOption.Visible = True
                    drPTemplates = dsFolderTemplate.Tables("PROFILETEMPLATE").Select("FOLTEMPLATEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
                    If drPTemplates.Count > 0 Then
                        'First clear all check
                        For var As Integer = 0 To dtProfile.Rows.Count - 1
                            dtProfile.Rows(var)("ADD") = 0
                            dtProfile.Rows(var)("DEFAULT") = 0
                        Next
                        dtProfile.AcceptChanges()
                    End If
                    For var As Integer = 0 To drPTemplates.Count - 1
                        For var1 As Integer = 0 To dtProfile.Rows.Count - 1
                            ' Each stored row is matched to dtProfile by PROFILEID. A match is
                            ' checked for ADD, and DEFAULT mirrors DEFAULTPROFILE.
                            If drPTemplates(var)("PROFILEID") = dtProfile.Rows(var1)("PROFILEID") Then
                                dtProfile.Rows(var1)("ADD") = 1
                                If drPTemplates(var)("DEFAULTPROFILE") = True Then
                                    dtProfile.Rows(var1)("DEFAULT") = 1
                                Else
                                    dtProfile.Rows(var1)("DEFAULT") = 0
                                End If
                                ' AcceptChanges keeps these checkbox updates from showing as
                                ' pending edits in dtProfile.
                                dtProfile.AcceptChanges()
                            End If
                        Next
                    Next
                Else
                    rdoProfileOption.SelectedIndex = 0
                    ProfileData(False, Nothing)
                    gdProfile.Enabled = False
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the general tab from the FOLDERTEMPLATE row of the focused node, including the icon
    ''' and restriction pickers for folder entries.
    ''' </summary>
    Private Sub SetGeneralData()
        Try
            ' Icon and restriction controls are hidden for entries with a FILEPATH and for ids
            ' starting with "TF". SaveGeneralData writes those fields only for "TD" ids with an
            ' empty FILEPATH.
            If trvFolder.FocusedNode("FILEPATH") <> "" OrElse trvFolder.FocusedNode("FOLTEMPLATEID").ToString.Substring(0, 2) = "TF" Then
                PictIconGen.Visible = False
                HypChangeIconGen.Visible = False
                lblGen_Icon.Visible = False
                pnlGen_Rest.Visible = False
            Else
                PictIconGen.Visible = True
                HypChangeIconGen.Visible = True
                lblGen_Icon.Visible = True
                pnlGen_Rest.Visible = True
            End If
            Dim drGeneralData() As DataRow
            drGeneralData = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & trvFolder.FocusedNode("FOLTEMPLATEID").ToString & "'")
            If drGeneralData.Count > 0 Then 'If there is a category into the focused node
                txtGen_Desc.Text = drGeneralData(0)("FOLDERDESC").ToString
                txtGen_Notes.Text = drGeneralData(0)("NOTES").ToString
                If trvFolder.FocusedNode("FILEPATH") = "" Then
                    lkupFolderTemplate.EditValue = drGeneralData(0)("RESTRICTIONID")
                    ' A missing restriction icon falls back to the image keyed "AUM1", with Tag 1.
                    If IsDBNull(drGeneralData(0)("RESTRICTIONICONID")) OrElse String.IsNullOrEmpty(drGeneralData(0)("RESTRICTIONICONID")) = True Then
                        PictIconFolder.Image = objMain.imglstmain.Images.Item(IconArrayMain.IndexOf("AUM1"))
                        PictIconFolder.Tag = 1
                    Else
                        ' The image key is "AUM" followed by the stored id. For example, id 3
                        ' looks up "AUM3" in IconArrayMain.
                        PictIconFolder.Image = objMain.imglstmain.Images.Item(IconArrayMain.IndexOf("AUM" & drGeneralData(0)("RESTRICTIONICONID")))
                        PictIconFolder.Tag = drGeneralData(0)("RESTRICTIONICONID")
                    End If
                    If IsDBNull(drGeneralData(0)("ICON")) OrElse String.IsNullOrEmpty(drGeneralData(0)("ICON")) = True Then
                        PictIconGen.Image = objMain.imglstmain.Images.Item(IconArrayMain.IndexOf("AUM1"))
                        ' With no stored icon, the tag becomes the position of "AUM1" in
                        ' IconArrayMain, while ActualIcon is set to 1; these two are separate
                        ' values.
                        PictIconGen.Tag = IconArrayMain.IndexOf("AUM1")
                        ActualIcon = 1
                    Else
                        ' The stored ICON is used directly as the image-list index, and ActualIcon
                        ' is taken from the row so that SaveGeneralData can write it back
                        ' unchanged.
                        PictIconGen.Image = objMain.imglstmain.Images.Item(drGeneralData(0)("ICON"))
                        PictIconGen.Tag = drGeneralData(0)("ICON")
                        ActualIcon = drGeneralData(0)("ACTUALICON")
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub


End Class
