Imports System.IO
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class ProfileProperty

    ' The columns the profile query gives the grid, besides KEY, ADD and MINUS added here.
    Private Const PROFILE_QUERY As String =
        "SELECT PP.UNIQUEVAL, PF.PROFILENAME, PF.PROFILEDESC, PR.PROPERTYNAME, PR.PROPERTYDESC, " &
        "PF.ISLIVE, PR.DATATYPE, PP.DEFAULTVALUE AS PROPERTYVALUE, '' AS PROPERTYVALUEFORINHERIT, " &
        "PP.PROFILEID, PR.PROPERTYID, PP.REQUIREDFIELD, PR.PROPERTYFLAG, PR.INHERITED, " &
        "PR.DYNAMIC_TAGS, PR.LOCKED, MI.MASKID, MI.MASKNAME, MI.MASKTYPE, MI.EDITMASK, MI.SAMPLE " &
        "FROM PROFILE PF INNER JOIN PROFILEPROPERTIES PP ON PF.PROFILEID=PP.PROFILEID " &
        "INNER JOIN PROPERTIES PR ON PP.PROPERTYID=PR.PROPERTYID " &
        "LEFT OUTER JOIN MASK MI ON PR.MASKID=MI.MASKID " &
        "WHERE PF.PROFILEID=@PROFILEID ORDER BY PP.SEQUENCE"

    Private Shared ReadOnly HiddenColumns() As String = {"UNIQUEVAL", "PROFILENAME", "PROFILEDESC", "PROPERTYDESC", "ISLIVE", "DATATYPE",
        "PROPERTYVALUEFORINHERIT", "PROFILEID", "PROPERTYID", "PROPERTYFLAG", "INHERITED", "DYNAMIC_TAGS", "LOCKED", "MASKID",
        "MASKNAME", "MASKTYPE", "EDITMASK", "SAMPLE", "KEY"}

#Region " Lookup "

    ''' <summary>
    ''' Points the control at a user and a connection string and empties the profile lookup (the
    ''' values kept for lookup properties too when ClearDSLKP is set).
    ''' </summary>
    Public Sub clear_lkpProfile(ByVal strUserId As String, ByVal constr As String)
        Try
            Me.strUserID = strUserId
            ConString = constr
            blnLoading = True
            lkpProfile.EditValue = Nothing
            lkpProfile.Properties.DataSource = Nothing
            lkpProfile.Properties.Columns.Clear()
            If ClearDSLKP Then dslkp.Tables.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            blnLoading = False
        End Try
    End Sub

    ''' <summary>No profile's mappings: the columns of PROFILEPROPMAPPING the hosts select on, without rows.</summary>
    Private Shared Function NoMappings() As DataTable
        Dim dt As New DataTable
        For Each strCol As String In {"PROFILEID", "MAPPEDTO", "FORMAT", "MAPID", "LOCKED", "FORMATNAME"}
            dt.Columns.Add(strCol)
        Next
        Return dt
    End Function

    ''' <summary>Empties the property grid (dtProp keeps its columns, no rows) and the chosen profile's mappings.</summary>
    Public Sub clear_PropGrid()
        Try
            dtProp = New DataTable
            gdProfile.DataSource = Nothing
            dtProfPropMap = NoMappings()
            dtExt_prop = New DataTable
            blnIsLive_Profile = False
            dtProp = DB.Table(PROFILE_QUERY, "@PROFILEID", "")
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the profile lookup for an object and the grid. With blnpropval, strfid is a file or
    ''' folder whose own profile and values are shown; otherwise strfid is the folder documents go
    ''' into, its profiles are offered and (unless blninternal) its default profile is shown with
    ''' its default values. Only the last segment of a path is used as the id. Auto-filing with no
    ''' folder offers the profiles that file by location and chooses one.
    ''' </summary>
    Public Sub GetLookupData(ByVal strfid As String, Optional ByVal blnpropval As Boolean = False, Optional ByVal blninternal As Boolean = False)
        Try
            Dim blnByLocation As Boolean = String.IsNullOrWhiteSpace(strfid) AndAlso Not blnpropval AndAlso DynamicFillingMode = FillingMode.AutoFillMode
            If Not blnByLocation AndAlso (strfid Is Nothing OrElse strfid.Trim = "") Then Exit Sub
            strFlFldrId = Path.GetFileName(If(strfid, "").Trim.TrimEnd("\"c))
            blnFillpropVal = blnpropval

            Dim dtLookup As DataTable
            Dim strProfId As String = ""
            If blnpropval Then
                strProfId = ObjectProfile(strFlFldrId)
                dtLookup = AllProfiles()
            Else
                dtLookup = If(blnByLocation, LocationProfiles(), FolderProfiles(strFlFldrId))
            End If
            BindProfiles(dtLookup)

            If blnpropval Then
                SelectProfile(strProfId)
                If strProfId <> "" Then FillObjectValues(strFlFldrId)
            ElseIf Not blninternal Then
                strProfId = ""
                If Not String.IsNullOrEmpty(Default_ProfileID) AndAlso dtLookup.Select("PROFILEID='" & Default_ProfileID.Replace("'", "''") & "'").Length > 0 Then
                    strProfId = Default_ProfileID
                Else
                    Dim rows() As DataRow = dtLookup.Select("DEFAULTPROFILE='True'")
                    If rows.Length > 0 Then strProfId = rows(0)("PROFILEID").ToString
                End If
                If strProfId = "" AndAlso blnByLocation AndAlso dtLookup.Rows.Count > 0 Then strProfId = dtLookup.DefaultView(0)("PROFILEID").ToString
                If strProfId <> "" Then
                    SelectProfile(strProfId)
                Else
                    SelectProfile("")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The profile a file (CONTAINER) or folder (FOLDERSTRUCTURE) carries, "" when none.</summary>
    Private Function ObjectProfile(ByVal strId As String) As String
        Dim value As Object
        If strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
            value = DB.Value("SELECT PROFID FROM FOLDERSTRUCTURE WHERE FOLDERID=@ID", "@ID", strId)
        Else
            value = DB.Value("SELECT PROFID FROM CONTAINER WHERE FILEID=@ID", "@ID", strId)
        End If
        If value Is Nothing Then Return ""
        Return value.ToString.Trim
    End Function

    ''' <summary>The profiles that map a property to the base location (BASLOC), as the drop zone shows for them.</summary>
    Private Function LocationProfiles() As DataTable
        Return DB.Table("SELECT DISTINCT PR.PROFILEID, PR.PROFILENAME, PR.PROFILEDESC, PR.ISLIVE, 'False' AS DEFAULTPROFILE FROM PROFILE PR " &
                        "INNER JOIN PROFILEPROPMAPPING PM ON PM.PROFILEID=PR.PROFILEID WHERE PM.MAPPEDTO=@MAPPEDTO ORDER BY PR.PROFILENAME", "@MAPPEDTO", "BASLOC")
    End Function

    Private Function AllProfiles() As DataTable
        Return DB.Table("SELECT PROFILEID, PROFILENAME, PROFILEDESC, ISLIVE, 'False' AS DEFAULTPROFILE FROM PROFILE ORDER BY PROFILENAME")
    End Function

    ''' <summary>
    ''' The profiles a folder offers (FOLDERPROFILE, the nearest folder up the tree that has any),
    ''' or every profile when none is set or FillAllAvailableProfiles asks for all.
    ''' </summary>
    Private Function FolderProfiles(ByVal strFolderId As String) As DataTable
        Dim dt As DataTable = Nothing
        Dim strId As String = strFolderId
        Dim level As Integer = 0
        While strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) AndAlso level < 100
            dt = DB.Table("SELECT P.PROFILEID, P.PROFILENAME, P.PROFILEDESC, P.ISLIVE, " &
                          "CASE WHEN FP.DEFAULTPROFILE=1 THEN 'True' ELSE 'False' END AS DEFAULTPROFILE " &
                          "FROM FOLDERPROFILE FP INNER JOIN PROFILE P ON P.PROFILEID=FP.PROFILEID " &
                          "WHERE FP.FOLDERID=@FOLDERID ORDER BY P.PROFILENAME", "@FOLDERID", strId)
            If dt.Rows.Count > 0 Then Exit While
            Dim parent As Object = DB.Value("SELECT FOLDERHEADER FROM FOLDERSTRUCTURE WHERE FOLDERID=@FOLDERID", "@FOLDERID", strId)
            If parent Is Nothing Then Exit While
            strId = parent.ToString.Trim
            level += 1
        End While
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return AllProfiles()
        If FillAllAvailableProfiles Then
            Dim dtAll As DataTable = AllProfiles()
            For Each row As DataRow In dtAll.Rows
                Dim found() As DataRow = dt.Select("PROFILEID='" & row("PROFILEID").ToString.Replace("'", "''") & "'")
                If found.Length > 0 Then row("DEFAULTPROFILE") = found(0)("DEFAULTPROFILE")
            Next
            Return dtAll
        End If
        Return dt
    End Function

    Private Sub BindProfiles(ByVal dtLookup As DataTable)
        blnLoading = True
        Try
            lkpProfile.Properties.Columns.Clear()
            dtLookup.DefaultView.Sort = "PROFILENAME"
            lkpProfile.Properties.DataSource = dtLookup
            lkpProfile.Properties.DisplayMember = "PROFILENAME"
            lkpProfile.Properties.ValueMember = "PROFILEID"
            lkpProfile.Properties.Columns.Add(New LookUpColumnInfo("PROFILENAME", "Profile Name"))
            lkpProfile.Properties.DropDownRows = Math.Max(1, Math.Min(7, dtLookup.Rows.Count))
        Finally
            blnLoading = False
        End Try
    End Sub

    ''' <summary>Shows a profile in the lookup and its default values in the grid, without ProfileChanged.</summary>
    Private Sub SelectProfile(ByVal strProfId As String)
        blnLoading = True
        Try
            lkpProfile.EditValue = If(strProfId = "", Nothing, strProfId)
        Finally
            blnLoading = False
        End Try
        If strProfId = "" Then
            clear_PropGrid()
        Else
            getGridPropDefault(strProfId)
        End If
    End Sub

    Private Sub lkpProfile_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lkpProfile.EditValueChanged
        If blnLoading Then Exit Sub
        Try
            Dim strProf As String = ProfileId
            If strProf = "" Then
                clear_PropGrid()
            Else
                getGridPropDefault(strProf)
            End If
            RaiseEvent ProfileChanged(lkpProfile.EditValue)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

#Region " Grid "

    ''' <summary>
    ''' Loads a profile's properties into the grid with their default values, then the values the
    ''' folder passes down (AutoFillInheritedProps) and the dynamic values (DyanmicProp); also the
    ''' profile's mappings and external lookups.
    ''' </summary>
    Private Sub getGridPropDefault(ByVal strprof As String)
        Dim dt As DataTable = DB.Table(PROFILE_QUERY, "@PROFILEID", strprof)
        dtProfPropMap = DB.Table("SELECT PROFILEID, MAPPEDTO, FORMAT, MAPID, LOCKED, FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID=@PROFILEID", "@PROFILEID", strprof)
        dtExt_prop = DB.Table("SELECT ID, PROFILEID, PROPERTYIDS, DEPENDENTON, QUERY, LOOKUP, DSNNAME FROM EXT_PROFILE_DETAIL WHERE PROFILEID=@PROFILEID", "@PROFILEID", strprof)
        blnIsLive_Profile = dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("ISLIVE")) AndAlso CBool(dt.Rows(0)("ISLIVE"))

        For Each col As DataColumn In dt.Columns
            col.ReadOnly = False
            col.MaxLength = -1
        Next
        dt.Columns.Add("KEY", GetType(Integer))
        dt.Columns.Add("ADD", GetType(String))
        dt.Columns.Add("MINUS", GetType(String))

        Dim dtInherited As DataTable = Nothing
        If AutoFillInheritedProps AndAlso Not blnFillpropVal AndAlso strFlFldrId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
            dtInherited = DB.Table("SELECT FP.PROPERTYID, FP.PROPERTYVALUE FROM FOLDERPROPERTIES FP INNER JOIN PROPERTIES PR ON PR.PROPERTYID=FP.PROPERTYID " &
                                   "WHERE FP.FOLDERID=@FOLDERID AND PR.INHERITED=1", "@FOLDERID", strFlFldrId)
        End If
        For Each dr As DataRow In dt.Select()
            If dtInherited IsNot Nothing AndAlso CBoolValue(dr("INHERITED")) Then
                Dim values As New List(Of String)
                For Each v As DataRow In dtInherited.Select("PROPERTYID='" & dr("PROPERTYID").ToString.Replace("'", "''") & "'")
                    If Not IsDBNull(v("PROPERTYVALUE")) Then values.Add(v("PROPERTYVALUE").ToString)
                Next
                SetRowValues(dt, dr, values)
            End If
            If DyanmicProp AndAlso dr("PROPERTYFLAG").ToString = "3" Then
                dr("PROPERTYVALUE") = EVALUATE_DYNAMIC_INDEX(dr("DYNAMIC_TAGS").ToString, dr("DATATYPE").ToString)
            End If
        Next
        For Each dr As DataRow In dt.Rows
            uniquekey += 1
            dr("KEY") = uniquekey
            dr("ADD") = "+"
        Next
        dt.AcceptChanges()
        dtProp = dt
        setPropGridColumns()
    End Sub

    ''' <summary>
    ''' Puts a property's values into the grid: the first into its row, each further one into a
    ''' copy of the row added under it (the grid's "+" adds such rows by hand).
    ''' </summary>
    Private Sub SetRowValues(ByVal dt As DataTable, ByVal dr As DataRow, ByVal values As List(Of String))
        If values.Count = 0 Then Exit Sub
        dr("PROPERTYVALUE") = values(0)
        Dim index As Integer = dt.Rows.IndexOf(dr)
        For i As Integer = 1 To values.Count - 1
            Dim copy As DataRow = dt.NewRow
            copy.ItemArray = dr.ItemArray
            copy("PROPERTYVALUE") = values(i)
            If dt.Columns.Contains("ADD") Then copy("ADD") = DBNull.Value
            If dt.Columns.Contains("MINUS") Then copy("MINUS") = "-"
            dt.Rows.InsertAt(copy, index + i)
        Next
    End Sub

    Private Shared Function CBoolValue(ByVal value As Object) As Boolean
        If value Is Nothing OrElse IsDBNull(value) Then Return False
        Dim s As String = value.ToString
        Return s = "1" OrElse s.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse s = "-1"
    End Function

    ''' <summary>The values an object holds (FILEPROPERTIES or FOLDERPROPERTIES) put into the grid.</summary>
    Private Sub FillObjectValues(ByVal strId As String)
        Dim dtValues As DataTable
        If strId.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
            dtValues = DB.Table("SELECT PROPERTYID, PROPERTYVALUE FROM FOLDERPROPERTIES WHERE FOLDERID=@ID", "@ID", strId)
        Else
            dtValues = DB.Table("SELECT PROPERTYID, PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID=@ID", "@ID", strId)
        End If
        ApplyValues(dtValues)
    End Sub

    ''' <summary>Replaces the grid's values by those of a PROPERTYID/PROPERTYVALUE table.</summary>
    Private Sub ApplyValues(ByVal dtValues As DataTable)
        For Each dr As DataRow In dtProp.Select()
            If dr.RowState = DataRowState.Deleted Then Continue For
            If Not IsDBNull(dr("MINUS")) AndAlso dr("MINUS").ToString = "-" Then
                dtProp.Rows.Remove(dr)
                Continue For
            End If
            dr("PROPERTYVALUE") = DBNull.Value
        Next
        For Each dr As DataRow In dtProp.Select()
            Dim values As New List(Of String)
            For Each v As DataRow In dtValues.Select("PROPERTYID='" & dr("PROPERTYID").ToString.Replace("'", "''") & "'")
                values.Add(If(IsDBNull(v("PROPERTYVALUE")), "", v("PROPERTYVALUE").ToString))
            Next
            SetRowValues(dtProp, dr, values)
        Next
        For Each dr As DataRow In dtProp.Rows
            If IsDBNull(dr("KEY")) Then
                uniquekey += 1
                dr("KEY") = uniquekey
            End If
        Next
        dtProp.AcceptChanges()
        gdProfile.RefreshDataSource()
    End Sub

    ''' <summary>Binds dtProp to the grid: name, value and required flag shown, only the value editable.</summary>
    Private Sub setPropGridColumns()
        gdProfile.DataSource = dtProp
        gvProfile.PopulateColumns()
        For Each strCol As String In HiddenColumns
            If gvProfile.Columns(strCol) IsNot Nothing Then gvProfile.Columns(strCol).Visible = False
        Next
        With gvProfile.Columns("PROPERTYNAME")
            .Caption = "Index"
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowFocus = False
            .VisibleIndex = 0
        End With
        With gvProfile.Columns("PROPERTYVALUE")
            .Caption = "Value"
            .VisibleIndex = 1
        End With
        With gvProfile.Columns("REQUIREDFIELD")
            .Caption = "*"
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.AllowFocus = False
            .OptionsColumn.FixedWidth = True
            .Width = 20
            .VisibleIndex = 2
        End With
        With gvProfile.Columns("ADD")
            .Caption = " "
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.FixedWidth = True
            .Width = 20
            .VisibleIndex = 3
        End With
        With gvProfile.Columns("MINUS")
            .Caption = " "
            .OptionsColumn.AllowEdit = False
            .OptionsColumn.FixedWidth = True
            .Width = 20
            .VisibleIndex = 4
        End With
        gvProfile.ActiveFilterString = If(ShowOnlyMandatoryRows, "[REQUIREDFIELD] = True", "")
        SetEditColumns()
    End Sub

    Private Sub SetEditColumns()
        If gvProfile.Columns("PROPERTYVALUE") Is Nothing Then Exit Sub
        gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowEdit = blnAllowEdit
        gvProfile.Columns("ADD").Visible = blnAllowEdit
        gvProfile.Columns("MINUS").Visible = blnAllowEdit
    End Sub

    ''' <summary>The editor of a value cell follows the property's data type.</summary>
    Private Sub gvProfile_CustomRowCellEdit(ByVal sender As Object, ByVal e As CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEdit
        Try
            If e.Column Is Nothing OrElse e.Column.FieldName <> "PROPERTYVALUE" Then Exit Sub
            Dim strType As String = CStr(If(gvProfile.GetRowCellValue(e.RowHandle, "DATATYPE"), "")).ToUpperInvariant
            Select Case strType
                Case "DATE"
                    e.RepositoryItem = New RepositoryItemDateEdit
                Case "STATIC"
                    e.RepositoryItem = ValueLookup(CStr(gvProfile.GetRowCellValue(e.RowHandle, "PROPERTYID")))
                Case "USERGROUP"
                    e.RepositoryItem = UserGroupLookup()
                Case "TEXT"
                    Dim recent As RepositoryItemComboBox = RecentValues(CStr(gvProfile.GetRowCellValue(e.RowHandle, "PROPERTYID")))
                    If recent IsNot Nothing Then e.RepositoryItem = recent
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>The values a list property offers (PROPERTYVALUE), read once per property.</summary>
    Private Function ValueLookup(ByVal strPropId As String) As RepositoryItemComboBox
        If Not dslkp.Tables.Contains(strPropId) Then
            Dim dt As DataTable = DB.Table("SELECT PROPERTYVALUE FROM PROPERTYVALUE WHERE PROPERTYID=@PROPERTYID ORDER BY PROPERTYVALUE", "@PROPERTYID", strPropId)
            dt.TableName = strPropId
            dslkp.Tables.Add(dt)
        End If
        Dim item As New RepositoryItemComboBox
        For Each row As DataRow In dslkp.Tables(strPropId).Rows
            item.Items.Add(row("PROPERTYVALUE").ToString)
        Next
        item.TextEditStyle = TextEditStyles.DisableTextEditor
        Return item
    End Function

    ''' <summary>The user's recent values of a text property (SaveToRecentList), Nothing when there are none.</summary>
    Private Function RecentValues(ByVal strPropId As String) As RepositoryItemComboBox
        Dim key As String = "¤RECENT" & strPropId
        If Not dslkp.Tables.Contains(key) Then
            Dim dt As DataTable = DB.Table("SELECT PROPERTYVALUE FROM RECENTPROPVALUES WHERE USERID=@UID AND PROPERTYID=@PID ORDER BY USEDDATE DESC",
                                           "@UID", CurrentUser(), "@PID", strPropId)
            dt.TableName = key
            dslkp.Tables.Add(dt)
        End If
        If dslkp.Tables(key).Rows.Count = 0 Then Return Nothing
        Dim item As New RepositoryItemComboBox
        For Each row As DataRow In dslkp.Tables(key).Rows
            item.Items.Add(row("PROPERTYVALUE").ToString)
        Next
        Return item
    End Function

    ''' <summary>Active users and groups: a user or group property holds the id, shows the name.</summary>
    Private Function UserGroupLookup() As RepositoryItemLookUpEdit
        Const KEY As String = "¤USERGROUP"
        If Not dslkp.Tables.Contains(KEY) Then
            Dim dt As DataTable = DB.Table("SELECT USERID AS ID, FULLNAME AS NAME FROM USERMASTER WHERE DELFLAG='1' " &
                                           "UNION SELECT GROUPID AS ID, GROUPNAME AS NAME FROM GROUPMASTER")
            dt.TableName = KEY
            dslkp.Tables.Add(dt)
        End If
        Dim item As New RepositoryItemLookUpEdit
        item.DataSource = dslkp.Tables(KEY)
        item.DisplayMember = "NAME"
        item.ValueMember = "ID"
        item.Columns.Add(New LookUpColumnInfo("NAME", "Name"))
        item.NullText = ""
        Return item
    End Function

    Private Sub gvProfile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        If blnLoading Then Exit Sub
        Try
            If e.Column IsNot Nothing AndAlso e.Column.FieldName = "PROPERTYVALUE" Then
                RaiseEvent PropValChanged(e.RowHandle, e.Column, e.Value)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>"+" adds another value row for a property; "-" removes such an added row.</summary>
    Private Sub gvProfile_RowClick(ByVal sender As Object, ByVal e As RowClickEventArgs) Handles gvProfile.RowClick
        Try
            If Not blnAllowEdit Then Exit Sub
            Dim hit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvProfile.CalcHitInfo(e.Location)
            If hit.Column Is Nothing OrElse Not gvProfile.IsValidRowHandle(hit.RowHandle) Then Exit Sub
            Dim dr As DataRow = gvProfile.GetDataRow(hit.RowHandle)
            If dr Is Nothing Then Exit Sub
            If hit.Column.FieldName = "ADD" AndAlso dr("ADD").ToString = "+" Then
                Dim copy As DataRow = dtProp.NewRow
                copy.ItemArray = dr.ItemArray
                copy("PROPERTYVALUE") = DBNull.Value
                copy("ADD") = DBNull.Value
                copy("MINUS") = "-"
                uniquekey += 1
                copy("KEY") = uniquekey
                Dim index As Integer = dtProp.Rows.IndexOf(dr)
                While index + 1 < dtProp.Rows.Count AndAlso dtProp.Rows(index + 1)("PROPERTYID").ToString = dr("PROPERTYID").ToString
                    index += 1
                End While
                dtProp.Rows.InsertAt(copy, index + 1)
                gdProfile.RefreshDataSource()
            ElseIf hit.Column.FieldName = "MINUS" AndAlso dr("MINUS").ToString = "-" Then
                dtProp.Rows.Remove(dr)
                gdProfile.RefreshDataSource()
                RaiseEvent PropValChanged(hit.RowHandle, gvProfile.Columns("PROPERTYVALUE"), Nothing)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the given profile and property values (a folder template's or a form's own tables):
    ''' dtProfile names the profile, dtValues holds PROPERTYID/PROPERTYVALUE.
    ''' </summary>
    Public Sub assigndataset(ByVal dtProfile As DataTable, ByVal dtValues As DataTable, ByVal blnpropval As Boolean, ByVal strProfileId As String)
        Try
            If dtProfile IsNot Nothing AndAlso dtProfile.Rows.Count > 0 AndAlso dtProfile.Columns.Contains("PROFILEID") AndAlso dtProfile.Columns.Contains("PROFILENAME") Then
                Dim dtLookup As DataTable = AllProfiles()
                BindProfiles(dtLookup)
            ElseIf lkpProfile.Properties.DataSource Is Nothing Then
                BindProfiles(AllProfiles())
            End If
            blnFillpropVal = blnpropval
            SelectProfile(If(strProfileId, ""))
            If blnpropval AndAlso dtValues IsNot Nothing AndAlso dtValues.Columns.Contains("PROPERTYID") AndAlso dtValues.Columns.Contains("PROPERTYVALUE") Then
                ApplyValues(dtValues)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a profile chosen by the host for the documents being filed (watch folder filing):
    ''' strProfileId "-1" or "" shows the folder's default; with blnKeepValues the values already in
    ''' the grid are kept for the properties the new profile also has.
    ''' </summary>
    Public Sub getProfilebased_filling(ByVal strProfileId As String, ByVal blnKeepValues As Boolean, ByVal strDocId As String)
        Try
            Dim dtOld As DataTable = dtProp.Copy
            If strProfileId = "-1" OrElse strProfileId = "" Then
                If strFlFldrId <> "" Then GetLookupData(strFlFldrId, False, False)
            Else
                SelectProfile(strProfileId)
            End If
            If blnKeepValues AndAlso dtOld.Columns.Contains("PROPERTYID") Then ApplyValues(dtOld)
            If strDocId <> "" AndAlso dsFl_Prof IsNot Nothing Then getFileDetailsprofiledata(strDocId)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

End Class
