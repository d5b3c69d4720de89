' Builds the property grid for a chosen profile on the new-folder form. getGridPropDefault loads
' the profile's properties with their defaults, plus extension details, inherited folder values
' and name-mapping rows when the form flags allow it. It then merges inherited and dynamic values
' into that table, adding extra rows where a property has several values, and stamps a KEY column.
' Last, it passes the table to setPropGridColumns to bind and lay out the grid.
' EVALUATE_DYNAMIC_INDEX computes dynamic property values, and SETLOCKED_FILENAMEDESCNOTE sets
' which name, description and notes boxes are read-only from PropProf's mapping table.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports MelranexBL
Imports DVCommon

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declaration  "

#End Region
#Region "  Methods  "

    ''' <summary>
    ''' Every error here is logged and optionally shown, never rethrown, so on failure the grid
    ''' keeps whatever it was bound to before; a null or blank profile id returns at once for the
    ''' same reason.
    ''' </summary>
    Private Sub getGridPropDefault(ByVal strprof As String)
        Try
            If strprof Is Nothing Then
                Exit Sub
            End If
            If strprof.Trim = "" Then
                Exit Sub
            End If
            ' Gives one row per property of the profile in SEQUENCE order. DEFAULTVALUE is aliased
            ' to PROPERTYVALUE so the grid edits the defaults, and PROPERTYVALUEFORINHERIT starts
            ' empty; single quotes are doubled so the id stays a valid SQL literal.
            Dim strquery As String = "SELECT UNIQUEVAL, PROFILENAME, PROFILEDESC, PROPERTYNAME, PROPERTYDESC, " & _
                "ISLIVE, DATATYPE, DEFAULTVALUE AS PROPERTYVALUE,'' AS PROPERTYVALUEFORINHERIT, " & _
                "PP.PROFILEID, PR.PROPERTYID, REQUIREDFIELD,PR.PROPERTYFLAG, PR.INHERITED, " & _
                "PR.DYNAMIC_TAGS,PR.LOCKED, " & _
                "MI.MASKID, MI.MASKNAME, MI.MASKTYPE, MI.EDITMASK, MI.SAMPLE " & _
                "FROM PROFILE PF INNER JOIN PROFILEPROPERTIES PP ON PF.PROFILEID=PP.PROFILEID " & _
                "INNER JOIN PROPERTIES PR ON PP.PROPERTYID=PR.PROPERTYID " & _
                "LEFT OUTER JOIN MASK MI ON PR.MASKID=MI.MASKID " & _
                "WHERE PF.PROFILEID='" & strprof.Replace("'", "''") & "' " & _
                "ORDER BY SEQUENCE"
            dtProfileIndex = MainModule.objDB.cmdDataTable(strquery)
            ' dtExt_prop is refreshed on every call but is not read anywhere in this method.
            dtExt_prop = MainModule.objDB.cmdDataTable("SELECT ID,PROFILEID,PROPERTYIDS,DEPENDENTON,QUERY,LOOKUP,DSNNAME " & _
                                                       " FROM EXT_PROFILE_DETAIL WHERE PROFILEID = '" & strprof.Replace("'", "''") & "'")

            ' Folder lookups run only for ids starting with "FD"; GetFileName keeps the last path
            ' segment, so "FD01\FD02" queries folder "FD02".
            If Not strFlFldrId Is Nothing Then
                If strFlFldrId.StartsWith("FD") Then
                    ' When blnFillpropVal is True, this query is skipped, yet the merge loop below
                    ' still reads dtInherited if blnFillInherited is set, so it uses whatever an
                    ' earlier call left there.
                    If blnFillInherited And blnFillpropVal = False Then
                        dtInherited = MainModule.objDB.cmdDataTable("SELECT FP.PROPERTYID, FP.PROPERTYVALUE FROM FOLDERPROPERTIES FP INNER JOIN " & _
                                          "PROPERTIES  PR ON PR.PROPERTYID =FP.PROPERTYID WHERE FP.FOLDERID='" & IO.Path.GetFileName(strFlFldrId).Replace("'", "''") & "' AND PR.INHERITED=1")
                    End If
                    ' blndynamiclocation becomes True only when some mapping row is mapped to
                    ' 'BASLOC'; when this block is skipped, the flag keeps its previous value.
                    If blndynamicfilename And blnFillpropVal = False Then
                        dtProfPropMap = MainModule.objDB.cmdDataTable("SELECT  PROFILEID, MAPPEDTO, FORMAT, MAPID, LOCKED, " & _
                                     "FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID='" & strprof.Replace("'", "''") & "'")
                        If dtProfPropMap.Rows.Count > 0 Then
                            Dim rowFolder() As DataRow
                            rowFolder = dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                            If rowFolder.Count > 0 Then
                                blndynamiclocation = True
                            Else
                                blndynamiclocation = False
                            End If

                        Else
                            blndynamiclocation = False
                        End If
                    End If
                End If
            End If

            ' Reads ISLIVE from the first row, so a profile with no properties throws here; the
            ' error is caught and logged, and the grid is not rebound.
            blnIsLive_Profile = dtProfileIndex.Rows(0).Item("ISLIVE")
            Dim arrPropval As New ArrayList
            For Each dr As DataRow In dtProfileIndex.Rows
                ' Exactly one inherited value and an empty default: the value is copied straight
                ' into the row. Otherwise each non-null inherited value is queued as
                ' "PROPERTYID♠VALUE", because rows cannot be inserted while this loop walks the
                ' table.
                If blnFillInherited And dr.Item("INHERITED") = True Then
                    Dim drPropval() As DataRow = dtInherited.Select("PROPERTYID='" & dr.Item("PROPERTYID") & "'")
                    If drPropval.Count = 1 And dr.Item("PROPERTYVALUE") Is DBNull.Value Then
                        dr.Item("PROPERTYVALUE") = drPropval(0).Item("PROPERTYVALUE")
                    ElseIf drPropval.Count > 1 Or (drPropval.Count = 1 And dr.Item("PROPERTYVALUE") IsNot DBNull.Value) Then
                        For Each drval As DataRow In drPropval
                            If drval.Item("PROPERTYVALUE") IsNot DBNull.Value Then
                                arrPropval.Add(dr.Item("PROPERTYID") & "♠" & drval.Item("PROPERTYVALUE"))
                            End If
                        Next
                    End If
                End If
                ' PROPERTYFLAG "3" marks a dynamic property; its computed value overwrites both
                ' the default and any inherited value copied above.
                If blnShowDynProp And dr.Item("PROPERTYFLAG").ToString = "3" Then
                    dr.Item("PROPERTYVALUE") = EVALUATE_DYNAMIC_INDEX(dr.Item("DYNAMIC_TAGS").ToString, dr.Item("DATATYPE").ToString)
                End If
            Next
            If arrPropval.Count > 0 Then
                For i As Integer = 0 To arrPropval.Count - 1
                    Dim drNewRow As DataRow = dtProfileIndex.NewRow
                    ' Index 0 is the property id and index 1 the value; any text after a second ♠
                    ' in the value is dropped.
                    Dim strDrRecord() As String = arrPropval(i).ToString().Split("♠")
                    Dim rowFolder() As DataRow
                    ' Matches rows inserted by earlier passes of this loop as well, so the second
                    ' value for a property takes the multi-row branch.
                    rowFolder = dtProfileIndex.Select("PROPERTYID='" & strDrRecord(0) & "'")

                    ' The copy keeps every column of the first row except PROPERTYNAME and ADD (if
                    ' present), which are blanked so it shows as a continuation line. It is
                    ' inserted directly after the first row, so later values land above earlier
                    ' ones: queued V1 then V2 under row R gives R, V2, V1.
                    If rowFolder.Count > 1 Then
                        Dim rowFoldervalue As DataRow
                        rowFoldervalue = rowFolder(0)
                        For Each dc As DataColumn In dtProfileIndex.Columns
                            If dc.ColumnName = "PROPERTYNAME" Then
                                drNewRow.Item(dc) = System.DBNull.Value
                            ElseIf dc.ColumnName = "ADD" Then
                                drNewRow.Item(dc) = System.DBNull.Value
                            ElseIf dc.ColumnName = "PROPERTYVALUE" Then
                                drNewRow.Item(dc) = strDrRecord(1)
                            Else
                                drNewRow.Item(dc) = rowFoldervalue.Item(dc)
                            End If
                        Next
                        dtProfileIndex.Rows.InsertAt(drNewRow, dtProfileIndex.Rows.IndexOf(rowFoldervalue) + 1)
                    ElseIf rowFolder.Count = 1 Then
                        Dim rowFoldervalue As DataRow
                        rowFoldervalue = rowFolder(0)
                        ' Example: default null with inherited "A" and "B" queued; "A" fills the
                        ' original row, and "B" then sees two matches and is added beneath it.
                        If rowFoldervalue.Item("PROPERTYVALUE").ToString = "" Then
                            rowFoldervalue.Item("PROPERTYVALUE") = strDrRecord(1)
                        Else
                            For Each dc As DataColumn In dtProfileIndex.Columns
                                If dc.ColumnName = "PROPERTYNAME" Then
                                    drNewRow.Item(dc) = System.DBNull.Value
                                ElseIf dc.ColumnName = "ADD" Then
                                    drNewRow.Item(dc) = System.DBNull.Value
                                ElseIf dc.ColumnName = "PROPERTYVALUE" Then
                                    drNewRow.Item(dc) = strDrRecord(1)
                                Else
                                    drNewRow.Item(dc) = rowFoldervalue.Item(dc)
                                End If
                            Next
                            dtProfileIndex.Rows.InsertAt(drNewRow, dtProfileIndex.Rows.IndexOf(rowFoldervalue) + 1)
                        End If

                    End If

                Next
            End If
            ' KEY numbers rows from uniquekey + 1 and advances the form-wide counter, so keys stay
            ' unique across loads: uniquekey 5 with three rows gives 6, 7, 8 and leaves 8.
            If dtProfileIndex.Columns.Contains("KEY") = False Then
                Dim dc As New DataColumn("KEY", Type.GetType("System.Int32"))
                dtProfileIndex.Columns.Add(dc)
                For Each dr As DataRow In dtProfileIndex.Rows
                    dr.Item("KEY") = uniquekey + 1
                    uniquekey = uniquekey + 1
                Next
                ' Marks every row unchanged, including inserted rows and filled values, so later
                ' change checks see only what the user edits.
                dtProfileIndex.AcceptChanges()
            End If
            setPropGridColumns(dtProfileIndex)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each column named here must exist in the bound table; a missing one throws, and the rest of
    ''' the layout is skipped after the error is logged.
    ''' </summary>
    Private Sub setPropGridColumns(ByRef dttemp As DataTable)
        Try
            gdProfile.DataSource = dttemp

            gvProfile.Columns("PROFILEDESC").Visible = False
            gvProfile.Columns("PROPERTYDESC").Visible = False
            gvProfile.Columns("PROFILENAME").Visible = False
            gvProfile.Columns("PROFILEID").Visible = False
            gvProfile.Columns("MASKID").Visible = False
            gvProfile.Columns("MASKNAME").Visible = False
            gvProfile.Columns("MASKTYPE").Visible = False
            gvProfile.Columns("EDITMASK").Visible = False
            gvProfile.Columns("SAMPLE").Visible = False
            gvProfile.Columns("PROPERTYFLAG").Visible = False
            gvProfile.Columns("DYNAMIC_TAGS").Visible = False
            gvProfile.Columns("INHERITED").Visible = False
            gvProfile.Columns("LOCKED").Visible = False
            gvProfile.Columns("ISLIVE").Visible = False
            gvProfile.Columns("DATATYPE").Visible = False
            gvProfile.Columns("KEY").Visible = False
            gvProfile.Columns("UNIQUEVAL").Visible = False
            gvProfile.Columns("PROPERTYVALUEFORINHERIT").Visible = False

            ' REQUIREDFIELD is drawn with images from imgProfProp instead of a standard check box,
            ' using image 0 when checked.
            repchkedit.Images = imgProfProp
            repchkedit.CheckStyle = CheckStyles.UserDefined
            repchkedit.ImageIndexChecked = 0


            gvProfile.Columns("REQUIREDFIELD").ColumnEdit = repchkedit
            gvProfile.Columns("PROPERTYID").Visible = False
            ' Only PROPERTYVALUE can take focus or be edited; the visible order is name, value,
            ' then the required marker.
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowSize = True
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowEdit = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.FixedWidth = True
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowSize = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowFocus = False
            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowEdit = True
            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowFocus = True
            gvProfile.Columns("PROPERTYNAME").Width = 50
            gvProfile.Columns("REQUIREDFIELD").Width = 10
            gvProfile.Columns("PROPERTYVALUE").Width = 70

            gvProfile.Columns("PROPERTYNAME").VisibleIndex = 0
            gvProfile.Columns("PROPERTYVALUE").VisibleIndex = 1
            gvProfile.Columns("REQUIREDFIELD").VisibleIndex = 2

            gdProfile.Refresh()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the dynamic value for a property based on its data type: Text substitutes tokens,
    ''' Numeric does arithmetic, and Date offsets today. A parse failure returns "", while an
    ''' unmatched type or format falls through to Nothing.
    ''' </summary>
    Public Function EVALUATE_DYNAMIC_INDEX(ByVal STRDYNAMIC_TAG As String, ByVal STRDATATYPE As String) As String
        Try
            If STRDATATYPE.Trim = "Text" Then
                Dim strdyn As String = STRDYNAMIC_TAG
                ' Each replacement works on the result of the previous one in this fixed order, so
                ' a token whose text contains another token's text must be replaced before that
                ' shorter token.
                If strdyn.Contains(My.Resources.Dynamic_username) Then
                    strdyn = strdyn.Replace(My.Resources.Dynamic_username, strUserName)
                End If
                If strdyn.Contains(My.Resources.Dynamic_Emaild) Then
                    strdyn = strdyn.Replace(My.Resources.Dynamic_Emaild, strUserEmail)
                End If

                If strdyn.Contains(My.Resources.DateFormat_DD) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_DD, Now.ToString("dd"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_YY) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_YY, Now.ToString("yy"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_DDD) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_DDD, Now.ToString("ddd"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_DDMMYYYY) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_DDMMYYYY, Now.ToString("ddMMyyyy"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_MMDDYYYY) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_MMDDYYYY, Now.ToString("MMddyyyy"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_YYYYMMDD) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_YYYYMMDD, Now.ToString("yyyyMMdd"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_MM) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_MM, Now.ToString("MM"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_MMM) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_MMM, Now.ToString("MMM"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_YYYY) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_YYYY, Now.ToString("yyyy"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_HHmmss) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_HHmmss, Now.ToString("HHmmss"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_hhmmsstt) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_hhmmsstt, Now.ToString("hhmmsstt"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_HH) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_HH, Now.ToString("HH"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_hh1) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_hh1, Now.ToString("hh"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_ss) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_ss, Now.ToString("ss"))
                End If
                If strdyn.Contains(My.Resources.DateFormat_tt) Then
                    strdyn = strdyn.Replace(My.Resources.DateFormat_tt, Now.ToString("tt"))
                End If

                Return strdyn
            ElseIf STRDATATYPE.Trim = "Numeric" Then
                ' Expects four ♠-separated parts: part 1 selects the operation and parts 2 and 3
                ' are the operands, while part 0 is not read. For example, "x♠0♠3♠10" returns "7"
                ' and "x♠1♠3♠10" returns "13".
                Dim arrval() As String = STRDYNAMIC_TAG.Split("♠")
                If arrval.Count = 4 Then
                    'format
                    Dim minval As Double = CDbl(arrval(2))
                    Dim maxval As Double = CDbl(arrval(3))
                    If arrval(1) = "0" Then
                        'Minus
                        Return CStr(maxval - minval)
                    ElseIf arrval(1) = "1" Then
                        'Add
                        Return CStr(maxval + minval)
                    End If
                End If
            ElseIf STRDATATYPE.Trim = "Date" Then
                ' Expects two parts: part 0 is the direction ("0" back, "1" forward) and part 1
                ' the number of days. For example, "0♠5" gives today's date minus five days,
                ' formatted by String_to_Date.
                Dim arrval() As String = STRDYNAMIC_TAG.Split("♠")
                If arrval.Count = 2 Then
                    'format
                    Dim days As Double = CDbl(arrval(1))
                    If arrval(0) = "0" Then
                        days = -1 * days
                        Return String_to_Date(CDate(Now.Date.AddDays(days).ToShortDateString))
                    ElseIf arrval(0) = "1" Then
                        Return String_to_Date(CDate(Now.Date.AddDays(days).ToShortDateString))
                    End If

                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
            ' A non-numeric part makes CDbl throw, so a malformed tag yields an empty string
            ' rather than Nothing.
            Return ""
        End Try
        Return Nothing
    End Function
#End Region

#Region " Control Evemts  "
    ''' <summary>
    ''' The business-layer connection string is set before the user settings object is built for
    ''' strUserId; the profile lookup's data and columns are then cleared so it can be repopulated.
    ''' </summary>
    Public Sub clear_lkpProfile(ByVal strUserId As String, ByVal constr As String)
        Try
            MelranexBL.mainmodule.ConnectionString = constr
            MainModule.objUserDefaults = New MelranexBL.MelranexUserSettings.UserSettings(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UseAt.BL)
            lkpProfile.Properties.DataSource = Nothing
            lkpProfile.Properties.Columns.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' Reads PropProf's mapping table, not the dtProfPropMap loaded above. For each of FLNAME,
    ''' FLDESC and FLNOTE, the LOCKED flag of the first matching row makes the box read-only, and a
    ''' missing mapping leaves it editable.
    ''' </summary>
    Private Sub SETLOCKED_FILENAMEDESCNOTE()
        If PropProf.dtProfPropMap.Rows.Count > 0 Then
            Dim row() As DataRow
            row = PropProf.dtProfPropMap.Select("MAPPEDTO ='FLNAME'")
            If row.Count > 0 Then
                If row(0).Item("LOCKED") = True Then
                    txtName.Properties.ReadOnly = True
                Else
                    txtName.Properties.ReadOnly = False
                End If
            Else
                txtName.Properties.ReadOnly = False
            End If
            'folder Desc
            row = PropProf.dtProfPropMap.Select("MAPPEDTO='FLDESC'")
            ' Description and notes each have a plain and a CSV box, and both boxes of a pair
            ' always take the same read-only state.
            If row.Count > 0 Then
                If row(0).Item("LOCKED") = True Then
                    txtDesc.Properties.ReadOnly = True
                    txtDescCSV.Properties.ReadOnly = True
                Else
                    txtDesc.Properties.ReadOnly = False
                    txtDescCSV.Properties.ReadOnly = False
                End If
            Else
                txtDesc.Properties.ReadOnly = False
                txtDescCSV.Properties.ReadOnly = False
            End If
            row = PropProf.dtProfPropMap.Select("MAPPEDTO='FLNOTE'")
            If row.Count > 0 Then
                If row(0).Item("LOCKED") = True Then
                    txtNotes.Properties.ReadOnly = True
                    txtNotesCSV.Properties.ReadOnly = True
                Else
                    txtNotes.Properties.ReadOnly = False
                    txtNotesCSV.Properties.ReadOnly = False
                End If
            Else
                txtNotes.Properties.ReadOnly = False
                txtNotesCSV.Properties.ReadOnly = False
            End If
        Else
            ' With no mappings at all, the name, description and notes boxes are unlocked.
            txtName.Properties.ReadOnly = False
            txtDesc.Properties.ReadOnly = False
            txtDescCSV.Properties.ReadOnly = False
            txtNotes.Properties.ReadOnly = False
            txtNotesCSV.Properties.ReadOnly = False
        End If

    End Sub


End Class
