' Lets a user pick a file template, review that template's files, adjust their names, descriptions
' and profile properties, and store each checked file as a new document in a target folder. A
' template with exactly one file is shown in a single-file panel; otherwise the files are shown in
' the grid. The PropProf control holds per-file profile data keyed by a GUID generated for each
' grid row. Grid and profile events keep each row's name, description and location columns in step
' with that data. Saving runs several validation passes, may create a destination folder path,
' inserts each file through a stored procedure, and can check the new documents out afterwards.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports MelranexBL

Public Class frmCreateFileFromTemplate
    ''' <summary>
    ''' Working table holding every column of the selected template's detail rows plus added columns
    ''' for the grid: check flag, icon, original name, duplicate flag, GUID key, base and dynamic
    ''' location, and the resolved target folder. FillGrid replaces and binds it, and btnSave reads
    ''' it back row by row.
    ''' </summary>
    Dim dtFolderList As New DataTable
    ''' <summary>
    ''' Default target folder for the new files. It is also the folder used for the duplicate-name
    ''' and path-length checks made while a name is edited in the grid, and it is passed to PropProf
    ''' lookups.
    ''' </summary>
    Dim strHeaderId As String
    ''' <summary>
    ''' Passed unchanged to the NEWFILE procedure as SECTIONID for every inserted file.
    ''' </summary>
    Dim strSectionID As String
    ''' <summary>
    ''' Instantiated only when the check-out box is ticked at save time, and used after all inserts
    ''' to check the new documents out.
    ''' </summary>
    Dim clsCheckInCheckOut As CLSCHECKINCHECKOUT
    ''' <summary>
    ''' Re-entrancy guard. While True, gvList_CellValueChanged ignores changes, so values written by
    ''' FillGrid or by the handler itself are not validated again as if they were user edits.
    ''' </summary>
    Dim blnchange As Boolean

    Sub New(ByVal strHeaderid As String, ByVal sectionid As String)

        ' The ids are stored before InitializeComponent. createDSFl_prof builds the PropProf
        ' dataset whose PROPERTIES and FILEDETAILS tables FillGrid clears and the save code reads.
        Me.strHeaderId = strHeaderid
        strSectionID = sectionid
        InitializeComponent()
        PropProf.createDSFl_prof()
        PropProf.ScaleFactor = objMain.scaleFactor

    End Sub

    Private Sub frmCreateFileFromTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Order matters here: the profile lookup is reset for the user, the flags are set, and
        ' lookup data is loaded for the target folder with profile editing off. The template list
        ' is then filled, and FillGrid("") opens the form with an empty, disabled single-file
        ' panel.
        Try
            LoadApplicationIcon(Me)
            gvList.OptionsBehavior.Editable = True
            PropProf.ScaleFactor = objMain.scaleFactor
            PropProf.clear_lkpProfile(strUserId, connectionString)
            PropProf.FillAllAvailableProfiles = True
            PropProf.blnFoldrProf = True
            PropProf.GetLookupData(strHeaderId, False, False)
            PropProf.AllowEdit = False
            FillFILETEMPLATElookup()
            FillGrid("")
            Me.Text = strDVTitleClient & " - " & Me.Text
            ' Disabling Save last overrides the True that FillFILETEMPLATElookup may set, so
            ' nothing can be saved before a template is chosen.
            Me.btnSave.Enabled = False

        Catch ex As Exception
            ' Errors are logged on the server, and the full text is shown only when show_error is
            ' set.
            WriteLogServer(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the grid, the single-file panel and all PropProf file data for one template id. An
    ''' empty id returns no rows and leaves the form in its disabled starting state.
    ''' </summary>
    Private Sub FillGrid(ByVal strTemplateID As String)
        Try
            WaitCursor()
            dtFolderList.Clear()

            ' Quotes in the template id are doubled before it is embedded in the query. The result
            ' replaces dtFolderList, so rows from an earlier template are gone.
            dtFolderList = objDB.cmdDataTable("SELECT * FROM FILETEMPLATEDETAILS WHERE TEMPLATEID = '" & Replace(strTemplateID, "'", "''") & "'")
            ' These columns do not come from the query. They must exist before PopulateColumns and
            ' the per-row loop below, which fill them.
            dtFolderList.Columns.Add(New DataColumn("CHK", Type.GetType("System.Boolean")))
            dtFolderList.Columns.Add(New DataColumn("ICON", Type.GetType("System.Object")))
            dtFolderList.Columns.Add(New DataColumn("OFILENAME", Type.GetType("System.String")))
            dtFolderList.Columns.Add(New DataColumn("DUPLICATE", Type.GetType("System.Boolean")))
            dtFolderList.Columns.Add(New DataColumn("GUID", Type.GetType("System.String")))
            dtFolderList.Columns.Add(New DataColumn("LOCATION_BAS", Type.GetType("System.String")))
            dtFolderList.Columns.Add(New DataColumn("LOCATION_DYN", Type.GetType("System.String")))
            dtFolderList.Columns.Add(New DataColumn("LOCATION", Type.GetType("System.String")))


            ' Layout choice: exactly one row shows the editable panel with that row's name and
            ' description. No template shows the panel empty and disabled. Every other case,
            ' including a template with zero rows, shows the grid.
            If dtFolderList.Rows.Count = 1 Then
                pnlSingleFile.Visible = True
                gdList.Visible = False
                txtFileName.Text = dtFolderList.Rows(0)("FILENAME").ToString()
                txtDesc.Text = dtFolderList.Rows(0)("DESCRIPTION").ToString()
                pnlSingleFile.Enabled = True
            ElseIf strTemplateID = "" Then
                pnlSingleFile.Visible = True
                gdList.Visible = False
                txtFileName.Text = ""
                txtDesc.Text = ""
                pnlSingleFile.Enabled = False
            Else
                pnlSingleFile.Visible = False
                gdList.Visible = True
            End If

            For i As Short = 0 To dtFolderList.Rows.Count - 1

                ' Every file starts checked. The icon comes from the uppercased extension.
                ' OFILENAME keeps the template's name as the reference that later edits are
                ' compared with and restored to.
                dtFolderList.Rows(i)("CHK") = True
                dtFolderList.Rows(i)("ICON") = GetIconIDX(IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString.ToUpper(Cl_En)), 0, 0, False)
                dtFolderList.Rows(i)("OFILENAME") = dtFolderList.Rows(i)("FILENAME")

                ' DUPLICATE records whether the default folder already holds an undeleted file
                ' with this name. The new GUID links the row to its DOCID entries in PropProf.
                ' LOCATION starts as strHeaderId until btnSave resolves a mapped location.
                If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & Replace(strHeaderId, "'", "''") & "'" & " AND UPPER(FILENAME) ='" & dtFolderList.Rows(i)("FILENAME").ToString.Replace("'", "''") & "' AND FILEDELETEFLAG ='N' ", False) > 0 Then
                    dtFolderList.Rows(i)("DUPLICATE") = True
                Else
                    dtFolderList.Rows(i)("DUPLICATE") = False
                End If
                dtFolderList.Rows(i)("GUID") = Guid.NewGuid.ToString()
                dtFolderList.Rows(i)("LOCATION") = strHeaderId

            Next
            ' AcceptChanges marks the filled values as the rows' original state rather than
            ' pending edits.
            dtFolderList.AcceptChanges()

            ' PopulateColumns creates one grid column per table column. The setup below therefore
            ' needs the template table to contain FILECONTENT, TEMPLATEID, FILENAME and
            ' DESCRIPTION.
            gdList.DataSource = dtFolderList
            gvList.PopulateColumns()

            ' The icon column draws through iconCombo but stays read-only. Filtering remains
            ' allowed without an auto-filter editor.
            gvList.Columns("ICON").OptionsColumn.AllowEdit = True
            gvList.Columns("ICON").ColumnEdit = iconCombo
            gvList.Columns("ICON").OptionsColumn.AllowEdit = False
            gvList.Columns("ICON").VisibleIndex = 1
            gvList.Columns("ICON").OptionsColumn.ShowCaption = False
            gvList.Columns("ICON").OptionsFilter.AllowFilter = True
            gvList.Columns("ICON").OptionsFilter.AllowAutoFilter = False

            ' Only the check, icon, name and description columns stay visible. The rest carry data
            ' for the profile and save code.
            gvList.Columns("CHK").VisibleIndex = 0
            gvList.Columns("FILECONTENT").Visible = False
            gvList.Columns("TEMPLATEID").Visible = False
            gvList.Columns("OFILENAME").Visible = False
            gvList.Columns("DUPLICATE").Visible = False
            gvList.Columns("GUID").Visible = False
            gvList.Columns("LOCATION_BAS").Visible = False
            gvList.Columns("LOCATION_DYN").Visible = False
            gvList.Columns("LOCATION").Visible = False

            gvList.Columns("FILENAME").Caption = My.Resources.clsGrid_Cap_FName
            gvList.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc

            gvList.Columns("CHK").OptionsColumn.ShowCaption = False

            gvList.Columns("FILENAME").OptionsColumn.AllowEdit = True
            gvList.Columns("DESCRIPTION").OptionsColumn.AllowEdit = True
            gvList.Columns("CHK").OptionsColumn.AllowEdit = True
            gvList.Columns("CHK").Width = 16
            gvList.Columns("ICON").Width = 26
            ' The starting width is the grid width minus 26 for the icon, 16 for the check and
            ' 150; a 600-wide grid gives 408. ColumnAutoWidth then scales all widths to fit.
            gvList.Columns("FILENAME").Width = gdList.Width - 26 - 16 - 150
            gvList.Columns("DESCRIPTION").Width = 110
            gvList.OptionsView.ColumnAutoWidth = True
            gvList.Columns("CHK").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            gvList.Columns("FILENAME").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            gvList.Columns("DESCRIPTION").AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near

            ' Save is enabled only when the chosen template has at least one file.
            If dtFolderList.Rows.Count = 0 Then
                btnSave.Enabled = False
            Else
                btnSave.Enabled = True
            End If
            ' Both PropProf tables are emptied so that profile data for the previous template's
            ' GUIDs, which no longer exist in the grid, is dropped.
            PropProf.dsFl_Prof.Tables("PROPERTIES").Rows.Clear()
            PropProf.dsFl_Prof.Tables("PROPERTIES").AcceptChanges()
            PropProf.dsFl_Prof.Tables("FILEDETAILS").Rows.Clear()
            PropProf.dsFl_Prof.Tables("FILEDETAILS").AcceptChanges()
            ' Dynamic properties, dynamic file names and inherited-property filling are switched
            ' on only for a real template. GetLookupData is called again after the flags are set,
            ' and profile editing is allowed only for a real template.
            If strTemplateID <> "" Then
                PropProf.DyanmicProp = True
                PropProf.DynamicFileName = True
                PropProf.AutoFillInheritedProps = True
            End If

            PropProf.GetLookupData(strHeaderId, False, False)

            If strTemplateID <> "" Then
                PropProf.AllowEdit = True
            End If
            ' blnchange stays True through the loop, so the SetRowCellValue writes are not treated
            ' as user renames. The Finally block resets it even when an error occurs.
            blnchange = True
            ' Each row's GUID is registered with PropProf. Names ending in PDF after uppercasing,
            ' such as "a.pdf", get PDFWithOCRExport; all others get NOTApplicable. The mapped
            ' name, description, base location and dynamic location are then read back into the
            ' row.
            For rh As Integer = 0 To gvList.RowCount - 1
                If gvList.GetRowCellValue(rh, "OFILENAME").ToString.ToUpper(Cl_En).EndsWith("PDF") Then

                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(rh, "GUID").ToString, gvList.GetRowCellValue(rh, "OFILENAME").ToString, "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.PDFWithOCRExport, "", -1, "", "", False, False, True, Nothing)
                    Dim strFilename As String = PropProf.SetMappedFileName(gvList.GetRowCellValue(rh, "GUID").ToString, IO.Path.GetExtension(gvList.GetRowCellValue(rh, "OFILENAME").ToString), gvList.GetRowCellValue(rh, "OFILENAME").ToString, Nothing)
                    ' The name is overwritten only when the mapping gives a different value, while
                    ' the description is always overwritten. With a single row, the panel's text
                    ' boxes mirror both values.
                    If strFilename <> gvList.GetRowCellValue(rh, "FILENAME").ToString Then
                        gvList.SetRowCellValue(rh, "FILENAME", strFilename)
                    End If
                    Dim strDesc As String = PropProf.SetMappedFileDesc(gvList.GetRowCellValue(rh, "GUID").ToString, IO.Path.GetExtension(gvList.GetRowCellValue(rh, "OFILENAME").ToString), Nothing)
                    gvList.SetRowCellValue(rh, "DESCRIPTION", strDesc)
                    If gvList.RowCount = 1 Then
                        txtFileName.Text = strFilename
                        txtDesc.Text = strDesc
                    End If
                Else
                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(rh, "GUID").ToString, gvList.GetRowCellValue(rh, "OFILENAME").ToString, "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.NOTApplicable, "", -1, "", "", False, False, True, Nothing)
                    Dim strFilename As String = PropProf.SetMappedFileName(gvList.GetRowCellValue(rh, "GUID").ToString, IO.Path.GetExtension(gvList.GetRowCellValue(rh, "OFILENAME").ToString), gvList.GetRowCellValue(rh, "OFILENAME").ToString, Nothing)
                    If strFilename <> gvList.GetRowCellValue(rh, "FILENAME").ToString Then
                        gvList.SetRowCellValue(rh, "FILENAME", strFilename)
                    End If
                    Dim strDesc As String = PropProf.SetMappedFileDesc(gvList.GetRowCellValue(rh, "GUID").ToString, IO.Path.GetExtension(gvList.GetRowCellValue(rh, "OFILENAME").ToString), Nothing)
                    gvList.SetRowCellValue(rh, "DESCRIPTION", strDesc)
                    If gvList.RowCount = 1 Then
                        txtFileName.Text = strFilename
                        txtDesc.Text = strDesc
                    End If

                End If

                ' LOCATION_BAS and LOCATION_DYN are what btnSave uses to resolve the target
                ' folder. An empty base location leaves the file in strHeaderId.
                Dim strBasLoc As String = PropProf.SetMapped_BaseLocation(gvList.GetRowCellValue(rh, "GUID").ToString)
                gvList.SetRowCellValue(rh, "LOCATION_BAS", strBasLoc)
                Dim strDynLoc As String = PropProf.SetMapped_DynamicLocation(gvList.GetRowCellValue(rh, "GUID").ToString, "", Nothing)
                gvList.SetRowCellValue(rh, "LOCATION_DYN", strDynLoc)

            Next
            ' With several rows, the first row's profile is loaded into the editor. Later switches
            ' are handled by gvList_FocusedRowChanged.
            If gvList.RowCount > 1 Then
                PropProf.getFileDetailsprofiledata(gvList.GetRowCellValue(0, "GUID").ToString)
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            blnchange = False
            DefaultCursorSB()
        End Try
    End Sub
    ''' <summary>
    ''' Binds every template, ordered by name, to the lookup. It displays TEMPLATENAME and uses
    ''' TEMPLATEID as the value that lkupFileTemplate_EditValueChanged passes to FillGrid. With no
    ''' templates, Save is disabled and the lookup is left unbound.
    ''' </summary>
    Private Sub FillFILETEMPLATElookup()
        Try

            Dim ds As New DataSet
            Dim Sql As String = "SELECT TEMPLATEID,TEMPLATENAME ,TEMPDESCRIPTION  FROM FILETEMPLATEMASTER ORDER BY TEMPLATENAME"
            objDB.cmdDataset(Sql, ds, "FILETEMPLATE")
            If ds.Tables(0).Rows.Count = 0 Then
                btnSave.Enabled = False
            Else
                lkupFileTemplate.Properties.Columns.Clear()
                lkupFileTemplate.Properties.DataSource = ds.Tables("FILETEMPLATE")
                lkupFileTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables("FILETEMPLATE").Columns("TEMPLATEID").ToString))
                lkupFileTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables("FILETEMPLATE").Columns("TEMPLATENAME").ToString))
                lkupFileTemplate.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables("FILETEMPLATE").Columns("TEMPDESCRIPTION").ToString))


                lkupFileTemplate.Properties.DisplayMember = ds.Tables("FILETEMPLATE").Columns("TEMPLATENAME").ToString
                lkupFileTemplate.Properties.ValueMember = ds.Tables("FILETEMPLATE").Columns("TEMPLATEID").ToString


                ' The id column only serves as the value member and is hidden. The name and
                ' description captions come from resources.
                lkupFileTemplate.Properties.Columns(0).Caption = "TEMPLATEID"
                lkupFileTemplate.Properties.Columns(1).Caption = My.Resources.clsGrid_Cap_FName
                lkupFileTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
                lkupFileTemplate.Properties.Columns(0).Visible = False
                lkupFileTemplate.Properties.GetDataSourceRowByDisplayValue(lkupFileTemplate.EditValue)

                btnSave.Enabled = True

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupFileTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupFileTemplate.EditValueChanged
        Try
            ' Every new selection rebuilds the grid and the profile data for that template.
            ' EditValue is converted implicitly to the string parameter.
            FillGrid(lkupFileTemplate.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when at least one required property (REQUIREDFIELD "True") of the document with
    ''' this GUID has a DBNull or exactly empty value. Trim acts on the column-name literal, so a
    ''' value made only of spaces is not counted as missing. On an exception the function logs the
    ''' error and returns the Boolean default, False.
    ''' </summary>
    Private Function RequiredFldCheck(ByVal GUID As String) As Boolean
        Try
            Dim rowCount As Integer = (From n In PropProf.dsFl_Prof.Tables("PROPERTIES")
                Where n.Item("REQUIREDFIELD") = "True" And n.Item("DOCID") = GUID And (n.Item("PROPERTYVALUE") Is DBNull.Value OrElse n.Item((Trim("PROPERTYVALUE"))) = "") Select n).Count()

            If rowCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Validates every checked file in several passes, resolves or creates each target folder,
    ''' inserts the files and optionally checks them out. Any failed check exits before the first
    ''' insert, leaves the dialog open and returns focus to the offending field.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' The focused row's pending profile edits are stored in PropProf first, because
            ' gvList_FocusedRowChanged saves a row only when focus leaves it. Without this step,
            ' the required-field check would see stale values for the focused row.
            If gvList.GetRowCellValue(gvList.FocusedRowHandle, "OFILENAME") IsNot Nothing Then

                If gvList.GetRowCellValue(gvList.FocusedRowHandle, "OFILENAME").ToString.ToUpper(Cl_En).EndsWith("PDF") Then
                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(gvList.FocusedRowHandle, "GUID").ToString, "", "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.PDFWithOCRExport, "", -1, "", "", False, False, True, Nothing)
                Else
                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(gvList.FocusedRowHandle, "GUID").ToString, "", "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.NOTApplicable, "", -1, "", "", False, False, True, Nothing)
                End If

            End If

            ' Stops at the first checked row that lacks a required property value.
            For n As Short = 0 To dtFolderList.Rows.Count - 1
                If dtFolderList.Rows(n)("CHK") Then
                    If RequiredFldCheck(dtFolderList.Rows(n)("GUID").ToString) Then

                        XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Exit Sub
                    End If
                End If
            Next
            ' Each checked row's target folder is resolved from LOCATION_BAS, which must contain a
            ' comma. "A\F01,Root\Sub" gives SecLocBas "A\F01" and StrFolderpath "Root\Sub". Rows
            ' with an empty base location keep LOCATION set to strHeaderId.
            For Each dr As DataRow In dtFolderList.Rows
                If dr("CHK") Then
                    If dr("LOCATION_BAS") <> "" Then
                        Dim SecLocBas As String = dr("LOCATION_BAS").ToString.Split(",")(0)
                        Dim StrFolderpath As String = dr("LOCATION_BAS").ToString.Split(",")(1)
                        Dim dynLocationPath As String = dr("LOCATION_DYN").ToString
                        Dim destinationid As String = ""
                        Dim fnPath As String
                        ' With a dynamic part, the combined path, for example "Root\Sub" plus
                        ' "X\Y" giving "Root\Sub\X\Y", is looked up by GETID_BYNAMEPATH. A result
                        ' of "-1" is treated as not found and triggers creation of the path.
                        If dynLocationPath <> "" Then
                            Dim BaseLocation As String = ""
                            If SecLocBas <> "" Then
                                BaseLocation = SecLocBas
                            Else
                                BaseLocation = ""
                            End If

                            fnPath = StrFolderpath & "\" & dynLocationPath

                            destinationid = objDB.cmdExecuteScalar("SELECT  DBO.GETID_BYNAMEPATH('" & (fnPath).replace("'", "''") & "')", False).ToString
                            If destinationid = "-1" Then

                                ' GetPath is called for the last segment of SecLocBas and split on
                                ' ">". If the first part contains FALSE, FOLDERPATH is the whole
                                ' LOCATION_BAS text plus the dynamic path and FOLDERID is NULL.
                                ' Otherwise FOLDERPATH is the dynamic path alone and FOLDERID is
                                ' that folder id followed by a backslash.
                                Dim fPathArr As String() = GetPath(IO.Path.GetFileName(BaseLocation), "N").Split(">")

                                Dim tmpFPath As String = ""
                                Dim iscreate As Boolean = True
                                If fPathArr(0).Contains("FALSE") Then
                                    iscreate = False
                                    tmpFPath = dr("LOCATION_BAS").ToString
                                    tmpFPath = tmpFPath & "\" & dynLocationPath
                                Else
                                    tmpFPath = dynLocationPath
                                    iscreate = True
                                End If
                                Dim strProfilePropIDs = "", strProfPropVals As String = "", ProfID As String = ""
                                ' Collects the row's profile property ids, property values and
                                ' profile id, which are passed to the folder creation.
                                PropProf.GetFilePropIdPropval(dr("Guid").ToString, strProfilePropIDs, strProfPropVals, ProfID, False, 1)

                                ' These six lists are parallel: entry n of each describes
                                ' parameter n. Every parameter must therefore add exactly one item
                                ' to each list.
                                Dim param_name As ArrayList = New ArrayList
                                Dim param_value As ArrayList = New ArrayList
                                Dim param_direction As ArrayList = New ArrayList
                                Dim param_objDT_out As ArrayList = New ArrayList
                                Dim param_datatype As ArrayList = New ArrayList
                                Dim param_size As ArrayList = New ArrayList

                                param_name.Add("FOLDERPATH")
                                param_value.Add(tmpFPath & "\")
                                param_direction.Add(ParameterDirection.Input)
                                param_datatype.Add(SqlDbType.VarChar)
                                param_size.Add(255)
                                If iscreate = True Then

                                    param_name.Add("FOLDERID")
                                    param_value.Add(IO.Path.GetFileName(BaseLocation) & "\")
                                    param_direction.Add(ParameterDirection.Input)
                                    param_datatype.Add(SqlDbType.Char)
                                    param_size.Add(10)
                                Else

                                    param_name.Add("FOLDERID")
                                    param_value.Add(DBNull.Value)
                                    param_direction.Add(ParameterDirection.Input)
                                    param_datatype.Add(SqlDbType.Char)
                                    param_size.Add(10)

                                End If

                                param_name.Add("UID")
                                param_value.Add(strUserId)
                                param_direction.Add(ParameterDirection.Input)
                                param_datatype.Add(SqlDbType.Char)
                                param_size.Add(6)
                                param_name.Add("FOLDERIDPATH")
                                param_value.Add(DBNull.Value)
                                param_direction.Add(ParameterDirection.Output)
                                param_datatype.Add(SqlDbType.Char)
                                param_size.Add(10)

                                param_name.Add("PROPROPERTYIDS")
                                param_value.Add(strProfilePropIDs)
                                param_direction.Add(ParameterDirection.Input)
                                param_datatype.Add(SqlDbType.VarChar)
                                ' The declared sizes follow the string lengths, so an empty string
                                ' is sent with size 0.
                                param_size.Add(strProfilePropIDs.Length)

                                param_name.Add("PROPROPERTYVALS")
                                param_value.Add(strProfPropVals)
                                param_direction.Add(ParameterDirection.Input)
                                param_datatype.Add(SqlDbType.NVarChar)
                                param_size.Add(strProfPropVals.Length)

                                param_name.Add("PROFID")

                                ' An empty profile id is sent as NULL.
                                If ProfID = "" Then
                                    param_value.Add(DBNull.Value)
                                Else
                                    param_value.Add(ProfID)
                                End If

                                param_direction.Add(ParameterDirection.Input)
                                param_datatype.Add(SqlDbType.VarChar)
                                param_size.Add(6)
                                ' FOLDERIDPATH is the only output parameter of this call. Item 0
                                ' of the output list is therefore taken as the id of the created
                                ' folder.
                                objDB.storeProcedureNonQuery("CREATEFOLDERPATH", param_name, param_value, param_direction, param_objDT_out, param_datatype, param_size)
                                destinationid = param_objDT_out.Item(0).ToString

                            End If

                        Else
                            ' Without a dynamic part, the target is the last segment of SecLocBas;
                            ' "A\F01" gives "F01".
                            fnPath = StrFolderpath
                            destinationid = IO.Path.GetFileName(SecLocBas)
                        End If
                        ' Only a resolved id is used. When it is "" or "-1", the row keeps its
                        ' earlier LOCATION. In the resolved folder, a duplicate name, forbidden
                        ' characters, a leading dot or a description over 499 characters stops the
                        ' whole save.
                        If destinationid <> "" And destinationid <> "-1" Then
                            If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & Replace(destinationid, "'", "''") & "'" & " AND UPPER(FILENAME) ='" & dr("FILENAME").ToString.Replace("'", "''") & "' AND FILEDELETEFLAG ='N' ", False) > 0 Then
                                XtraMessageBox.Show(My.Resources.File_Name & " " & dr("FILENAME") & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                gdList.Focus()
                                Exit Sub
                            Else

                                ' A name is rejected when CheckString reports a match against
                                ' \/:*?<>|" or when the name starts with a dot.
                                If CheckString(dr("FILENAME").ToString, "\/:*?<>|""") OrElse (dr("FILENAME").ToString.StartsWith(".")) Then
                                    XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|""", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    gdList.Focus()
                                    Exit Sub
                                Else

                                    ' 499 is the longest description accepted, which keeps it
                                    ' within the 500 declared for FDESC.
                                    If dr("DESCRIPTION").ToString.Length > 499 Then
                                        XtraMessageBox.Show(Message("A86"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        gdList.Focus()
                                        Exit Sub
                                    End If
                                    dr("LOCATION") = destinationid
                                End If
                            End If


                        End If
                    End If
                End If
            Next

            ' In single-file mode the panel's text boxes are validated and then copied into row 0,
            ' because the insert loop reads only the table.
            If dtFolderList.Rows.Count = 1 Then
                If txtFileName.Text.ToString.Trim = "" Then
                    XtraMessageBox.Show(Message("A98"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtFileName.Focus()
                    Exit Sub
                Else

                    If CheckString(txtFileName.Text.ToString, "\/:*?<>|""") OrElse (txtFileName.Text.ToString.StartsWith(".")) Then
                        XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|""", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFileName.Focus()
                        Exit Sub
                    Else


                        ' The length check is the directory of the second ">" part of GetPath for
                        ' the row's LOCATION, plus "\" and the typed name. A result longer than
                        ' 255 characters is rejected.
                        If (IO.Path.GetDirectoryName(GetPath(dtFolderList.Rows(0)("LOCATION"), "N").Split(">")(1)) & "\" & txtFileName.Text.ToString).ToString.Length > 255 Then
                            XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtFileName.Focus()
                            Exit Sub
                        End If

                        If txtDesc.Text.ToString.Length > 499 Then
                            XtraMessageBox.Show(Message("A86"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtDesc.Focus()
                            Exit Sub
                        End If
                        Dim strFileName As String
                        ' Builds the name for the duplicate query. Quotes are doubled for the SQL
                        ' literal, and a typed name without an extension gets the original's
                        ' extension, so "summary" with original "plan.docx" becomes
                        ' "summary.docx".
                        If IO.Path.GetExtension(Trim(txtFileName.Text.Replace("'", "''").ToUpper(Cl_En))) = "" Then
                            strFileName = Trim(txtFileName.Text.Replace("'", "''")) & IO.Path.GetExtension(gvList.GetRowCellValue(0, "OFILENAME"))
                        Else
                            strFileName = Trim(txtFileName.Text.Replace("'", "''"))
                        End If
                        If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & Replace(dtFolderList.Rows(0)("LOCATION").ToString, "'", "''") & "' AND UPPER(FILENAME) ='" & strFileName & "'" & " AND FILEDELETEFLAG ='N' ", False) > 0 Then
                            XtraMessageBox.Show(My.Resources.File_Name & " " & strFileName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtFileName.Focus()
                            Exit Sub
                        Else
                            gvList.SetRowCellValue(0, "DUPLICATE", False)

                            ' The stored name is normalised. If the original has an extension and
                            ' the typed one differs, the original's is appended: "summary.txt"
                            ' with "plan.docx" gives "summary.txt.docx", while "summary.docx" is
                            ' kept. If the original has no extension, the typed one is stripped:
                            ' "notes.txt" gives "notes".
                            Dim strNewFilename = txtFileName.Text.Trim()

                            If IO.Path.GetExtension(gvList.GetRowCellValue(0, "OFILENAME")) <> "" Then
                                If (IO.Path.GetExtension(txtFileName.Text.Trim)) <> (IO.Path.GetExtension(gvList.GetRowCellValue(0, "OFILENAME"))) Then
                                    strNewFilename = strNewFilename.ToString().Trim & IO.Path.GetExtension(gvList.GetRowCellValue(0, "OFILENAME"))
                                End If
                            Else
                                strNewFilename = IO.Path.GetFileNameWithoutExtension(strNewFilename.ToString().Trim)
                            End If
                            gvList.SetRowCellValue(0, "FILENAME", Trim(strNewFilename))
                            gvList.SetRowCellValue(0, "OFILENAME", Trim(strNewFilename))
                            gvList.SetRowCellValue(0, "DESCRIPTION", Trim(txtDesc.Text))

                        End If
                    End If

                End If

            End If
            ' The check-out table collects the id, name, security id and owner of each inserted
            ' document. It is built only when the box is ticked, and stays Nothing otherwise.
            Dim dtCheckInCheckOut As DataTable = Nothing
            If chkChekOutFile.Checked Then
                clsCheckInCheckOut = New CLSCHECKINCHECKOUT(False, "", "")
                dtCheckInCheckOut = New DataTable
                dtCheckInCheckOut.Columns.Add("ID", GetType(String))
                dtCheckInCheckOut.Columns.Add("NAME", GetType(String))
                dtCheckInCheckOut.Columns.Add("SEID", GetType(String))
                dtCheckInCheckOut.Columns.Add("OWNERID", GetType(String))
            End If
            Dim chk As Boolean
            ' A final pass checks every checked row against its resolved LOCATION, which also
            ' covers multi-file rows. On failure it focuses the offending row and cell and sends
            ' F2 to open the editor. chk records whether any row was checked at all.
            For i As Short = 0 To dtFolderList.Rows.Count - 1
                If dtFolderList.Rows(i)("CHK") Then
                    chk = True
                End If
                If dtFolderList.Rows(i)("CHK") Then

                    If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & Replace(dtFolderList.Rows(i)("LOCATION").ToString(), "'", "''") & "'" & " AND UPPER(FILENAME) ='" & dtFolderList.Rows(i)("FILENAME").ToString.Replace("'", "''") & "' AND FILEDELETEFLAG ='N' ", False) > 0 Then

                        XtraMessageBox.Show(My.Resources.File_Name & " " & dtFolderList.Rows(i)("FILENAME") & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        gdList.Focus()
                        gvList.FocusedRowHandle = i
                        gvList.FocusedColumn = gvList.Columns("FILENAME")
                        SendKeys.Send("{F2}")
                        Exit Sub
                    Else

                        If CheckString(dtFolderList.Rows(i)("FILENAME").ToString, "\/:*?<>|""") OrElse (dtFolderList.Rows(i)("FILENAME").ToString.StartsWith(".")) Then
                            XtraMessageBox.Show(Message("A62") & vbNewLine & "\/:*?<>|""", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            gdList.Focus()
                            gvList.FocusedRowHandle = i
                            gvList.FocusedColumn = gvList.Columns("FILENAME")
                            SendKeys.Send("{F2}")
                            Exit Sub
                        Else
                            If dtFolderList.Rows(i)("DESCRIPTION").ToString.Length > 499 Then
                                XtraMessageBox.Show(Message("A86"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                gdList.Focus()
                                gvList.FocusedRowHandle = i
                                gvList.FocusedColumn = gvList.Columns("DESCRIPTION")
                                SendKeys.Send("{F2}")
                                Exit Sub
                            End If
                        End If
                    End If

                End If
            Next
            ' If no row is checked, a message is shown and nothing is inserted.
            If chk = False Then
                XtraMessageBox.Show(Message("A384"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            WaitCursor()
            Dim imgpath As String = ""
            imgpath = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.TempLocationClient, Nothing) & "Melranex" & "\"
            ' Insert loop. The destination's FOLDERSTRUCTURE row supplies the security and audit
            ' ids. Rows(0) requires the resolved LOCATION to exist there, and each checked file is
            ' sent to NEWFILE with its own parameter set.
            For i As Short = 0 To dtFolderList.Rows.Count - 1
                If dtFolderList.Rows(i)("CHK") Then
                    Dim dsdestinationfolder As DataSet = New DataSet
                    objDB.cmdDataset("SELECT FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT,PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(dtFolderList.Rows(i)("LOCATION").ToString, "'", "''") & "'", dsdestinationfolder, "DESTINATIONFOLDER")

                    Dim param_name As ArrayList = New ArrayList
                    Dim param_value As ArrayList = New ArrayList
                    Dim param_direction As ArrayList = New ArrayList
                    Dim param_objDT_out As ArrayList = New ArrayList
                    Dim param_datatype As ArrayList = New ArrayList
                    Dim param_size As ArrayList = New ArrayList

                    param_name.Add("OPERATION")
                    param_value.Add("IMPORT")
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarChar)
                    param_size.Add(10)
                    param_name.Add("FILE_STATUS")
                    param_value.Add("NEWFILE")
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarChar)
                    param_size.Add(10)

                    param_name.Add("SRCFLID")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(15)

                    param_name.Add("FID")
                    param_value.Add(dtFolderList.Rows(i)("LOCATION"))
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)


                    param_name.Add("FNAME")
                    param_value.Add(dtFolderList.Rows(i)("FILENAME"))
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(255)

                    param_name.Add("FDESC")
                    param_value.Add(dtFolderList.Rows(i)("DESCRIPTION"))
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(500)

                    param_name.Add("FSIZE")
                    ' FSIZE is the byte length of the template content, sent as a float.
                    param_value.Add(CType(dtFolderList.Rows(i)("FILECONTENT"), Byte()).Length)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Float)
                    param_size.Add(8)

                    param_name.Add("UID")
                    param_value.Add(strUserId)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(6)

                    param_name.Add("VERNOTE")
                    param_value.Add(My.Resources.Version_Original_File)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(255)

                    param_name.Add("THUMBNAIL")
                    param_value.Add(DBNull.Value)
                    param_size.Add(0)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarBinary)

                    param_name.Add("NOTES")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(0)

                    param_name.Add("LINKTO")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("PAGECOUNT")
                    param_value.Add(0)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Int)
                    param_size.Add(4)

                    param_name.Add("OCRFLAG")
                    ' The OCR flag follows the uppercased extension: .PDF gives OCR.Import, .TIF
                    ' or .TIFF gives OCR.NotdoOCRImport, and any other extension gives
                    ' OCR.OtherThanPDF.
                    If IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString.ToUpper(Cl_En)) = ".PDF" Then
                        param_value.Add(OCR.Import)
                    ElseIf IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString.ToUpper(Cl_En)) = ".TIF" Or IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString.ToUpper(Cl_En)) = ".TIFF" Then
                        param_value.Add(OCR.NotdoOCRImport)
                    Else
                        param_value.Add(OCR.OtherThanPDF)
                    End If
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.SmallInt)
                    param_size.Add(2)

                    param_name.Add("SECTIONID")
                    param_value.Add(strSectionID)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("SEID")
                    param_value.Add(dsdestinationfolder.Tables("DESTINATIONFOLDER").Rows(0)("SECURITYID").ToString)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("ATID")

                    ' The folder's AUDITID is used when AUDITINHERIT is true; otherwise the fixed
                    ' id below is sent.
                    If dsdestinationfolder.Tables("DESTINATIONFOLDER").Rows(0)("AUDITINHERIT") Then
                        param_value.Add(dsdestinationfolder.Tables("DESTINATIONFOLDER").Rows(0)("AUDITID").ToString)

                    Else

                        param_value.Add("AT00000001")
                    End If
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("USERPROFILEDECISION")
                    param_value.Add(1)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("PROFILEID")

                    ' PROFILEID comes from the FILEDETAILS rows with this row's GUID. If several
                    ' match, the last one wins, and if none match, NULL is sent.
                    Dim pId = From n In PropProf.dsFl_Prof.Tables("FILEDETAILS") Where n.Item("DOCID") = dtFolderList.Rows(i)("GUID") Select n
                    If pId.Count > 0 Then
                        Dim strpid As String = String.Empty
                        For Each tmppid As DataRow In pId
                            strpid = tmppid("PROFILEID")
                        Next
                        param_value.Add(strpid)
                    Else
                        param_value.Add(DBNull.Value)
                    End If

                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(6)

                    ' The names for PROPERTYIDS and PROPERTYVALS are added here, but their values
                    ' are added only after the query below. Both branches add exactly two values,
                    ' which keeps the parallel lists aligned.
                    param_name.Add("PROPERTYIDS")
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarChar)
                    param_size.Add(1000)

                    param_name.Add("PROPERTYVALS")
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(1000)
                    Dim mpropval = From n In PropProf.dsFl_Prof.Tables("PROPERTIES") Where n.Item("DOCID") = dtFolderList.Rows(i)("GUID") Select n

                    If mpropval.Count > 0 Then
                        Dim propertyid As String = String.Empty
                        Dim propertyval As String = String.Empty
                        Dim tmppropval As String = String.Empty
                        For Each tmpmpropval As DataRow In mpropval
                            ' Properties that are not live are included, as are live ones marked
                            ' master. Ids end with a comma, and trimmed values end with ♠. P1 "x"
                            ' and P2 "" give "P1," "P2," and "x♠♠". When every included value is
                            ' empty, propertyval equals the run of separators (for example "♠♠")
                            ' and NULL is sent instead.
                            If tmpmpropval("ISLIVE") = False OrElse (tmpmpropval("ISLIVE") = True And tmpmpropval("ISMASTER") = True) Then
                                propertyid = propertyid & tmpmpropval("PROPERTYID") & ","
                                propertyval = propertyval & tmpmpropval("PROPERTYVALUE").ToString.Trim() & "♠"
                                tmppropval = tmppropval & "♠"
                            End If
                        Next
                        param_value.Add(propertyid)
                        If tmppropval = propertyval Then
                            param_value.Add(DBNull.Value)
                        Else
                            param_value.Add(propertyval)
                        End If
                    Else
                        param_value.Add(DBNull.Value)
                        param_value.Add(DBNull.Value)
                    End If

                    param_name.Add("CREATEDDATE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.DateTime)
                    param_size.Add(8)

                    param_name.Add("MODIFIEDDATE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.DateTime)
                    param_size.Add(8)

                    param_name.Add("ACCESSEDDATE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.DateTime)
                    param_size.Add(8)

                    param_name.Add("FILEID")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.InputOutput)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    ' FILECONTENT must hold a byte array. It supplies both the DOCUMENT parameter
                    ' and, for ordinary files, the hash.
                    Dim bContent As Byte() = CType(dtFolderList.Rows(i)("FILECONTENT"), Byte())

                    param_name.Add("DOCUMENT")
                    param_value.Add(bContent)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarBinary)
                    param_size.Add(bContent.Length)

                    param_name.Add("DOCUMENTTYPE")
                    param_value.Add("0")
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(1)

                    param_name.Add("BASEDATE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.DateTime)
                    param_size.Add(8)

                    param_name.Add("DISPOSITIONDATE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.DateTime)
                    param_size.Add(8)

                    param_name.Add("SERIESID")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    param_name.Add("CUSTFIELDIDS")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarChar)
                    param_size.Add(0)

                    param_name.Add("CUSTFIElDVALUES")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(0)

                    param_name.Add("HOLDTYPE")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.VarChar)
                    param_size.Add(0)

                    param_name.Add("HOLDREASON")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.NVarChar)
                    param_size.Add(0)

                    param_name.Add("VOLUME")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Float)
                    param_size.Add(0)

                    param_name.Add("FLAGID")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Int)
                    param_size.Add(4)

                    param_name.Add("WFID")
                    param_value.Add(DBNull.Value)
                    param_direction.Add(ParameterDirection.Input)
                    param_datatype.Add(SqlDbType.Char)
                    param_size.Add(10)

                    ' For .MSG and .EML files the hash is built from the message id that GetMsgId
                    ' extracts. If no id is found, a single space byte is sent. All other files
                    ' hash their whole content.
                    If IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString).ToUpper = ".MSG" Or IO.Path.GetExtension(dtFolderList.Rows(i)("FILENAME").ToString).ToUpper = ".EML" Then
                        Dim strhashb As String = GetMsgId(bContent, dtFolderList.Rows(i)("FILENAME").ToString)
                        param_name.Add("HASHCODEB")
                        If strhashb Is Nothing Or strhashb = "" Then
                            param_value.Add(System.Text.Encoding.ASCII.GetBytes(" "))
                        Else
                            param_value.Add(GetHash(strhashb))
                        End If
                        param_direction.Add(ParameterDirection.Input)
                        param_datatype.Add(SqlDbType.Binary)
                        param_size.Add(8)

                    Else

                        param_name.Add("HASHCODEB")
                        param_value.Add(GetHash(bContent))
                        param_direction.Add(ParameterDirection.Input)
                        param_datatype.Add(SqlDbType.Binary)
                        param_size.Add(8)
                    End If
                    ' FILEID is the only InputOutput parameter, so the first output entry is read
                    ' afterwards as the new document's id.
                    objDB.storeProcedureNonQuery("NEWFILE", param_name, param_value, param_direction, param_objDT_out, param_datatype, param_size)
                    ' A failure while recording a check-out row is logged and the loop moves on.
                    ' The document is already inserted at this point.
                    Try
                        If chkChekOutFile.Checked = True Then
                            Dim docID As String = param_objDT_out.Item(0).ToString
                            Dim newrow As DataRow = dtCheckInCheckOut.NewRow
                            newrow("ID") = docID
                            newrow("NAME") = dtFolderList.Rows(i)("FILENAME")
                            newrow("SEID") = dsdestinationfolder.Tables("DESTINATIONFOLDER").Rows(0)("SECURITYID").ToString
                            newrow("OWNERID") = strUserId
                            dtCheckInCheckOut.Rows.Add(newrow)
                        End If
                    Catch ex As Exception
                        WriteLog(ex.ToString())
                        If show_error = True Then
                            MsgBox(ex.ToString)
                        End If
                    End Try
                    param_name.Clear()
                    param_value.Clear()
                    param_direction.Clear()
                    param_objDT_out.Clear()
                    param_datatype.Clear()
                    param_size.Clear()


                End If
            Next
            ' Check-out runs only after all inserts: the parameters are set once, then CHECKOUT is
            ' called for each collected document.
            If chkChekOutFile.Checked Then
                clsCheckInCheckOut.SETCHECKOUTPARAMETER(True, False, False)
                For c As Integer = 0 To dtCheckInCheckOut.Rows.Count - 1
                    clsCheckInCheckOut.CHECKOUT(dtCheckInCheckOut.Rows(c))
                Next
            End If
            ' OK is reached only when every step has succeeded. Each early Exit Sub leaves the
            ' dialog open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the dialog without inserting anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates user renames in the FILENAME column. Each rejection puts the OFILENAME value back
    ''' into the focused cell. The guard is raised first so that the handler's own writes do not
    ''' re-enter it.
    ''' </summary>
    Private Sub gvList_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvList.CellValueChanged
        Try
            If blnchange = False Then
                blnchange = True

                If e.Column.FieldName = "FILENAME" Then
                    Dim strNewFilename As String = gvList.GetRowCellValue(e.RowHandle, "FILENAME")
                    If strNewFilename.ToString.Trim = "" Then
                        XtraMessageBox.Show(Message("A98"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        gvList.SetFocusedValue(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                        blnchange = False
                        Exit Sub
                    End If
                    If CheckString(e.Value.ToString, "\/:*?<>|""") OrElse (e.Value.ToString.StartsWith(".")) Then
                        gvList.SetFocusedValue(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                        XtraMessageBox.Show(Message("A62") + vbNewLine & "\/:*?<>|""", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnchange = False
                        Exit Sub
                    End If
                    ' A name equal to OFILENAME after trimming needs no further checks.
                    If gvList.GetRowCellValue(e.RowHandle, "OFILENAME").ToString.Trim = (strNewFilename.Trim) Then
                        blnchange = False
                        Exit Sub
                    End If

                    ' This edit-time length check uses the path of strHeaderId, not a mapped
                    ' location. btnSave repeats its checks against the resolved folder.
                    If (IO.Path.GetDirectoryName(GetPath(strHeaderId, "N").Split(">")(1)) & "\" & strNewFilename.ToString).ToString.Length > 255 Then
                        gvList.SetFocusedValue(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                        XtraMessageBox.Show(Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        blnchange = False
                        Exit Sub
                    End If
                    Dim strFileName As String

                    If IO.Path.GetExtension(Trim(strNewFilename.Replace("'", "''").ToUpper(Cl_En))) = "" Then

                        strFileName = Trim(strNewFilename.Replace("'", "''")) & IO.Path.GetExtension(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                    Else
                        strFileName = Trim(strNewFilename.Replace("'", "''"))
                    End If


                    ' The duplicate check builds the name the same way as the single-file save
                    ' path and looks in strHeaderId.
                    If objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE FOLDERID='" & Replace(strHeaderId, "'", "''") & "'" & " AND UPPER(FILENAME) ='" & strFileName & "'" & " AND FILEDELETEFLAG ='N' ", False) > 0 Then
                        XtraMessageBox.Show(My.Resources.File_Name & " " & strFileName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        gvList.SetFocusedValue(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                        blnchange = False
                        Exit Sub
                    Else
                        gvList.SetRowCellValue(e.RowHandle, "DUPLICATE", False)

                        If IO.Path.GetExtension(gvList.GetRowCellValue(e.RowHandle, "OFILENAME")) <> "" Then
                            If (IO.Path.GetExtension(strNewFilename.Trim)) <> (IO.Path.GetExtension(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))) Then
                                strNewFilename = strNewFilename.ToString().Trim & IO.Path.GetExtension(gvList.GetRowCellValue(e.RowHandle, "OFILENAME"))
                            End If
                        Else
                            strNewFilename = IO.Path.GetFileNameWithoutExtension(strNewFilename.ToString().Trim)
                        End If
                        ' Writing OFILENAME as well makes the accepted name the new reference for
                        ' later comparisons and restores.
                        gvList.SetRowCellValue(e.RowHandle, "FILENAME", Trim(strNewFilename))
                        gvList.SetRowCellValue(e.RowHandle, "OFILENAME", Trim(strNewFilename))
                        blnchange = False

                    End If


                End If
                blnchange = False
            End If
        Catch ex As Exception
            blnchange = False
            WriteLog(ex.ToString())
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvList_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvList.CustomDrawCell


    End Sub

    ''' <summary>
    ''' Stores the previous row's profile values in PropProf, using its current FILENAME, then loads
    ''' the newly focused row's values into the editor. A handle that yields no GUID, such as when
    ''' there was no previous row, is skipped.
    ''' </summary>
    Private Sub gvList_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvList.FocusedRowChanged
        Try
            If gvList.GetRowCellValue(e.PrevFocusedRowHandle, "GUID") IsNot Nothing Then
                If gvList.GetRowCellValue(e.PrevFocusedRowHandle, "OFILENAME").ToString.ToUpper(Cl_En).EndsWith("PDF") Then
                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(e.PrevFocusedRowHandle, "GUID").ToString, gvList.GetRowCellValue(e.PrevFocusedRowHandle, "FILENAME").ToString, "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.PDFWithOCRExport, "", -1, "", "", False, False, True, Nothing)
                Else
                    PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(e.PrevFocusedRowHandle, "GUID").ToString, gvList.GetRowCellValue(e.PrevFocusedRowHandle, "FILENAME").ToString, "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.NOTApplicable, "", -1, "", "", False, False, True, Nothing)

                End If
            End If
            If gvList.GetRowCellValue(e.FocusedRowHandle, "GUID") IsNot Nothing Then
                PropProf.getFileDetailsprofiledata(gvList.GetRowCellValue(e.FocusedRowHandle, "GUID").ToString)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the focused row's mapped name and description after the profile changes, and
    ''' applies locks. Map rows with MAPPEDTO FLNAME or FLDESC and LOCKED true lock that field for
    ''' users who are not ISADMIN. With one row the text boxes become read-only; with several rows
    ''' the grid columns lose AllowEdit. An empty map unlocks both fields.
    ''' </summary>
    Private Sub PropProf_ProfileChanged(ByVal value As Object) Handles PropProf.ProfileChanged
        Try
            If gvList.RowCount > 0 Then
                Dim strFilename As String = PropProf.SetMappedFileName(gvList.GetFocusedRowCellValue("GUID").ToString, IO.Path.GetExtension(gvList.GetFocusedRowCellValue("OFILENAME").ToString), gvList.GetFocusedRowCellValue("OFILENAME").ToString, Nothing)
                If strFilename <> gvList.GetFocusedRowCellValue("FILENAME").ToString Then
                    gvList.SetFocusedRowCellValue("FILENAME", strFilename)
                End If
                If gvList.RowCount = 1 Then
                    txtFileName.Text = strFilename
                End If

                Dim strDesc As String = PropProf.SetMappedFileDesc(gvList.GetFocusedRowCellValue("GUID").ToString, IO.Path.GetExtension(gvList.GetFocusedRowCellValue("OFILENAME").ToString), Nothing)
                gvList.SetFocusedRowCellValue("DESCRIPTION", strDesc)
                If gvList.RowCount = 1 Then
                    txtDesc.Text = strDesc
                    If PropProf.dtProfPropMap.Rows.Count > 0 Then
                        Dim drlock() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'")
                        If drlock.Length > 0 Then
                            If drlock(0)("LOCKED") = True And Not ISADMIN Then
                                txtFileName.Properties.ReadOnly = True
                            Else
                                txtFileName.Properties.ReadOnly = False
                            End If
                        Else
                            txtFileName.Properties.ReadOnly = False
                        End If
                        Dim drlock1() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")
                        If drlock1.Length > 0 Then
                            If drlock1(0)("LOCKED") = True And Not ISADMIN Then
                                txtDesc.Properties.ReadOnly = True
                            Else
                                txtDesc.Properties.ReadOnly = False
                            End If
                        Else
                            txtDesc.Properties.ReadOnly = False
                        End If
                    Else
                        txtFileName.Properties.ReadOnly = False
                        txtDesc.Properties.ReadOnly = False
                    End If
                Else
                    If PropProf.dtProfPropMap.Rows.Count > 0 Then
                        Dim drlock() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'")
                        If drlock.Length > 0 Then
                            If drlock(0)("LOCKED") = True And Not ISADMIN Then
                                gvList.Columns("FILENAME").OptionsColumn.AllowEdit = False
                            Else
                                gvList.Columns("FILENAME").OptionsColumn.AllowEdit = True
                            End If
                        Else
                            gvList.Columns("FILENAME").OptionsColumn.AllowEdit = True
                        End If
                        Dim drlock1() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")
                        If drlock1.Length > 0 Then
                            If drlock1(0)("LOCKED") = True And Not ISADMIN Then
                                gvList.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
                            Else
                                gvList.Columns("DESCRIPTION").OptionsColumn.AllowEdit = True
                            End If
                        Else
                            gvList.Columns("DESCRIPTION").OptionsColumn.AllowEdit = True
                        End If
                    Else
                        gvList.Columns("FILENAME").OptionsColumn.AllowEdit = True
                        gvList.Columns("DESCRIPTION").OptionsColumn.AllowEdit = True
                    End If
                End If


            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub PropProf_PropValChanged(ByVal irow As Integer, ByVal col As GridColumn, ByVal value As Object) Handles PropProf.PropValChanged
        Try
            ' A property edit refreshes only the fields that the map links to properties: FLNAME
            ' for the name, FLDESC for the description, and BASLOC or DYNLOC for the locations.
            Dim strPropertyId As String = PropProf.gvProfile.GetRowCellValue(irow, "PROPERTYID")
            If PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'").Length > 0 Then
                Dim strFilename As String = PropProf.SetMappedFileName(gvList.GetFocusedRowCellValue("GUID").ToString, IO.Path.GetExtension(gvList.GetFocusedRowCellValue("OFILENAME").ToString), gvList.GetFocusedRowCellValue("OFILENAME").ToString, Nothing)
                If strFilename <> gvList.GetFocusedRowCellValue("FILENAME").ToString Then
                    gvList.SetFocusedRowCellValue("FILENAME", strFilename)
                End If
                If gvList.RowCount = 1 Then
                    txtFileName.Text = strFilename
                End If
            End If

            If PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'").Length > 0 Then
                Dim strDesc As String = PropProf.SetMappedFileDesc(gvList.GetFocusedRowCellValue("GUID").ToString, IO.Path.GetExtension(gvList.GetFocusedRowCellValue("OFILENAME").ToString), Nothing)
                gvList.SetFocusedRowCellValue("DESCRIPTION", strDesc)
                If gvList.RowCount = 1 Then
                    txtDesc.Text = strDesc
                End If
            End If

            If PropProf.dtProfPropMap.Select("MAPPEDTO='BASLOC'").Length > 0 Then
                ' CloseEditor commits the value being edited before the focused row's profile data
                ' is stored again and the locations are recomputed. Without it, the base location
                ' would be computed from the old value.
                PropProf.gvProfile.CloseEditor()
                If gvList.GetRowCellValue(gvList.FocusedRowHandle, "OFILENAME") IsNot Nothing Then

                    If gvList.GetRowCellValue(gvList.FocusedRowHandle, "OFILENAME").ToString.ToUpper(Cl_En).EndsWith("PDF") Then
                        PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(gvList.FocusedRowHandle, "GUID").ToString, "", "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.PDFWithOCRExport, "", -1, "", "", False, False, True, Nothing)
                    Else
                        PropProf.setFiledetailsprofiledata(gvList.GetRowCellValue(gvList.FocusedRowHandle, "GUID").ToString, "", "", Nothing, "", "", ProfileProperty.ProfileProperty.OCRProf.NOTApplicable, "", -1, "", "", False, False, True, Nothing)
                    End If
                End If
                Dim strBasLoc As String = PropProf.SetMapped_BaseLocation(gvList.GetFocusedRowCellValue("GUID").ToString)
                gvList.SetFocusedRowCellValue("LOCATION_BAS", strBasLoc)
                ' The dynamic location is kept only when a DYNLOC mapping exists; otherwise it is
                ' cleared.
                If PropProf.dtProfPropMap.Select("MAPPEDTO='DYNLOC'").Length > 0 Then
                    Dim strDynLoc As String = PropProf.SetMapped_DynamicLocation(gvList.GetFocusedRowCellValue("GUID").ToString, "", Nothing)
                    gvList.SetFocusedRowCellValue("LOCATION_DYN", strDynLoc)
                Else
                    gvList.SetFocusedRowCellValue("LOCATION_DYN", "")
                End If
            Else
                ' Without a BASLOC mapping both locations are cleared, so btnSave leaves this file
                ' in strHeaderId.
                gvList.SetFocusedRowCellValue("LOCATION_BAS", "")
                gvList.SetFocusedRowCellValue("LOCATION_DYN", "")
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels in-grid editing of FILENAME or DESCRIPTION when the matching map row is LOCKED and
    ''' the user is not ISADMIN. This backs up the AllowEdit settings made in
    ''' PropProf_ProfileChanged. An empty map imposes no restriction.
    ''' </summary>
    Private Sub gvList_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles gvList.ShowingEditor
        Try
            If PropProf.dtProfPropMap.Rows.Count > 0 Then
                If gvList.FocusedColumn Is gvList.Columns("FILENAME") Then
                    Dim drlock() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLNAME'")
                    If drlock.Length > 0 Then
                        If drlock(0)("LOCKED") = True And Not ISADMIN Then
                            e.Cancel = True
                        End If
                    End If
                End If
                If gvList.FocusedColumn Is gvList.Columns("DESCRIPTION") Then
                    Dim drlock() As DataRow = PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")
                    If drlock.Length > 0 Then
                        If drlock(0)("LOCKED") = True And Not ISADMIN Then
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
End Class
