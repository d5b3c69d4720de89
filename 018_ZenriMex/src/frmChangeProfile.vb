' Moves one or more files or folders from their current index profile to a destination profile and
' carries their index values across. On load the form lists the profiles that have a base-location
' mapping and fills a grid with the source profile's indexes. Choosing a destination profile loads
' its properties and mapping rules into dtProperties and dtProfPropMap and pre-fills matching
' destination cells, while CustomRowCellEdit offers only destination properties of the same data
' type. btnOK validates the grid and builds dtSourceDestMapping through CreateMappingDt. For each
' item it then copies the mapped values into dtdestprofile, calls UpdateFilfolderDynamicData to
' rename, describe, annotate and possibly move the item from the profile's templates, and rewrites
' its stored properties. The SetMapped functions expand templates from dtProfPropMap against
' dtdestprofile, so both must already be loaded for the current profile and item when they run.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports DVCommon
Public Class frmChangeProfile
    ''' <summary>
    ''' Path or ID of the item the form was opened for; Load passes only its last path segment to
    ''' GETALL to read the source profile name and the source indexes shown in the grid.
    ''' </summary>
    Dim strFileFolderID As String
    Private WithEvents replkpedit_DestProf As New RepositoryItemGridLookUpEdit
    ''' <summary>
    ''' Receives the lookup's DataSource table when the destination selection changes, so the
    ''' handler can find the selected profile row by PROFILEID before querying.
    ''' </summary>
    Dim dtAutoProfiles As New DataTable
    ''' <summary>
    ''' Properties of the selected destination profile (PROPERTYNAME, DATATYPE, PROPERTYID,
    ''' REQUIREDFIELD) in SEQUENCE order. It feeds the per-cell destination editor, the automatic
    ''' matching of identical property IDs and the required-index check in btnOK, and it stays an
    ''' empty table until a destination profile is chosen.
    ''' </summary>
    Dim dtProperties As New DataTable
    ''' <summary>
    ''' Mapping rows of the selected destination profile. The SetMapped functions pick rows by
    ''' MAPPEDTO (FLNAME, FLDESC, FLNOTE, BASLOC, DYNLOC) and use FORMAT as the template, and BASLOC
    ''' rows also supply FORMATNAME for new folder paths.
    ''' </summary>
    Dim dtProfPropMap As New DataTable
    ''' <summary>
    ''' Items to process, handed in by the caller; every row must carry a FILEID column, which
    ''' CreateMappingDt and the per-item loop in btnOK both read.
    ''' </summary>
    Dim dtFileIds As New DataTable
    ''' <summary>
    ''' One row per item per grid row, built by CreateMappingDt and consumed by btnOK. It is cleared
    ''' whenever validation or the warning dialog stops the operation, so pressing OK again does not
    ''' append to rows left from the previous attempt.
    ''' </summary>
    Dim dtSourceDestMapping As New DataTable
    ''' <summary>
    ''' dtsrcprofile receives each item's source property values in CreateMappingDt; dtdestprofile
    ''' is re-queried per item in btnOK and then overwritten with the mapped values, and the
    ''' SetMapped functions fall back to it when no property table is passed.
    ''' </summary>
    Dim dtsrcprofile, dtdestprofile As New DataTable
    ''' <summary>
    ''' ID of the destination profile chosen in the lookup. The name, description, note and
    ''' base-location builders apply dtProfPropMap only when its first row's PROFILEID equals this
    ''' value, and btnOK sends it as PROFILEID to UPDATEFILEFOLDERPROPERTY.
    ''' </summary>
    Dim strProfId As String

    ''Parametrized
    Dim arrParam1 As New ArrayList
    ''' <summary>
    ''' These parallel lists, together with arrParam1 above, describe stored procedure parameters by
    ''' index: entry i of each list is the name, value, direction type, SQL type and size of the
    ''' same parameter, so every parameter must be added to each list in the same order.
    ''' </summary>
    Dim arrValue1 As New ArrayList
    Dim arrType1 As New ArrayList
    Dim arrDbType1 As New ArrayList
    Dim arrSize1 As New ArrayList
    Dim arrReturn1 As New ArrayList

    ''' <summary>
    ''' Only stores the item path and the table of items; the lookup and grid are filled in Load, so
    ''' constructing the form touches no database.
    ''' </summary>
    Public Sub New(ByVal strFlFdrId As String, ByVal DTFILES As DataTable)
        InitializeComponent()
        strFileFolderID = strFlFdrId
        dtFileIds = DTFILES
    End Sub

    Private Sub frmChangeProfile_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            MainModule.LoadApplicationIcon(Me)
            Dim strSqlQuery As String
            ' The INNER JOIN filtered on MAPPEDTO='BASLOC' offers only profiles that have a
            ' base-location mapping, and DISTINCT collapses the join to one row per profile.
            ' DEFAULTPROFILE is a constant text column that the default-selection query further
            ' down filters on.
            strSqlQuery = "SELECT DISTINCT PROFILENAME,PM.PROFILEID ,PR.PROFILEDESC, PR.ISLIVE, 'False' AS DEFAULTPROFILE FROM PROFILE PR INNER JOIN PROFILEPROPMAPPING PM ON PM.PROFILEID =PR.PROFILEID WHERE PM.MAPPEDTO ='BASLOC'"
            Dim dtAllProfiles As DataTable = objDB.cmdDataTable(strSqlQuery)
            Dim strSelectedProfId As String

            Dim arr1 As ArrayList, arr2 As ArrayList
            If Not dtAllProfiles Is Nothing Then
                dtAllProfiles.DefaultView.Sort = "PROFILENAME"

                lkpAutoProfiles.Properties.DataSource = dtAllProfiles
                ' The ID column is added first and hidden below, so it stays the ValueMember while
                ' only the profile name shows in the drop-down; the captions set through
                ' Columns(0) and Columns(1) depend on this add order.
                lkpAutoProfiles.Properties.Columns.Add(New LookUpColumnInfo(dtAllProfiles.Columns("PROFILEID").ToString))
                lkpAutoProfiles.Properties.Columns.Add(New LookUpColumnInfo(dtAllProfiles.Columns("PROFILENAME").ToString))
                lkpAutoProfiles.Properties.DisplayMember = dtAllProfiles.Columns("PROFILENAME").ToString
                lkpAutoProfiles.Properties.ValueMember = dtAllProfiles.Columns("PROFILEID").ToString

                lkpAutoProfiles.Properties.Columns(0).Caption = "Profile ID"
                lkpAutoProfiles.Properties.Columns(1).Caption = "Profile Name"
                lkpAutoProfiles.Properties.Columns("PROFILENAME").SortOrder = ColumnSortOrder.Ascending
                lkpAutoProfiles.Properties.Columns.Item(dtAllProfiles.Columns("PROFILEID").ToString).Visible = False

                ' Drop-down height follows the list size but is capped at seven rows: three
                ' profiles give three rows, twelve profiles give seven. An empty list keeps the
                ' editor's default height.
                If dtAllProfiles.Rows.Count > 0 Then
                    If dtAllProfiles.Rows.Count < 7 Then
                        lkpAutoProfiles.Properties.DropDownRows = dtAllProfiles.Rows.Count
                    Else
                        lkpAutoProfiles.Properties.DropDownRows = 7
                    End If
                End If

                Dim dtSrc As New DataTable
                arr1 = New ArrayList
                arr2 = New ArrayList
                ' GETALL is called with INTID 3, the item's last path segment as FID and the
                ' current user. Row 0 of the result supplies the source profile name and ID, and
                ' every row supplies one source index; an empty result makes Rows(0) throw, which
                ' the Catch logs, leaving the grid unfilled.
                arr1.Add("INTID")
                arr2.Add(3)
                arr1.Add("FID")
                arr2.Add(System.IO.Path.GetFileName(strFileFolderID))
                arr1.Add("UID")
                arr2.Add(strUserId)
                dtSrc = objDB.storeProcedureDataTable("GETALL", arr1, arr2, Nothing)
                arr1.Clear()
                arr2.Clear()
                arr1 = Nothing
                arr2 = Nothing
                lblSourceProfileName.Text = dtSrc.Rows(0).Item("PROFILENAME").ToString()
                Dim strPrId As String = dtSrc.Rows(0).Item("PROFILEID").ToString()

                ' Grid table with one row per source index; the Destination columns start empty
                ' and are filled by the automatic matching or by the user. Every column is a
                ' string, so the destination value stored later is a property ID string.
                Dim dtdt As New DataTable
                dtdt.Columns.Add("SourceProfileID", GetType(System.String))
                dtdt.Columns.Add("DestinationProfileID", GetType(System.String))
                dtdt.Columns.Add("SourceProfileName", GetType(System.String))
                dtdt.Columns.Add("DestinationProfileName", GetType(System.String))
                dtdt.Columns.Add("SourcePropertyID", GetType(System.String))
                dtdt.Columns.Add("SourcePropertyName", GetType(System.String))
                dtdt.Columns.Add("SourceDataType", GetType(System.String))
                dtdt.Columns.Add("DestinationPropertyID", GetType(System.String))
                dtdt.Columns.Add("DestinationPropertyName", GetType(System.String))
                dtdt.Columns.Add("DestinationDataType", GetType(System.String))


                ' Rows are added in the order GETALL returned them; CreateMappingDt later pairs
                ' grid row i with source row i of each item, so this order matters.
                For Each row As DataRow In dtSrc.Rows
                    Dim dr As DataRow = dtdt.NewRow()
                    dr("SourceProfileID") = row("PROFILEID")
                    dr("SourceProfileName") = row("PROFILENAME")
                    dr("SourcePropertyID") = row("PROPERTYID")
                    dr("SourcePropertyName") = row("PROPERTYNAME")
                    dr("SourceDataType") = row("DATATYPE")
                    dtdt.Rows.Add(dr)
                Next
                gdMappingProfiles.DataSource = dtdt

                ' The ID and data-type columns stay in the grid's data but are hidden; the editor
                ' selection, matching and mapping code still read them through GetRowCellValue.
                gvMappingProfile.Columns("SourceProfileID").Visible = False
                gvMappingProfile.Columns("DestinationProfileID").Visible = False
                gvMappingProfile.Columns("SourceProfileName").Visible = False
                gvMappingProfile.Columns("DestinationProfileName").Visible = False
                gvMappingProfile.Columns("SourcePropertyID").Visible = False
                gvMappingProfile.Columns("DestinationPropertyID").Visible = False
                gvMappingProfile.Columns("SourceDataType").Visible = False
                gvMappingProfile.Columns("DestinationDataType").Visible = False

                gvMappingProfile.Columns("SourcePropertyName").Caption = "Source Indexes"
                ' The source column cannot be edited or focused, so clicks in a row go to the
                ' destination column only.
                gvMappingProfile.Columns("SourcePropertyName").OptionsColumn.ReadOnly = True
                gvMappingProfile.Columns("SourcePropertyName").OptionsColumn.AllowEdit = False
                gvMappingProfile.Columns("SourcePropertyName").OptionsColumn.AllowFocus = False

                gvMappingProfile.Columns("DestinationPropertyName").Caption = "Destination Indexes"

                ' MouseDown opens the destination editor on the first click instead of needing a
                ' second click on an already focused cell.
                gvMappingProfile.OptionsBehavior.EditorShowMode = EditorShowMode.MouseDown

                ' Selection order: a single profile is selected outright; otherwise the first row
                ' flagged DEFAULTPROFILE = 'True' with a non-empty ID; otherwise the profile saved
                ' in the user's PROFILENAME setting, if that ID is in the list. Setting EditValue
                ' raises EditValueChanged, which loads the destination properties and pre-fills
                ' the grid. When nothing matches, no profile is selected and every destination
                ' cell stays empty.
                If dtAllProfiles.Rows.Count = 1 Then
                    Dim strFirstProfId As String = dtAllProfiles.Rows(0).Item("PROFILEID").ToString
                    lkpAutoProfiles.EditValue = strFirstProfId
                    strSelectedProfId = strFirstProfId
                Else
                    'Default selecton of Profile in lookupedit-lkpAutoProfiles
                    Dim query = From row In dtAllProfiles
                                Where row("DEFAULTPROFILE") = "True" And row("PROFILEID") <> ""
                                Select row
                    If query.Count > 0 Then

                        strSelectedProfId = query.First().Item("PROFILEID")
                        Dim blnIsLive As Boolean = query.First().Item("ISLIVE")
                        lkpAutoProfiles.EditValue = strSelectedProfId

                    ElseIf Not objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, Nothing) Is Nothing Then
                        ' The saved setting is compared as text with each PROFILEID, so a saved
                        ' profile that no longer has a base-location mapping is not in the list
                        ' and is not selected.
                        Dim queryDefault = From row In dtAllProfiles
                            Where row("PROFILEID") = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, Nothing).ToString() Select row
                        If queryDefault.Count > 0 Then

                            strSelectedProfId = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.PROFILENAME, Nothing).ToString()
                            Dim blnIsLive As Boolean = queryDefault.First().Item("ISLIVE")
                            lkpAutoProfiles.EditValue = strSelectedProfId

                        End If

                    End If

                End If
            End If



            ' These columns are created only when everything above ran without an exception,
            ' because an exception jumps straight to the Catch; CreateMappingDt writes its rows by
            ' exactly these names.
            dtSourceDestMapping.Columns.Add("FileId", GetType(System.String))
            dtSourceDestMapping.Columns.Add("SrcProfileID", GetType(System.String))
            dtSourceDestMapping.Columns.Add("SrcPropertyID", GetType(System.String))
            dtSourceDestMapping.Columns.Add("SrcPropertyName", GetType(System.String))
            dtSourceDestMapping.Columns.Add("SrcPropertyValue", GetType(System.String))
            dtSourceDestMapping.Columns.Add("DestProfileID", GetType(System.String))
            dtSourceDestMapping.Columns.Add("MappedTo", GetType(System.String))
            dtSourceDestMapping.Columns.Add("DestPropertyName", GetType(System.String))

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the destination profile changes, including the selection made in Load. It
    ''' reloads dtProperties and dtProfPropMap for the chosen profile, records strProfId, then
    ''' clears every destination cell and re-fills only the rows whose source property ID also
    ''' exists in the destination profile with the same data type.
    ''' </summary>
    Private Sub lkpAutoProfiles_EditValueChanged(sender As Object, e As System.EventArgs) Handles lkpAutoProfiles.EditValueChanged
        Try
            '###############################################################################
            'Code for setting default Destination Indexes based on source indexes matching
            '###############################################################################

            Dim strQuery As String
            dtAutoProfiles = lkpAutoProfiles.Properties.DataSource
            If Not dtAutoProfiles Is Nothing Then

                ' The selected ID is looked up in the bound table first, so both queries run only
                ' for an ID that is in the list, and the loop stops at the first match.
                For Each row As DataRow In dtAutoProfiles.Rows
                    If lkpAutoProfiles.EditValue.ToString = row.Item("PROFILEID").ToString Then
                        ' ORDER BY SEQUENCE keeps the destination properties in profile order,
                        ' which is also the order the per-cell lookup lists them in.
                        strQuery = "SELECT PROPERTYNAME, DATATYPE, PR.PROPERTYID, PP.REQUIREDFIELD FROM PROFILE PF INNER JOIN PROFILEPROPERTIES PP ON PF.PROFILEID=PP.PROFILEID INNER JOIN PROPERTIES PR ON PP.PROPERTYID=PR.PROPERTYID LEFT OUTER JOIN MASK MI ON PR.MASKID=MI.MASKID WHERE PF.PROFILEID='" & row.Item("PROFILEID").ToString & "' ORDER BY SEQUENCE"
                        dtProperties = objDB.cmdDataTable(strQuery)

                        ' Loaded at selection time, so the SetMapped functions and
                        ' UpdateFilfolderDynamicData use the rules of the profile that is selected
                        ' when OK is pressed.
                        dtProfPropMap = objDB.cmdDataTable("SELECT  PROFILEID, MAPPEDTO, FORMAT, MAPID, LOCKED, FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID='" & row.Item("PROFILEID").ToString & "'")

                        Exit For
                    End If
                Next
            End If
            If Not lkpAutoProfiles.EditValue Is Nothing Then
                strProfId = lkpAutoProfiles.EditValue.ToString
            End If
            'if source index matches with the destination index then fill dest index with default
            For i As Integer = 0 To gvMappingProfile.DataRowCount - 1
                ' Every destination cell is cleared first so mappings chosen for the previous
                ' profile never survive a profile change; the next loop therefore finds every cell
                ' empty.
                gvMappingProfile.SetRowCellValue(i, "DestinationPropertyName", DBNull.Value)
            Next
            For i As Integer = 0 To gvMappingProfile.DataRowCount - 1
                Dim strSrcDataType As String = Convert.ToString(gvMappingProfile.GetRowCellValue(i, "SourceDataType"))
                Dim strSrcPrId As String = Convert.ToString(gvMappingProfile.GetRowCellValue(i, "SourcePropertyID"))
                If String.IsNullOrWhiteSpace(Convert.ToString(gvMappingProfile.GetRowCellValue(i, "DestinationPropertyName"))) Then
                    ' Automatic matching keeps only destination properties of the same DATATYPE
                    ' and then looks for the same PROPERTYID. Example: a source row with
                    ' PROPERTYID P1 and DATATYPE Text gets P1 only if the destination profile also
                    ' has P1 typed Text; P1 typed Number there leaves the cell empty. Single
                    ' quotes are doubled so both filter expressions stay valid.
                    Dim drv As New DataView(dtProperties)
                    drv.RowFilter = "DATATYPE='" & strSrcDataType.Replace("'", "''") & "'"
                    Dim dtFiltered As DataTable = drv.ToTable()
                    Dim pArr() As DataRow = dtFiltered.Select("PROPERTYID='" & strSrcPrId.Replace("'", "''") & "'")
                    If pArr.Length > 0 Then
                        ' The cell stores the property ID; the lookup editor's DisplayMember shows
                        ' it as the property name.
                        gvMappingProfile.SetRowCellValue(i, "DestinationPropertyName", strSrcPrId)
                    End If
                End If
            Next
            ' Forces the grid to redraw so the new cell values and editors appear at once.
            gvMappingProfile.RefreshData()
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the editor for each destination cell as the grid asks for it, so the choice always
    ''' reflects that row's source data type and the currently loaded dtProperties.
    ''' </summary>
    Private Sub gvMappingProfile_CustomRowCellEdit(ByVal sender As Object, _
ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) _
Handles gvMappingProfile.CustomRowCellEdit
        Try
            If Not dtProperties Is Nothing Then
                If e.Column Is CType(sender, GridView).Columns("DestinationPropertyName") Then
                    Dim strSrcDataType As String = gvMappingProfile.GetRowCellValue(e.RowHandle, "SourceDataType").ToString()
                    Dim strSrcPrId As String = gvMappingProfile.GetRowCellValue(e.RowHandle, "SourcePropertyID").ToString()
                    Dim repControl As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
                    ' The view holds only destination properties with the source row's data type;
                    ' a count of zero means no destination property can take this value.
                    Dim drv As New DataView(dtProperties)
                    drv.RowFilter = "DATATYPE = '" & strSrcDataType & "'"
                    If drv.Count = 0 Then
                        ' With no compatible property the cell gets a read-only empty text editor
                        ' and its value is blanked, so the row counts as unmapped in btnOK and
                        ' CreateMappingDt.
                        Dim rrtb As RepositoryItemTextEdit = New RepositoryItemTextEdit()
                        rrtb.NullText = ""
                        rrtb.ReadOnly = True
                        Dim EditSender1 As GridView = CType(sender, GridView)

                        EditSender1.SetRowCellValue(e.RowHandle, EditSender1.Columns("DestinationPropertyName"), "")
                        e.RepositoryItem = rrtb
                        Exit Sub
                    End If

                    ' A new lookup is built for every call and bound to the filtered view.
                    ' DisplayMember shows PROPERTYNAME while ValueMember stores PROPERTYID in the
                    ' cell, and hiding the ID, type and required-flag columns leaves only the name
                    ' visible in the popup.
                    repControl.PopupWidthMode = PopupWidthMode.ContentWidth
                    repControl.DataSource = drv
                    With repControl
                        .PopulateViewColumns()
                        .PopupWidthMode = PopupWidthMode.ContentWidth
                        .DisplayMember = dtProperties.Columns("PROPERTYNAME").ToString
                        .ValueMember = dtProperties.Columns("PROPERTYID").ToString
                        .View.Columns("PROPERTYID").Visible = False
                        .View.Columns("DATATYPE").Visible = False
                        .View.Columns("REQUIREDFIELD").Visible = False
                        .ImmediatePopup = True
                        .View.OptionsView.ShowColumnHeaders = False
                        .NullText = String.Empty
                        .ReadOnly = False
                        .ShowFooter = False
                        .AutoHeight = False
                        .PopupFormMinSize = New Size(200, 100)
                        .PopupFormSize = New Size(200, 100)
                        .View.OptionsBehavior.Editable = False
                        .AutoComplete = False
                        .ShowFooter = False
                        .View.OptionsView.ShowIndicator = False
                        .View.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.False
                        .View.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
                        ' AllowNullInput lets the user clear a mapping, which leaves the row
                        ' unmapped; HideTextEditor makes the user pick from the list instead of
                        ' typing.
                        .AllowNullInput = DevExpress.Utils.DefaultBoolean.True
                        .TextEditStyle = TextEditStyles.HideTextEditor
                    End With
                    e.RepositoryItem = repControl

                End If
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the mapping, then applies it to each item in dtFileIds: the destination properties
    ''' are re-read, mapped values copied in, the item renamed or moved by
    ''' UpdateFilfolderDynamicData, its old property rows deleted and new ones written by
    ''' UPDATEFILEFOLDERPROPERTY, and the form closes. Any exception is logged and the progress form
    ''' closed; nothing here rolls back items already processed.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        Try
            'now calculate source srlements(from 0 to gvdesinationprofile.datarowcount) and then save in DB
            'and can update scr file up to destination indexes.

            Dim intNoOfMandatory As Integer = 0, blnEnable As Boolean

            ' blnEnable ends True only when every row is unmapped: the loop keeps setting it True
            ' over empty rows and exits with False at the first mapped one. Example: rows empty,
            ' empty, P3 give False at the third row, so validation passes; three empty rows give
            ' True and the message. With no grid rows it stays False.
            For i As Integer = 0 To gvMappingProfile.DataRowCount - 1
                If IsDBNull(gvMappingProfile.GetRowCellValue(i, "DestinationPropertyName")) _
                    Or gvMappingProfile.GetRowCellValue(i, "DestinationPropertyName").ToString = "" Then
                    blnEnable = True
                Else
                    blnEnable = False
                    Exit For
                End If
            Next

            If (blnEnable = True) Then
                XtraMessageBox.Show(Me, "Validation Error! Please map indexes in the right column that correspond to the index in the left column.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Builds dtSourceDestMapping for all items and returns the number of unmapped rows
            ' summed over them: two items and three grid rows with one unmapped row return 2.
            intNoOfMandatory = CreateMappingDt()


            ' Required destination properties are those with REQUIREDFIELD true; one counts as
            ' missing when no mapping row of any item targets its ID, compared without regard to
            ' case.
            Dim lstReqIndexes As List(Of String) = (From row In dtProperties
                                                   Where row.Field(Of Boolean)("REQUIREDFIELD")
                                                   Select row.Field(Of String)("PROPERTYID")).ToList()
            Dim strDestinationProps As List(Of String) = (From row In dtSourceDestMapping
                                                        Where Not row.IsNull("MappedTo")
                                                        Select row.Field(Of String)("MappedTo")).Where(Function(x) Not String.IsNullOrWhiteSpace(x)).ToList()

            Dim strMissingIndexes As List(Of String) = lstReqIndexes.Where(Function(requiredField) _
                                                                       Not strDestinationProps.Contains(requiredField, StringComparer.OrdinalIgnoreCase)).ToList()


            ' Builds one line per missing property in the form 'Name:', separated by CR/LF; each
            ' name is looked up by ID in dtProperties, where the IDs were taken from.
            Dim strFIndex As String = ""
            Dim intCount As Integer = 0
            For Each strIndex As String In strMissingIndexes
                If intCount = 0 Then
                    strFIndex = dtProperties.Select("PROPERTYID = '" & strIndex & "'")(0)("PROPERTYNAME").ToString() & ":"
                Else
                    strFIndex = strFIndex & vbCrLf & dtProperties.Select("PROPERTYID = '" & strIndex & "'")(0)("PROPERTYNAME").ToString() & ":"
                End If
                intCount = intCount + 1
            Next

            If strMissingIndexes.Count > 0 Then
                ' The message text A721 is followed by the list of missing property names.
                Dim strMessage As String = MainModule.Message("A721") + vbCrLf + String.Join(vbCrLf, strFIndex)
                XtraMessageBox.Show(Me, strMessage, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Clearing before leaving lets the user correct the grid and press OK again
                ' without duplicate mapping rows.
                dtSourceDestMapping.Clear()
                Exit Sub
            Else
                ' Some rows are unmapped but no required property is missing, so the warning
                ' dialog decides: Cancel discards the mapping and closes the form without changing
                ' any item, any other result continues.
                If intNoOfMandatory > 0 Then
                    Dim wd As New frmChangeProfileWarningdialog
                    If wd.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                        dtSourceDestMapping.Clear()
                        Me.Close()
                        Exit Sub
                    End If
                End If


                objMain.Invoke(objMain.Runtimer, False)

                objProg = New frmProgress(True)


                ' The progress maximum equals the item count and each loop pass increments it by
                ' one, so the bar is full after the last item.
                objProg.pbcFile.Properties.Maximum = dtFileIds.Rows.Count
                blnShowProgresbar = True
                If blnShowProgresbar Then
                    objProg.Owner = objMain
                    objProg.TopMost = True
                    objProg.Show()
                End If
                Dim strSqlQry As String
                For Each dr As DataRow In dtFileIds.Rows

                    objProg.lblMsg.Text = "Processing..."
                    objProg.btnCancel.Update()
                    objProg.lblMsg.Update()

                    ' Destination profile properties with each DEFAULTVALUE as PROPERTYVALUE,
                    ' re-read for every item so values written for the previous item do not carry
                    ' over; the SetMapped functions read this table through their dtprop_param
                    ' default.
                    strSqlQry = "Select UNIQUEVAL, PROFILENAME, PROFILEDESC, PROPERTYNAME, PROPERTYDESC, " & _
                                                      "ISLIVE, 0 As ISMASTER, DATATYPE, " & _
                                                      "DEFAULTVALUE As PROPERTYVALUE, PP.PROFILEID, " & _
                                                      "PR.PROPERTYID, " & _
                                                      "REQUIREDFIELD,PR.PROPERTYFLAG, PR.INHERITED, PR.DYNAMIC_TAGS," & _
                                                      "PR.LOCKED, MI.MASKID, MI.MASKNAME, MI.MASKTYPE, MI.EDITMASK, MI.SAMPLE " & _
                                                      "FROM PROFILE PF INNER JOIN PROFILEPROPERTIES PP " & _
                                                      "On PF.PROFILEID=PP.PROFILEID INNER JOIN PROPERTIES PR " & _
                                                      "On PP.PROPERTYID=PR.PROPERTYID LEFT OUTER JOIN MASK MI " & _
                                                      "On PR.MASKID=MI.MASKID WHERE PF.PROFILEID='" & lkpAutoProfiles.EditValue & "'" & _
                                                      " ORDER BY SEQUENCE"
                    dtdestprofile = objDB.cmdDataTable(strSqlQry)

                    Dim strCurFileId As String = dr("FILEID").ToString

                    ' Only the mapping rows of the current item are taken; CreateMappingDt copies
                    ' the FILEID text unchanged into FileId, so the two match.
                    Dim updtVal As Object = dtSourceDestMapping.Select("FILEID = '" + strCurFileId + "'")
                    Dim strPropertyId As String
                    Dim strPropertyVal As String

                    ' Each mapped row appends its target ID and source value with a ♠ terminator
                    ' in the same order, keeping both lists aligned. Example: P1 = ABC and P2 = 42
                    ' give 'P1♠P2♠' and 'ABC♠42♠'. The value also replaces the default
                    ' PROPERTYVALUE of the target row in dtdestprofile, which needs the target ID
                    ' to exist in the re-read profile.
                    For Each drsrcdest As DataRow In updtVal
                        If drsrcdest.Item("MappedTo").ToString <> "" Then
                            'Appending propertyvalue...
                            strPropertyId = strPropertyId & drsrcdest("MappedTo") & "♠"
                            strPropertyVal = strPropertyVal & drsrcdest("SrcPropertyValue") & "♠"

                            dtdestprofile.Select("PROPERTYID = '" & drsrcdest.Item("MappedTo") & "'")(0)("PROPERTYVALUE") =
                                drsrcdest.Item("SrcPropertyValue")
                        End If
                    Next
                    ' Runs before the old property rows are deleted and reads dtdestprofile and
                    ' dtProfPropMap to rename, describe, annotate or move the item; it also passes
                    ' the ♠ lists to CREATEFOLDERPATH when a folder path is built.
                    UpdateFilfolderDynamicData(strCurFileId, strPropertyId, strPropertyVal)

                    '###########################################
                    'Delete of properties associated with files
                    '###########################################
                    Dim strDeletequery As String
                    ' Items whose last path segment starts with FL, upper-cased with Cl_En, are
                    ' treated as files and all others as folders; the matching property table is
                    ' emptied for the item before UPDATEFILEFOLDERPROPERTY writes the new set.
                    If System.IO.Path.GetFileName(strCurFileId).ToUpper(Cl_En).StartsWith("FL") Then
                        strDeletequery = "DELETE FROM FILEPROPERTIES WHERE FILEID='" & System.IO.Path.GetFileName(strCurFileId) & "'"
                    Else
                        strDeletequery = "DELETE FROM FOLDERPROPERTIES WHERE FOLDERID='" & System.IO.Path.GetFileName(strCurFileId) & "'"
                    End If
                    objDB.cmdExecuteNonQuery(strDeletequery, Nothing, Nothing, Nothing, Nothing)

                    arrParam1 = New ArrayList
                    arrValue1 = New ArrayList

                    ' Names and values are paired by index: the ♠ ID list, the ♠ value list, the
                    ' item ID, the destination profile and the user.
                    arrParam1.Add("PROPERTYID")
                    arrParam1.Add("PROPERTYVALUE")
                    arrParam1.Add("FILEID")
                    arrParam1.Add("PROFILEID")
                    arrParam1.Add("USERID")

                    arrValue1.Add(strPropertyId)
                    arrValue1.Add(strPropertyVal)
                    arrValue1.Add(System.IO.Path.GetFileName(strCurFileId))
                    arrValue1.Add(strProfId)
                    arrValue1.Add(strUserId)

                    objDB.storeProcedureNonQuery("UPDATEFILEFOLDERPROPERTY", arrParam1, arrValue1)

                    arrParam1.Clear()
                    arrValue1.Clear()
                    ' Locals declared inside a VB loop body keep their value between passes unless
                    ' reset, so without these lines the next item's lists would start with this
                    ' item's entries.
                    strPropertyVal = Nothing
                    strPropertyId = Nothing

                    objProg.pbcFile.Increment(1)
                    objProg.pbcFile.Update()
                Next
                objProg.Close()
                objProg.Dispose()
                Me.Close()
            End If

        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
            ' objProg is closed only when it exists and is not yet disposed, since the exception
            ' may come before or after the progress form was created.
            If objProg IsNot Nothing AndAlso Not objProg.IsDisposed Then
                objProg.Close()
                objProg.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies the destination profile's templates to one item. It recomputes name, description and
    ''' notes and collects the changed columns into one UPDATE, and when a base location is mapped
    ''' it resolves or creates the target folder and moves the item there with CUTPASTE. It returns
    ''' early without running the collected UPDATE when a needed rename or move meets a checked-out
    ''' item, when a folder would move under a folder whose name it contains, or when the
    ''' destination does not exist. Nothing happens when dtProfPropMap is empty.
    ''' </summary>
    Private Function UpdateFilfolderDynamicData(strFlId As String, strpropid As String, strpropval As String)
        Try
            Dim strFilenameonly, strfolderpath As String
            Dim strarrpath() As String
            ' GetPath's result is split at '>' and read as the item's folder path at index 0 and
            ' its name at index 1.
            strarrpath = GetPath(strFlId, "N").Split(">")
            strfolderpath = strarrpath(0)
            strFilenameonly = strarrpath(1)
            Dim flnmchangedornot As Boolean = False
            If dtProfPropMap.Rows.Count > 0 Then
                Dim strSQLstrFl As String = ""
                'File or folder
                Dim strpath, strEXT As String
                strpath = strFilenameonly
                strEXT = System.IO.Path.GetExtension(strpath)
                ' Folders get no extension, so SetMappedFileName neither strips one from the old
                ' name nor appends one to the new name.
                If strFlId.StartsWith("FD") Then strEXT = ""
                Dim bolfflnmchangedornot As Boolean = False

                ' The three templates are expanded against dtdestprofile; description and notes
                ' pass through RemoveUnreadablechrs, the name does not.
                Dim stMFD As String = RemoveUnreadablechrs(SetMappedFileDesc(strFilenameonly))
                Dim stMDN As String = RemoveUnreadablechrs(SetMappedDocNotes(strFilenameonly))
                Dim stMFN As String = SetMappedFileName(strFilenameonly, strEXT, Nothing, Nothing)
                ' Rename only when the new name differs ignoring case and extension: 'Report.pdf'
                ' to 'REPORT.pdf' is skipped, 'Report.pdf' to 'Inv-42.pdf' is not. A checked-out
                ' item blocks the whole update for this item.
                If Path.GetFileNameWithoutExtension(stMFN.ToUpper(Cl_En)) <> Path.GetFileNameWithoutExtension(strFilenameonly).ToUpper(Cl_En) Then
                    If IsCheckOut(System.IO.Path.GetFileName(strFlId)) = True Then
                        XtraMessageBox.Show(My.Resources.PP1, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Function
                    Else

                        If strFlId.StartsWith("FL") Then
                            strSQLstrFl = "UPDATE CONTAINER SET FILENAME =N'" & Trim(stMFN.Replace("'", "''")) & "'"
                        Else
                            strSQLstrFl = "UPDATE FOLDERSTRUCTURE SET FOLDERNAME =N'" & Trim(stMFN.Replace("'", "''")) & "'"
                        End If
                        bolfflnmchangedornot = True
                    End If
                End If
                ' The description joins the same UPDATE: it starts the statement when no rename
                ' was queued and is appended with a comma otherwise; the WHERE clause is added at
                ' the end of the method.
                If stMFD <> "" Then
                    If strFlId.StartsWith("FL") Then
                        If strSQLstrFl = "" Then
                            strSQLstrFl = "UPDATE CONTAINER SET FILEDESC =N'" & Trim(stMFD.Replace("'", "''")) & "'"
                        Else
                            strSQLstrFl = strSQLstrFl & ", FILEDESC =N'" & Trim(stMFD.Replace("'", "''")) & "'"
                        End If
                    Else
                        If strSQLstrFl = "" Then
                            strSQLstrFl = "UPDATE FOLDERSTRUCTURE SET FOLDERDESC =N'" & Trim(stMFD.Replace("'", "''")) & "'"
                        Else
                            strSQLstrFl = strSQLstrFl & ", FOLDERDESC =N'" & Trim(stMFD.Replace("'", "''")) & "'"
                        End If
                    End If
                End If

                ' New notes are prefixed with the server date, ' by ', the upper-cased user name,
                ' a colon and a line break, and end with two line breaks. When the item already
                ' has notes the new block is put before them through '+ NOTES', so the latest
                ' entry comes first.
                If stMDN <> "" Then
                    'FLNOTE or FLDESC
                    Dim strnewnotes As String = String.Format("{0} by {1}:{2}", GetServerDate_DocNotes(), strUserName.ToUpper(Cl_En).Replace("'", "''"), vbCrLf)
                    If strFlId.StartsWith("FL") Then

                        Dim strflNotes As String = objDB.cmdExecuteScalar("SELECT NOTES FROM CONTAINER WHERE FILEID='" + Path.GetFileName(strFlId) + "'", False)
                        If strSQLstrFl = "" Then
                            If strflNotes = "" Then
                                strSQLstrFl = "UPDATE CONTAINER SET NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & vbCrLf & "'"
                            Else
                                strSQLstrFl = "UPDATE CONTAINER SET NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & _
                                vbCrLf & "' + NOTES"
                            End If
                        Else
                            If strflNotes = "" Then
                                strSQLstrFl = strSQLstrFl & ", NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & vbCrLf & "'"
                            Else
                                strSQLstrFl = strSQLstrFl & ", NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & _
                                vbCrLf & "' + NOTES"
                            End If
                        End If
                    Else
                        Dim strflNotes As String = objDB.cmdExecuteScalar("SELECT NOTES FROM FOLDERSTRUCTURE WHERE FOLDERID='" + Path.GetFileName(strFlId) + "'", False)
                        If strSQLstrFl = "" Then
                            If strflNotes = "" Then
                                strSQLstrFl = "UPDATE FOLDERSTRUCTURE SET NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & vbCrLf & "'"
                            Else
                                strSQLstrFl = "UPDATE FOLDERSTRUCTURE SET NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & _
                                vbCrLf & "' + NOTES"
                            End If
                        Else
                            If strflNotes = "" Then
                                strSQLstrFl = strSQLstrFl & ", NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & vbCrLf & "'"
                            Else
                                strSQLstrFl = strSQLstrFl & ", NOTES =  N'" & strnewnotes & Trim(stMDN.Replace("'", "''")) & vbCrLf & _
                                vbCrLf & "' + NOTES"
                            End If
                        End If
                    End If

                End If
                ' The base location comes back as 'location,name' or empty when none is mapped;
                ' index 0 and index 1 of a comma split are used as the location and its name.
                Dim strbaseloc_name As String = SetMapped_BaseLocation(strFilenameonly)
                Dim stmapped_base_loc, stmapped_base_loc_NAME As String
                If strbaseloc_name <> "" Then
                    stmapped_base_loc = strbaseloc_name.Split(",")(0)
                    stmapped_base_loc_NAME = strbaseloc_name.Split(",")(1)
                Else
                    stmapped_base_loc = ""
                    stmapped_base_loc_NAME = ""
                End If

                ' Without a base location the item is not moved; name, description and notes are
                ' still written at the end.
                If stmapped_base_loc <> "" Then
                    Dim stMDL As String = SetMapped_DynamicLocation(strFilenameonly)
                    Dim strNEWPARENTFLDRID As String = ""
                    ' With a dynamic location the target is the base name, a backslash and the
                    ' expanded DYNLOC path; GETID_BYNAMEPATH returning empty or -1 means no folder
                    ' has that path, and a checked-out item then stops here.
                    If stMDL <> "" Then
                        Dim strcurrentdocloc As String
                        strcurrentdocloc = strfolderpath
                        If stmapped_base_loc <> "" Then
                            Dim strnew As String = stmapped_base_loc_NAME + "\" + stMDL
                            Dim strnamelocid As String = objDB.cmdExecuteScalar("SELECT  DBO.GETID_BYNAMEPATH('" & strnew.Replace("'", "''") & "')", False).ToString()
                            If strnamelocid = "" Or strnamelocid = "-1" Then
                                If IsCheckOut(System.IO.Path.GetFileName(strFlId)) = True Then
                                    XtraMessageBox.Show(My.Resources.PP1, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Function
                                End If

                            Else
                                Dim strarrnewnamepath() As String
                                strarrnewnamepath = GetPath(strnamelocid, "N").Split(">")
                                ' When the target folder exists and its path differs from the
                                ' item's current parent path, a checked-out item stops the move,
                                ' and a folder whose own name contains the target's name is
                                ' refused with PP5.
                                If strcurrentdocloc.Substring(0, strcurrentdocloc.LastIndexOf("\")) <> strarrnewnamepath(0) Then
                                    If IsCheckOut(System.IO.Path.GetFileName(strFlId)) = True Then
                                        XtraMessageBox.Show(My.Resources.PP1, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Function
                                    ElseIf strFlId.StartsWith("FD") AndAlso InStr(strFilenameonly, strarrnewnamepath(1), CompareMethod.Binary) > 0 Then
                                        XtraMessageBox.Show(My.Resources.PP5, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Function
                                    End If
                                End If

                            End If
                        End If
                        Dim strcvalid() As String
                        ' If GetPath on the base location's last segment reports FALSE, the path
                        ' is built from the BASLOC FORMATNAME plus the dynamic path with a null
                        ' FOLDERID; otherwise the dynamic path is built under the base folder ID.
                        ' Either way the FOLDERPATH passed ends with a backslash.
                        strcvalid = GetPath(System.IO.Path.GetFileName(stmapped_base_loc), "N").Split(">")

                        Dim stblnewfolder As String = ""                                'If newly generated folder is being created.-
                        Dim bln As Boolean = True
                        If strcvalid(0).Contains("FALSE") Then
                            bln = False
                            Dim drowrr() As DataRow =
                            dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                            If drowrr.Count > 0 Then
                                stblnewfolder = drowrr(0)("FORMATNAME").ToString() + "\" + stMDL
                            End If
                        Else
                            stblnewfolder = stMDL
                            bln = True
                        End If

                        ' The six lists are paired by index; FOLDERIDPATH is the only parameter
                        ' with type 2, and after the call the code reads the resulting parent
                        ' folder ID from arrReturn1(0).
                        arrParam1 = New ArrayList
                        arrValue1 = New ArrayList
                        arrType1 = New ArrayList
                        arrReturn1 = New ArrayList
                        arrDbType1 = New ArrayList
                        arrSize1 = New ArrayList
                        arrParam1.Add("FOLDERPATH")
                        arrValue1.Add(stblnewfolder + "\")
                        arrType1.Add(1)
                        arrDbType1.Add(SqlDbType.VarChar)
                        arrSize1.Add(255)

                        If bln = True Then
                            arrParam1.Add("FOLDERID")
                            arrValue1.Add(Path.GetFileName(stmapped_base_loc) + "\")
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(10)
                        Else
                            arrParam1.Add("FOLDERID")
                            arrValue1.Add(DBNull.Value)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(10)
                        End If

                        arrParam1.Add("UID")
                        arrValue1.Add(strUserId)
                        arrType1.Add(1)
                        arrDbType1.Add(SqlDbType.Char)
                        arrSize1.Add(6)

                        arrParam1.Add("FOLDERIDPATH")
                        arrValue1.Add(DBNull.Value)
                        arrType1.Add(2)
                        arrDbType1.Add(SqlDbType.Char)
                        arrSize1.Add(10)


                        'Dynamic properties value save
                        arrParam1.Add("PROPROPERTYIDS")
                        arrValue1.Add(strpropid)
                        arrType1.Add(1)
                        arrDbType1.Add(SqlDbType.VarChar)
                        ' Sizes follow the actual string lengths, so the ♠ lists are passed at
                        ' full length rather than a fixed size.
                        arrSize1.Add(strpropid.Length)
                        arrParam1.Add("PROPROPERTYVALS")
                        arrValue1.Add(strpropval)
                        arrType1.Add(1)
                        arrDbType1.Add(SqlDbType.NVarChar)
                        arrSize1.Add(strpropval.Length)

                        arrParam1.Add("PROFID")
                        arrValue1.Add(lkpAutoProfiles.EditValue.ToString())
                        arrType1.Add(1)
                        arrDbType1.Add(SqlDbType.VarChar)
                        arrSize1.Add(6)
                        objDB.storeProcedureNonQuery("CREATEFOLDERPATH", arrParam1, arrValue1, arrType1, arrReturn1, arrDbType1, arrSize1)

                        strNEWPARENTFLDRID = arrReturn1.Item(0).ToString()
                    Else
                        ' Without a dynamic location the item moves straight into the base folder,
                        ' whose ID is the last segment of the base location.
                        strNEWPARENTFLDRID = System.IO.Path.GetFileName(stmapped_base_loc)
                    End If

                    ' The current parent is the segment just before the item's own: a folder path
                    ' A\B\C gives B.
                    Dim currenthomefldr As String = strfolderpath.Substring(0, strfolderpath.LastIndexOf("\"))
                    If currenthomefldr.Contains("\") Then currenthomefldr = currenthomefldr.Substring(currenthomefldr.LastIndexOf("\") + 1)
                    Dim blnDoc As Char = "1"
                    Dim strDestName As String
                    ' A move is prepared only when the parent differs from the target and is not
                    ' the item itself; the item is queued only if it still exists.
                    If currenthomefldr <> strNEWPARENTFLDRID And currenthomefldr <> System.IO.Path.GetFileName(strFlId) Then
                        Dim strOpr As String = "Cut"
                        Dim objarr As New ArrayList
                        Dim objarrselfld As New ArrayList

                        Dim strFFID As String
                        strFFID = strFlId
                        'Move complete operation on all the Folders and Files
                        If strFFID <> "" Then
                            If IsFileFolderExist(strFFID) = True Then
                                If strOpr = "Cut" Then
                                    objarr.Add(strFlId)
                                End If
                            End If
                        End If

                        Dim strDestId As String
                        Dim strDestPath As String
                        strDestId = strNEWPARENTFLDRID
                        ' Existence of the destination is checked through the last segment of its
                        ' path; a missing destination shows PP2 and stops before any CUTPASTE.
                        ' strDestName, that last segment, is sent as DESTID.
                        strDestPath = GetPath(strDestId, "N").Split(">")(0)
                        If IsFileFolderExist(Path.GetFileNameWithoutExtension(strDestPath)) = False Then
                            XtraMessageBox.Show(My.Resources.PP2, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Function
                        End If

                        If InStr(strDestPath.ToString, "\") <> 0 Then
                            strDestName = strDestPath.ToString.Substring(strDestPath.ToString.LastIndexOf("\") + 1)
                        Else
                            strDestName = strDestPath.ToString
                        End If

                        Dim FolderIdArray As ArrayList = New ArrayList
                        FolderIdArray = objarr
                        ' cutDS supplies the CONTAINER table the queued rows go into; queued
                        ' entries whose GetPath reports False are skipped.
                        dsFile = New DataSet()
                        dsFileDetails = New DataSet()
                        dsFile = cutDS()
                        Dim i As Short
                        For i = 0 To (FolderIdArray.Count - 1)
                            strFFID = FolderIdArray.Item(i).ToString.Substring(FolderIdArray.Item(i).ToString.LastIndexOf("\") + 1)
                            Dim objstrpath As String() = GetPath(strFFID.ToString.Substring(0, 10), "N").Split(">")
                            If objstrpath(0) = "False" Then
                                Continue For
                            Else
                                ' If the target already holds a non-deleted item with the same
                                ' upper-cased name, FILEMAXNAME (third argument 1 for files, 0 for
                                ' folders) returns a replacement name and flnmchangedornot makes
                                ' the final step write it.
                                If strFlId.StartsWith("FL") Then
                                    Dim dsDuplicate = objDB.cmdDataset("SELECT FILEID,FILENAME,FILESIZE,FILECREATEDDATE,CHECKOUTFLG,LINKTO,DOCUMENTTYPE FROM CONTAINER WHERE FOLDERID ='" & strNEWPARENTFLDRID & "' AND FILEDELETEFLAG='N'  AND UPPER(FILENAME) = '" & Replace(stMFN.ToUpper, "'", "''") & "' AND FILEID<>'" & strFlId & "'")
                                    If dsDuplicate.Tables(0).Rows.Count > 0 Then
                                        flnmchangedornot = True
                                        stMFN = objDB.cmdExecuteScalar("Select DBO.FILEMAXNAME('" & Replace(stMFN, "'", "''") & "','" & strNEWPARENTFLDRID & "',1)", False)
                                    End If
                                Else
                                    Dim dsDuplicate = objDB.cmdDataset("SELECT FOLDERID,FOLDERNAME,FOLDERCREATEDATE,CHECKOUTFLG FROM FOLDERSTRUCTURE WHERE FOLDERHEADER ='" & strNEWPARENTFLDRID & "' AND FOLDERDELETEFLAG='N'  AND UPPER(FOLDERNAME) = '" & Replace(stMFN.ToUpper, "'", "''") & "' AND FOLDERID<>'" & strFlId & "'")
                                    If dsDuplicate.Tables(0).Rows.Count > 0 Then
                                        flnmchangedornot = True
                                        stMFN = objDB.cmdExecuteScalar("Select DBO.FILEMAXNAME('" & Replace(stMFN, "'", "''") & "','" & strNEWPARENTFLDRID & "',0)", False)
                                    End If
                                End If
                                Dim dr1 As DataRow
                                Dim strrFFID As DataSet

                                ' Each queued row carries the ID in FFID and the stored name in
                                ' FILENAME, and for files also FILESIZE.
                                If strFFID.StartsWith("FL") Then
                                    strrFFID = objDB.cmdDataset("SELECT FILENAME,FILESIZE FROM CONTAINER WHERE FILEID='" & strFFID & "'")
                                    dr1 = dsFile.Tables("CONTAINER").NewRow()
                                    dr1.Item("FFID") = strFFID
                                    dr1.Item("FILENAME") = strrFFID.Tables(0).Rows(0).Item("FILENAME")
                                    dr1.Item("FILESIZE") = strrFFID.Tables(0).Rows(0).Item("FILESIZE")
                                    dsFile.Tables("CONTAINER").Rows.Add(dr1)
                                ElseIf strFFID.StartsWith("FD") Then
                                    strrFFID = objDB.cmdDataset("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID='" & strFFID & "'")
                                    dr1 = dsFile.Tables("CONTAINER").NewRow()
                                    dr1.Item("FFID") = strFFID
                                    dr1.Item("FILENAME") = strrFFID.Tables(0).Rows(0).Item("FOLDERNAME")
                                    dsFile.Tables("CONTAINER").Rows.Add(dr1)
                                End If
                            End If
                        Next
                    End If

                    ' One CUTPASTE per queued row moves it to strDestName with DUPLICATE and
                    ' CREATEVERSION off, an empty version note and USERPROFILEDECISION 1; the
                    ' lists are cleared after each call so parameters never accumulate.
                    If currenthomefldr <> strNEWPARENTFLDRID Then
                        For i As Integer = 0 To dsFile.Tables("CONTAINER").Rows.Count - 1
                            arrParam1 = New ArrayList
                            arrValue1 = New ArrayList
                            arrType1 = New ArrayList
                            arrReturn1 = New ArrayList
                            arrDbType1 = New ArrayList
                            arrSize1 = New ArrayList
                            arrParam1.Add("FFID")
                            arrValue1.Add(dsFile.Tables("CONTAINER").Rows(i).Item("FFID"))
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(10)

                            arrParam1.Add("DESTID")
                            arrValue1.Add(strDestName)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(10)

                            arrParam1.Add("UID")
                            arrValue1.Add(strUserId)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(6)

                            arrParam1.Add("DUPLICATE")
                            arrValue1.Add(False)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Bit)
                            arrSize1.Add(1)

                            arrParam1.Add("CREATEVERSION")
                            arrValue1.Add(False)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Bit)
                            arrSize1.Add(1)

                            arrParam1.Add("VERSIONNOTE")
                            arrValue1.Add("")
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.NVarChar)
                            arrSize1.Add(255)

                            arrParam1.Add("USERPROFILEDECISION")
                            arrValue1.Add(blnDoc)
                            arrType1.Add(1)
                            arrDbType1.Add(SqlDbType.Char)
                            arrSize1.Add(1)
                            objDB.storeProcedureNonQuery("CUTPASTE", arrParam1, arrValue1, arrType1, arrReturn1, arrDbType1, arrSize1)

                            arrParam1.Clear()
                            arrValue1.Clear()
                            arrType1.Clear()
                            arrReturn1.Clear()
                            arrDbType1.Clear()
                            arrSize1.Clear()

                        Next
                        dsFileDetails.Dispose()
                        dsFile.Dispose()
                    End If

                End If

                ' The collected UPDATE is finished with the accessed date and the item's WHERE
                ' clause and run once. The unique name from FILEMAXNAME is written afterwards, so
                ' it overrides the template name the combined UPDATE set. UpdateRecentAccessed
                ' runs only when the template changed the name.
                If strFlId.StartsWith("FL") Then
                    If strSQLstrFl <> "" Then
                        strSQLstrFl = strSQLstrFl & ", FILEACCESSEDDATE = GETDATE() " & " WHERE FILEID='" & Path.GetFileName(strFlId) & "'"
                        objDB.cmdExecuteNonQuery(strSQLstrFl, Nothing, Nothing, Nothing, Nothing)
                    End If
                    If flnmchangedornot = True Then
                        Dim strFileNameUpdate As String = "UPDATE CONTAINER SET FILENAME=N'" + stMFN.Replace("'", "''") + "' WHERE FILEID='" + Path.GetFileName(strFlId) + "'"
                        objDB.cmdExecuteNonQuery(strFileNameUpdate, Nothing, Nothing, Nothing, Nothing)
                    End If
                    If bolfflnmchangedornot = True Then
                        UpdateRecentAccessed(System.IO.Path.GetFileName(strFlId))
                    End If
                Else
                    If strSQLstrFl <> "" Then
                        strSQLstrFl = strSQLstrFl & ", FOLDERACCESSEDDATE = GETDATE() " & " WHERE FOLDERID='" & Path.GetFileName(strFlId) & "'"
                        objDB.cmdExecuteNonQuery(strSQLstrFl, Nothing, Nothing, Nothing, Nothing)
                    End If
                    If flnmchangedornot = True Then
                        Dim strFolderNameUpdate As String = "UPDATE FOLDERSTRUCTURE SET FOLDERNAME=N'" + stMFN.Replace("'", "''") + "' WHERE FOLDERID='" + Path.GetFileName(strFlId) + "'"
                        objDB.cmdExecuteNonQuery(strFolderNameUpdate, Nothing, Nothing, Nothing, Nothing)
                    End If
                    If bolfflnmchangedornot = True Then
                        UpdateRecentAccessed(System.IO.Path.GetFileName(strFlId))
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Function
    ''' <summary>
    ''' Expands a description template in place through the ByRef str: each PROPERTYID found in the
    ''' text is replaced by that property's value from dtprop_param, then the &lt;&lt;...&gt;&gt;
    ''' tokens by the file name or the current clock. Callers read the result from str; the
    ''' function's own return value is set, to empty, only on error.
    ''' </summary>
    Private Function SetMappedFileDesc(ByRef str As String, ByVal dtprop_param As DataTable, ByVal strflnm As String)
        Try
            For Each row As DataRow In dtprop_param.Rows
                ' USERGROUP values are shown by name: 0 stands for the current user, a UR prefix
                ' is looked up in USERMASTER and GR in GROUPMASTER. A -1 result leaves the ID text
                ' in place, while any other prefix replaces it with empty text.
                If row("DATATYPE").ToString().ToUpper() = "USERGROUP" Then
                    'If value is usergroup value. It has to display name of the particular user
                    Dim strresultvalue As String = ""
                    Dim struservalue As String = row("PROPERTYVALUE").ToString()
                    If struservalue = "0" Then
                        struservalue = strUserId
                    End If
                    If struservalue.StartsWith("UR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & struservalue.Replace("'", "''") & "'", False)
                    ElseIf struservalue.StartsWith("GR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & struservalue.Replace("'", "''") & "'", False)
                    End If
                    If strresultvalue <> "-1" Then

                        str = str.Replace(row("PROPERTYID").ToString(), strresultvalue)
                    End If
                ElseIf row("DATATYPE") <> "Date" Then
                    str = str.Replace(row("PROPERTYID").ToString(), row("PROPERTYVALUE").ToString().Trim())
                Else
                    If Not row("PROPERTYVALUE") Is Nothing Then
                        ' Dates use only the part before the first space, so a stored date-time
                        ' keeps just its date part. 'ID: MMM' is handled before 'ID: MM' because
                        ' the shorter token is a prefix of the longer; the other order would leave
                        ' a stray M. An empty value blanks each token.
                        Dim arr() As String = row("PROPERTYVALUE").ToString.Split(" ")
                        If str.Contains(row("PROPERTYID").ToString & ": DD") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", dt.ToString("dd"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MMM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", dt.ToString("MMM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", dt.ToString("MM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": YYYY") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", dt.ToString("yyyy"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", arr(0))
                            End If
                        End If
                        ' Whatever remains, 'ID: Date' or the bare ID, becomes the raw date text.
                        If str.Contains(row("PROPERTYID").ToString & ": Date") Then
                            str = str.Replace(row("PROPERTYID").ToString() & ": Date", arr(0))
                        Else
                            str = str.Replace(row("PROPERTYID").ToString(), arr(0))
                        End If


                    End If
                End If

            Next
            ' Built-in tokens come from the file name or the current local time, not from property
            ' values. Matching is case-sensitive, so <<MM>> is the month and <<mm>> the minutes,
            ' <<HH>> 24-hour and <<hh>> 12-hour.
            If str.Contains("<<FILENAME>>") Then
                str = str.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(strflnm))
            End If
            If str.Contains("DDMMYYYY") Then
                str = str.Replace("<<DDMMYYYY>>", Now().ToString("ddMMyyyy"))
            End If

            If str.Contains("MMDDYYYY") Then
                str = str.Replace("<<MMDDYYYY>>", Now().ToString("MMddyyyy"))
            End If

            If str.Contains("<<YYYYMMDD>>") Then
                str = str.Replace("<<YYYYMMDD>>", Now().ToString("yyyyMMdd"))
            End If

            If str.Contains("<<DD>>") Then
                str = str.Replace("<<DD>>", Now().ToString("dd"))
            End If

            If str.Contains("<<DDD>>") Then
                str = str.Replace("<<DDD>>", Now().ToString("ddd"))
            End If

            If str.Contains("<<MM>>") Then
                str = str.Replace("<<MM>>", Now().ToString("MM"))
            End If

            If str.Contains("<<MMM>>") Then
                str = str.Replace("<<MMM>>", Now().ToString("MMM"))
            End If

            If str.Contains("<<YY>>") Then
                str = str.Replace("<<YY>>", Now().ToString("yy"))
            End If

            If str.Contains("<<YYYY>>") Then
                str = str.Replace("<<YYYY>>", Now().ToString("yyyy"))
            End If

            If str.Contains("<<HHmmss>>") Then
                str = str.Replace("<<HHmmss>>", Now().ToString("HHmmss"))
            End If

            If str.Contains("<<hhmmsstt>>") Then
                str = str.Replace("<<hhmmsstt>>", Now().ToString("hhmmsstt"))
            End If

            If str.Contains("<<tt>>") Then
                str = str.Replace("<<tt>>", Now().ToString("tt"))
            End If

            If str.Contains("<<hh>>") Then
                str = str.Replace("<<hh>>", Now().ToString("hh"))
            End If

            If str.Contains("<<mm>>") Then
                str = str.Replace("<<mm>>", Now().ToString("mm"))
            End If

            If str.Contains("<<ss>>") Then
                str = str.Replace("<<ss>>", Now().ToString("ss"))
            End If

            If str.Contains("<<HH>>") Then
                str = str.Replace("<<HH>>", Now().ToString("HH"))
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the expanded FLDESC template for the item, or empty when the profile has none or
    ''' dtProfPropMap belongs to another profile than strProfId. stfilename, when given, replaces
    ''' docid as the source of &lt;&lt;FILENAME&gt;&gt;; without dtprop_param the values come from
    ''' dtdestprofile.
    ''' </summary>
    Public Function SetMappedFileDesc(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Try

            Dim strFLDESC As String = ""
            Dim stfile As String
            If stfilename = "" Then
                stfile = docid
            Else
                stfile = stfilename
            End If

            If dtprop_param Is Nothing Then dtprop_param = dtdestprofile
            If dtProfPropMap.Rows.Count > 0 Then
                If dtProfPropMap.Rows(0).Item("PROFILEID") = strProfId Then

                    Dim drowFLDESC() As DataRow = dtProfPropMap.Select("MAPPEDTO='FLDESC'")
                    'File or folder
                    If drowFLDESC.Count > 0 Then

                        strFLDESC = drowFLDESC(0)("FORMAT").ToString()
                        ' The arguments match the ByRef overload, which rewrites strFLDESC in
                        ' place.
                        SetMappedFileDesc(strFLDESC, dtprop_param, stfile)
                    End If
                End If
            End If
            Return strFLDESC
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Same expansion as the description overload, applied to the note template; on error str keeps
    ''' whatever was replaced up to that point.
    ''' </summary>
    Private Function SetMappedDocNotes(ByRef str As String, ByVal dtprop_param As DataTable, ByVal strflnm As String)
        Try
            For Each row As DataRow In dtprop_param.Rows
                If row("DATATYPE").ToString().ToUpper() = "USERGROUP" Then
                    'If value is usergroup value. It has to display name of the particular user
                    Dim strresultvalue As String = ""
                    Dim struservalue As String = row("PROPERTYVALUE").ToString()
                    If struservalue = "0" Then
                        struservalue = strUserId
                    End If
                    If struservalue.StartsWith("UR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & struservalue.Replace("'", "''") & "'", False)
                    ElseIf struservalue.StartsWith("GR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & struservalue.Replace("'", "''") & "'", False)
                    End If
                    If strresultvalue <> "-1" Then

                        str = str.Replace(row("PROPERTYID").ToString(), strresultvalue)
                    End If
                ElseIf row("DATATYPE") <> "Date" Then
                    str = str.Replace(row("PROPERTYID").ToString(), row("PROPERTYVALUE").ToString().Trim())
                Else
                    If Not row("PROPERTYVALUE") Is Nothing Then
                        Dim arr() As String = row("PROPERTYVALUE").ToString.Split(" ")
                        If str.Contains(row("PROPERTYID").ToString & ": DD") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", dt.ToString("dd"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MMM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", dt.ToString("MMM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", dt.ToString("MM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": YYYY") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", dt.ToString("yyyy"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": Date") Then
                            str = str.Replace(row("PROPERTYID").ToString() & ": Date", arr(0))
                        Else
                            str = str.Replace(row("PROPERTYID").ToString(), arr(0))
                        End If


                    End If
                End If

            Next
            If str.Contains("<<FILENAME>>") Then
                str = str.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(strflnm))
            End If
            If str.Contains("DDMMYYYY") Then
                str = str.Replace("<<DDMMYYYY>>", Now().ToString("ddMMyyyy"))
            End If

            If str.Contains("MMDDYYYY") Then
                str = str.Replace("<<MMDDYYYY>>", Now().ToString("MMddyyyy"))
            End If

            If str.Contains("<<YYYYMMDD>>") Then
                str = str.Replace("<<YYYYMMDD>>", Now().ToString("yyyyMMdd"))
            End If

            If str.Contains("<<DD>>") Then
                str = str.Replace("<<DD>>", Now().ToString("dd"))
            End If

            If str.Contains("<<DDD>>") Then
                str = str.Replace("<<DDD>>", Now().ToString("ddd"))
            End If

            If str.Contains("<<MM>>") Then
                str = str.Replace("<<MM>>", Now().ToString("MM"))
            End If

            If str.Contains("<<MMM>>") Then
                str = str.Replace("<<MMM>>", Now().ToString("MMM"))
            End If

            If str.Contains("<<YY>>") Then
                str = str.Replace("<<YY>>", Now().ToString("yy"))
            End If

            If str.Contains("<<YYYY>>") Then
                str = str.Replace("<<YYYY>>", Now().ToString("yyyy"))
            End If

            If str.Contains("<<HHmmss>>") Then
                str = str.Replace("<<HHmmss>>", Now().ToString("HHmmss"))
            End If

            If str.Contains("<<hhmmsstt>>") Then
                str = str.Replace("<<hhmmsstt>>", Now().ToString("hhmmsstt"))
            End If

            If str.Contains("<<tt>>") Then
                str = str.Replace("<<tt>>", Now().ToString("tt"))
            End If

            If str.Contains("<<hh>>") Then
                str = str.Replace("<<hh>>", Now().ToString("hh"))
            End If

            If str.Contains("<<mm>>") Then
                str = str.Replace("<<mm>>", Now().ToString("mm"))
            End If

            If str.Contains("<<ss>>") Then
                str = str.Replace("<<ss>>", Now().ToString("ss"))
            End If

            If str.Contains("<<HH>>") Then
                str = str.Replace("<<HH>>", Now().ToString("HH"))
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Same expansion for the file-name template; on error str is set to empty, which makes
    ''' SetMappedFileName fall back to the current name.
    ''' </summary>
    Private Function ApplyMappedFileName(ByRef str As String, ByVal dtprop_param As DataTable, ByVal strflnm As String)
        Try

            For Each row As DataRow In dtprop_param.Rows
                If row("DATATYPE").ToString().ToUpper() = "USERGROUP" Then
                    'If value is usergroup value. It has to display name of the particular user
                    Dim strresultvalue As String = ""
                    Dim struservalue As String = row("PROPERTYVALUE").ToString()
                    If struservalue = "0" Then
                        struservalue = strUserId
                    End If
                    If struservalue.StartsWith("UR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & struservalue.Replace("'", "''") & "'", False)
                    ElseIf struservalue.StartsWith("GR") Then
                        strresultvalue = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & struservalue.Replace("'", "''") & "'", False)
                    End If
                    If strresultvalue <> "-1" Then

                        str = str.Replace(row("PROPERTYID").ToString(), strresultvalue)
                    End If
                ElseIf row("DATATYPE") <> "Date" Then
                    str = str.Replace(row("PROPERTYID").ToString(), row("PROPERTYVALUE").ToString().Trim())
                Else
                    If Not row("PROPERTYVALUE") Is Nothing Then
                        Dim arr() As String = row("PROPERTYVALUE").ToString.Split(" ")
                        If str.Contains(row("PROPERTYID").ToString & ": DD") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", dt.ToString("dd"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": DD", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MMM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", dt.ToString("MMM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MMM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": MM") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", dt.ToString("MM"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": MM", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": YYYY") Then
                            If arr(0) <> "" Then
                                Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", dt.ToString("yyyy"))
                            Else
                                str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", arr(0))
                            End If
                        End If
                        If str.Contains(row("PROPERTYID").ToString & ": Date") Then
                            str = str.Replace(row("PROPERTYID").ToString() & ": Date", arr(0))
                        Else
                            str = str.Replace(row("PROPERTYID").ToString(), arr(0))
                        End If


                    End If
                End If

            Next
            If str.Contains("<<FILENAME>>") Then
                str = str.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(strflnm))
            End If
            If str.Contains("DDMMYYYY") Then
                str = str.Replace("<<DDMMYYYY>>", Now().ToString("ddMMyyyy"))
            End If

            If str.Contains("MMDDYYYY") Then
                str = str.Replace("<<MMDDYYYY>>", Now().ToString("MMddyyyy"))
            End If

            If str.Contains("<<YYYYMMDD>>") Then
                str = str.Replace("<<YYYYMMDD>>", Now().ToString("yyyyMMdd"))
            End If

            If str.Contains("<<DD>>") Then
                str = str.Replace("<<DD>>", Now().ToString("dd"))
            End If

            If str.Contains("<<DDD>>") Then
                str = str.Replace("<<DDD>>", Now().ToString("ddd"))
            End If

            If str.Contains("<<MM>>") Then
                str = str.Replace("<<MM>>", Now().ToString("MM"))
            End If

            If str.Contains("<<MMM>>") Then
                str = str.Replace("<<MMM>>", Now().ToString("MMM"))
            End If

            If str.Contains("<<YY>>") Then
                str = str.Replace("<<YY>>", Now().ToString("yy"))
            End If

            If str.Contains("<<YYYY>>") Then
                str = str.Replace("<<YYYY>>", Now().ToString("yyyy"))
            End If

            If str.Contains("<<HHmmss>>") Then
                str = str.Replace("<<HHmmss>>", Now().ToString("HHmmss"))
            End If

            If str.Contains("<<hhmmsstt>>") Then
                str = str.Replace("<<hhmmsstt>>", Now().ToString("hhmmsstt"))
            End If

            If str.Contains("<<tt>>") Then
                str = str.Replace("<<tt>>", Now().ToString("tt"))
            End If

            If str.Contains("<<hh>>") Then
                str = str.Replace("<<hh>>", Now().ToString("hh"))
            End If

            If str.Contains("<<mm>>") Then
                str = str.Replace("<<mm>>", Now().ToString("mm"))
            End If

            If str.Contains("<<ss>>") Then
                str = str.Replace("<<ss>>", Now().ToString("ss"))
            End If

            If str.Contains("<<HH>>") Then
                str = str.Replace("<<HH>>", Now().ToString("HH"))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            str = ""
        End Try


    End Function
    ''' <summary>
    ''' Returns the expanded FLNOTE template, or empty when none is mapped or dtProfPropMap belongs
    ''' to another profile than strProfId; argument defaults work as in SetMappedFileDesc.
    ''' </summary>
    Public Function SetMappedDocNotes(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Try
            Dim strNOTES As String = ""
            Dim stfile As String
            If stfilename = "" Then
                stfile = docid
            Else
                stfile = stfilename
            End If
            If dtprop_param Is Nothing Then dtprop_param = dtdestprofile

            If dtProfPropMap.Rows.Count > 0 Then
                If dtProfPropMap.Rows(0).Item("PROFILEID") = strProfId Then
                    Dim drowFLNOTE() As DataRow = dtProfPropMap.Select("MAPPEDTO='FLNOTE'")
                    'File or folder
                    If drowFLNOTE.Count > 0 Then

                        strNOTES = drowFLNOTE(0)("FORMAT").ToString()
                        SetMappedDocNotes(strNOTES, dtprop_param, stfile)
                    End If
                End If
            End If
            Return strNOTES
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Builds the new name: expands FLNAME, strips invalid file-name characters, falls back to the
    ''' existing name without extension when nothing is left, and appends EXT on success. Example
    ''' with docid 'report.pdf', EXT '.pdf' and no template: the fallback gives 'report' and the
    ''' result is 'report.pdf'; a template yielding 'Inv-42' returns 'Inv-42.pdf'. Templates
    ''' therefore should not contain the extension.
    ''' </summary>
    Public Function SetMappedFileName(ByVal docid As String, ByVal EXT As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Try
            Dim strFLNAME As String = ""
            Dim stfile As String
            If stfilename = "" Then
                stfile = docid
            Else
                stfile = stfilename
            End If
            If dtprop_param Is Nothing Then dtprop_param = dtdestprofile

            If dtProfPropMap.Rows.Count > 0 Then
                If dtProfPropMap.Rows(0).Item("PROFILEID") = strProfId Then
                    Dim drowFLNAME() As DataRow = dtProfPropMap.Select("MAPPEDTO='FLNAME'")
                    If drowFLNAME.Count > 0 Then
                        strFLNAME = drowFLNAME(0)("FORMAT").ToString()
                        ApplyMappedFileName(strFLNAME, dtprop_param, stfile)
                    End If
                End If
            End If
            Dim invails_arr() As Char = Path.GetInvalidFileNameChars()


            For Each invl As Char In invails_arr
                strFLNAME = strFLNAME.Replace(invl, "")
            Next

            If strFLNAME = "" Then

                If EXT <> "" Then
                    ' A stfilename passed as Nothing counts as empty in VB's = comparison, so the
                    ' docid branch runs, as it does for UpdateFilfolderDynamicData's call.
                    If Not stfilename Is Nothing AndAlso stfilename.EndsWith(EXT) Then
                        strFLNAME = Path.GetFileName(stfilename.Remove(stfilename.Length - EXT.Length, EXT.Length))
                    ElseIf stfilename = "" Then
                        If docid.EndsWith(EXT) Then
                            strFLNAME = Path.GetFileName(docid.Remove(docid.Length - EXT.Length, EXT.Length))
                        Else

                            strFLNAME = Path.GetFileName(docid)
                        End If
                    Else
                        strFLNAME = Path.GetFileName(stfilename)
                    End If

                ElseIf EXT = "" Then
                    If stfilename = "" Then
                        strFLNAME = Path.GetFileName(docid)
                    Else
                        strFLNAME = Path.GetFileName(stfilename)
                    End If
                End If
            End If
            Dim invail_arr() As Char = Path.GetInvalidFileNameChars()
            For Each invl As Char In invail_arr
                strFLNAME = strFLNAME.Replace(invl, "")
            Next
            Return strFLNAME & EXT
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns 'location,name' for the BASLOC mapping. FORMAT is resolved through GetPath, using
    ''' only its last segment when it holds a path; if GetPath reports FALSE, FORMAT and FORMATNAME
    ''' are returned as they are, otherwise the GetPath result with '&gt;' turned into commas. Empty
    ''' when no base location is mapped or the map belongs to another profile.
    ''' </summary>
    Public Function SetMapped_BaseLocation(ByVal docid As String) As String
        Try
            Dim strbaseloc_name As String = ""

            If dtProfPropMap.Rows.Count > 0 Then
                If dtProfPropMap.Rows(0).Item("PROFILEID") = strProfId Then
                    Dim drowBASLOC() As DataRow = dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                    If drowBASLOC.Count > 0 Then

                        Dim strcheckstr As String = ""
                        If drowBASLOC(0)("FORMAT").ToString().Contains("\") Then
                            strcheckstr = GetPath(System.IO.Path.GetFileName(drowBASLOC(0)("FORMAT").ToString()), "N")
                        Else
                            strcheckstr = GetPath(drowBASLOC(0)("FORMAT").ToString(), "N")
                        End If
                        If strcheckstr.Contains("FALSE") Then
                            strbaseloc_name = drowBASLOC(0)("FORMAT").ToString & "," & drowBASLOC(0)("FORMATNAME").ToString
                        Else
                            strbaseloc_name = strcheckstr.Replace(">", ",")
                        End If
                    End If

                End If
            End If
            Return strbaseloc_name
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Expands the dynamic-location template in place like the description overload, except that
    ''' each substituted value first passes through SanitizeFolderName, so values cannot add path
    ''' separators; separators written in the template itself remain in the resulting path.
    ''' </summary>
    Private Function SetMapped_DynamicLocation(ByRef str As String, ByVal drarr() As DataRow, ByVal strflnm As String)
        Try
            If drarr.Count > 0 Then

                For Each row As DataRow In drarr
                    If row("DATATYPE").ToString().ToUpper() = "USERGROUP" Then
                        Dim strresultvalue As String = ""
                        Dim struservalue As String = row("PROPERTYVALUE").ToString()
                        If struservalue = "0" Then
                            struservalue = strUserId
                        End If
                        If struservalue.StartsWith("UR") Then
                            strresultvalue = objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='" & struservalue.Replace("'", "''") & "'", False)
                        ElseIf struservalue.StartsWith("GR") Then
                            strresultvalue = objDB.cmdExecuteScalar("SELECT GROUPNAME FROM GROUPMASTER WHERE GROUPID='" & struservalue.Replace("'", "''") & "'", False)
                        End If
                        If strresultvalue <> "-1" Then
                            SanitizeFolderName(strresultvalue)
                            str = str.Replace(row("PROPERTYID").ToString(), strresultvalue.Trim())
                        End If
                    ElseIf row("DATATYPE") <> "Date" Then
                        Dim strresultvalue As String = row("PROPERTYVALUE").ToString().Trim()
                        If strresultvalue <> "" Then SanitizeFolderName(strresultvalue)
                        str = str.Replace(row("PROPERTYID").ToString(), strresultvalue)
                    Else
                        If Not row("PROPERTYVALUE") Is Nothing Then
                            Dim arr() As String = row("PROPERTYVALUE").ToString.Split(" ")
                            If str.Contains(row("PROPERTYID").ToString & ": DD") Then
                                If arr(0) <> "" Then
                                    Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                    str = str.Replace(row("PROPERTYID").ToString() & ": DD", dt.ToString("dd"))
                                Else
                                    Dim strarrval As String = arr(0).Trim()
                                    SanitizeFolderName(strarrval)
                                    str = str.Replace(row("PROPERTYID").ToString() & ": DD", strarrval.Trim())
                                End If
                            End If
                            If str.Contains(row("PROPERTYID").ToString & ": MMM") Then
                                If arr(0) <> "" Then
                                    Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                    str = str.Replace(row("PROPERTYID").ToString() & ": MMM", dt.ToString("MMM"))
                                Else
                                    Dim strarrval As String = arr(0).Trim()
                                    SanitizeFolderName(strarrval)
                                    str = str.Replace(row("PROPERTYID").ToString() & ": MMM", strarrval.Trim())
                                End If
                            End If
                            If str.Contains(row("PROPERTYID").ToString & ": MM") Then
                                If arr(0) <> "" Then
                                    Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                    str = str.Replace(row("PROPERTYID").ToString() & ": MM", dt.ToString("MM"))
                                Else
                                    Dim strarrval As String = arr(0).Trim()
                                    SanitizeFolderName(strarrval)
                                    str = str.Replace(row("PROPERTYID").ToString() & ": MM", strarrval.Trim())
                                End If
                            End If
                            If str.Contains(row("PROPERTYID").ToString & ": YYYY") Then
                                If arr(0) <> "" Then
                                    Dim dt As DateTime = Convert.ToDateTime(arr(0))
                                    str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", dt.ToString("yyyy"))
                                Else
                                    Dim strarrval As String = arr(0).Trim()
                                    SanitizeFolderName(strarrval)
                                    str = str.Replace(row("PROPERTYID").ToString() & ": YYYY", strarrval.Trim())
                                End If
                            End If
                            If str.Contains(row("PROPERTYID").ToString & ": Date") Then
                                Dim strarrval As String = arr(0).Trim()
                                SanitizeFolderName(strarrval)
                                str = str.Replace(row("PROPERTYID").ToString() & ": Date", strarrval.Trim())
                            Else
                                Dim strarrval As String = arr(0).Trim()
                                SanitizeFolderName(strarrval)
                                str = str.Replace(row("PROPERTYID").ToString(), strarrval.Trim())
                            End If


                        End If
                    End If
                Next
            End If
            If str.Contains("<<FILENAME>>") Then
                str = str.Replace("<<FILENAME>>", Path.GetFileNameWithoutExtension(strflnm))
            End If
            If str.Contains("DDMMYYYY") Then
                str = str.Replace("<<DDMMYYYY>>", Now().ToString("ddMMyyyy"))
            End If

            If str.Contains("MMDDYYYY") Then
                str = str.Replace("<<MMDDYYYY>>", Now().ToString("MMddyyyy"))
            End If

            If str.Contains("<<YYYYMMDD>>") Then
                str = str.Replace("<<YYYYMMDD>>", Now().ToString("yyyyMMdd"))
            End If

            If str.Contains("<<DD>>") Then
                str = str.Replace("<<DD>>", Now().ToString("dd"))
            End If

            If str.Contains("<<DDD>>") Then
                str = str.Replace("<<DDD>>", Now().ToString("ddd"))
            End If

            If str.Contains("<<MM>>") Then
                str = str.Replace("<<MM>>", Now().ToString("MM"))
            End If

            If str.Contains("<<MMM>>") Then
                str = str.Replace("<<MMM>>", Now().ToString("MMM"))
            End If

            If str.Contains("<<YY>>") Then
                str = str.Replace("<<YY>>", Now().ToString("yy"))
            End If

            If str.Contains("<<YYYY>>") Then
                str = str.Replace("<<YYYY>>", Now().ToString("yyyy"))
            End If

            If str.Contains("<<HHmmss>>") Then
                str = str.Replace("<<HHmmss>>", Now().ToString("HHmmss"))
            End If

            If str.Contains("<<hhmmsstt>>") Then
                str = str.Replace("<<hhmmsstt>>", Now().ToString("hhmmsstt"))
            End If

            If str.Contains("<<tt>>") Then
                str = str.Replace("<<tt>>", Now().ToString("tt"))
            End If

            If str.Contains("<<hh>>") Then
                str = str.Replace("<<hh>>", Now().ToString("hh"))
            End If

            If str.Contains("<<mm>>") Then
                str = str.Replace("<<mm>>", Now().ToString("mm"))
            End If

            If str.Contains("<<ss>>") Then
                str = str.Replace("<<ss>>", Now().ToString("ss"))
            End If

            If str.Contains("<<HH>>") Then
                str = str.Replace("<<HH>>", Now().ToString("HH"))
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' Removes invalid path and file-name characters from strval in place and passes it to
    ''' Checkstring with the separator set shown; an empty value is left alone.
    ''' </summary>
    Private Function SanitizeFolderName(ByRef strval As String)
        Try
            If strval <> "" Then
                Dim invail_arr() As Char = Path.GetInvalidPathChars()
                For Each inF As Char In invail_arr
                    strval = strval.Replace(inF, "")
                Next
                Dim invails_arr() As Char = Path.GetInvalidFileNameChars()
                For Each invl As Char In invails_arr
                    strval = strval.Replace(invl, "")
                Next

                Checkstring(strval, "/\:*?|<>""")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the DYNLOC template expanded against all rows of dtprop_param, dtdestprofile by
    ''' default, or empty when no dynamic location is mapped.
    ''' </summary>
    Public Function SetMapped_DynamicLocation(ByVal docid As String, Optional ByVal stfilename As String = "", Optional ByVal dtprop_param As DataTable = Nothing) As String
        Try
            Dim strreturn As String = ""
            Dim stfile As String
            If stfilename = "" Then
                stfile = docid
            Else
                stfile = stfilename
            End If
            If dtprop_param Is Nothing Then dtprop_param = dtdestprofile
            If dtProfPropMap.Rows.Count > 0 Then
                Dim drowdp() As DataRow = dtProfPropMap.Select("MAPPEDTO='DYNLOC'")
                'File or folder
                If drowdp.Count > 0 Then
                    strreturn = drowdp(0)("FORMAT").ToString()
                    Dim drprFiltered() As DataRow = dtprop_param.Select()
                    SetMapped_DynamicLocation(strreturn, drprFiltered, stfile)
                End If
            End If

            Return strreturn
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' For each item, reads its current property values with GETALL and adds one mapping row per
    ''' grid row, pairing grid row i with source row i. This relies on GETALL returning each item's
    ''' indexes in the same order and count as for the item shown in Load; fewer rows make
    ''' Rows(rowindex) throw. The return value is the unmapped-row count summed over all items.
    ''' </summary>
    Private Function CreateMappingDt() As Integer
        Try
            Dim nomandatoryfieldcount As Integer = 0
            For Each fileid As DataRow In dtFileIds.Rows
                Dim arr1 As ArrayList, arr2 As ArrayList

                arr1 = New ArrayList
                arr2 = New ArrayList
                arr1.Add("INTID")
                arr2.Add(3)
                arr1.Add("FID")
                arr2.Add(fileid("FILEID"))
                arr1.Add("UID")
                arr2.Add(strUserId)
                dtsrcprofile = objDB.storeProcedureDataTable("GETALL", arr1, arr2, Nothing)
                arr1.Clear()
                arr2.Clear()
                arr1 = Nothing
                arr2 = Nothing
                For rowindex As Integer = 0 To gvMappingProfile.DataRowCount - 1
                    Dim dr As DataRow
                    dr = dtSourceDestMapping.NewRow()
                    dr.Item("FileId") = fileid("FILEID").ToString
                    dr.Item("SrcProfileID") = gvMappingProfile.GetRowCellValue(rowindex, "SourceProfileID")
                    dr.Item("SrcPropertyID") = gvMappingProfile.GetRowCellValue(rowindex, "SourcePropertyID")
                    dr.Item("SrcPropertyName") = gvMappingProfile.GetRowCellValue(rowindex, "SourcePropertyName")
                    dr.Item("SrcPropertyValue") = dtsrcprofile.Rows(rowindex).Item("PROPERTYVALUE")
                    dr.Item("DestProfileID") = lkpAutoProfiles.EditValue
                    ' An empty or null destination cell counts as unmapped; its MappedTo is stored
                    ' empty or null, and btnOK skips such rows when building the ♠ lists.
                    If gvMappingProfile.GetRowCellValue(rowindex, "DestinationPropertyName").ToString() = "" Or IsDBNull(gvMappingProfile.GetRowCellValue(rowindex, "DestinationPropertyName")) Then
                        nomandatoryfieldcount = nomandatoryfieldcount + 1
                    End If
                    dr.Item("MappedTo") = gvMappingProfile.GetRowCellValue(rowindex, "DestinationPropertyName")
                    dr.Item("DestPropertyName") = gvMappingProfile.GetRowCellDisplayText(rowindex, "DestinationPropertyName")
                    dtSourceDestMapping.Rows.Add(dr)
                Next
            Next
            Return nomandatoryfieldcount
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
            ' Partial rows are discarded and the exception rethrown, so btnOK's Catch stops the
            ' operation before any item is changed.
            dtSourceDestMapping.Clear()
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Escape closes the form from any focused control; the key is still passed on to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData = System.Windows.Forms.Keys.Escape) Then
            Me.Close()
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
