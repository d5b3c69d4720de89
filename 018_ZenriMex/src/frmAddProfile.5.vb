' Saves the profile edited on this form, either inserting a new one (ADDPROFILE) or updating an
' existing one (UPDATEPROFILE, then ADDUPDATEPROFILEPROPMAP and direct SQL), all through objDB.
' Every list sent is flattened into one string with "♠" after each item, for example property ids
' 7, 9, 12 become "7♠9♠12♠". A parallel list of parameter names is built in exactly the same
' order. The update path compares form-level lists filled before this call (arrOld, arrOldMapid)
' with the current grid and mapping table to find what was added or removed. The form closes after
' a save or a logged error, and stays open when a check stops the save.
Imports MelranexBL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon

Partial Public Class frmAddProfile
    Inherits XtraForm


#Region "Save"
    ''' <summary>
    ''' Both save paths pair arrColname with arrPFInfo by position, so any parameter added to one
    ''' list must be added to the other at the same index. An Exit Sub inside the Try still runs
    ''' Finally but skips the Me.Close at the end, so failed checks leave the form open for
    ''' correction.
    ''' </summary>
    Private Sub Save_Data()
        ' Both lists are created per save and set to Nothing in Finally; in the update path they
        ' are also cleared and reused for the second procedure call.
        Dim arrPFInfo As ArrayList = Nothing
        Dim arrColname As ArrayList = Nothing
        Try
            Dim PropertyId As String
            Dim DefaultValue As String
            Dim Reqd As String
            Dim Seq As String
            Dim extIds As String
            Dim add As String
            Dim Extns As String
            Dim mapid As String
            Dim remappedto As String
            Dim rmvMapid As String
            Dim format As String
            Dim formatname As String
            Dim locked As String

            ' Becomes True in the update path when any newly added property has a non-empty
            ' default value in dtProp; it decides whether message A243 is asked.
            Dim blnExtProf As Boolean

            ' A blank or whitespace-only name stops the save before any shared list is touched.
            If txtProfile.Text.Trim = "" Then
                XtraMessageBox.Show(MainModule.Message("A12"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtProfile.Focus()
                Exit Sub
            End If

            ' arrNewMapid is appended to on each save and never cleared in this method, and
            ' arrOldMapid is filled before this call; both are sorted because BinarySearch only
            ' gives correct answers on a sorted list.
            For Each row As DataRow In dtprofMap.Rows

                arrNewMapid.Add(row("MAPID"))
            Next
            arrOldMapid.Sort()
            arrNewMapid.Sort()

            ' A mapping id is treated as removed when it was in the old list but is missing from
            ' the current one. For example, old {3, 5, 8} and new {5, 8, 9} put only 3 into
            ' arrRmvMapid; 9 is new and is not recorded here.
            For intRm As Integer = 0 To arrOldMapid.Count - 1

                If arrNewMapid.BinarySearch(arrOldMapid(intRm)) < 0 Then

                    arrRmvMapid.Add(arrOldMapid(intRm))
                End If

            Next

            For Each row As DataRow In dtprofMap.Rows
                ' These strings start as Nothing, so only the first row finds them Nothing and
                ' takes this branch. With no mapping rows they stay Nothing, and DBNull is sent
                ' later.
                If remappedto Is Nothing Then
                    ' Each of the five mapping strings gets one item per row of dtprofMap, in the
                    ' same row order, so position n in remappedto, format, formatname, mapid and
                    ' locked all describe row n. Two rows with MAPID 4 and 7 give "4♠7" here, and
                    ' the save adds the trailing "♠" to make "4♠7♠".
                    remappedto = row("MAPPEDTO")

                Else
                    remappedto = remappedto + ("♠") + row("MAPPEDTO")

                End If
                If format Is Nothing Then
                    format = row("FORMAT")

                Else
                    format = format + ("♠") + row("FORMAT")

                End If
                If formatname Is Nothing Then
                    formatname = row("FORMATNAME")

                Else
                    formatname = formatname + ("♠") + row("FORMATNAME")

                End If
                If mapid Is Nothing Then
                    mapid = row("MAPID")

                Else
                    mapid = mapid & ("♠") & row("MAPID")

                End If
                If locked Is Nothing Then
                    locked = row("LOCKED")

                Else
                    locked = locked & ("♠") & row("LOCKED")

                End If
            Next

            ' This check runs only after the name test and after the mapping strings are built; if
            ' it fails, nothing is sent to the database.
            If MandatoryFieldCheckforPropMap() = False Then
                XtraMessageBox.Show(Message("DP001"), strDVCommonTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' intSaveMode 0 takes the insert path; any other value takes the update path further
            ' down, which relies on strProfID already naming the stored profile.
            If intSaveMode = 0 Then
                ' A new profile is sent with PFID "-1" because no id exists yet.
                strProfID = "-1"

                ' ValidateName returning True stops the save; the insert path passes an empty id,
                ' while the update path passes strProfID.
                If ValidateName("") = True Then

                    Exit Sub

                End If
                ' A profile with no assigned property rows is rejected with message A13 in the
                ' Else branch below.
                If gvAssgProp.RowCount > 0 Then

                    ' The names are added in the same order the values are added to arrPFInfo:
                    ' three profile fields, four property lists, seven external-index lists, five
                    ' mapping lists, MAPIDREMOVE, and then ISLIVEPROF and INDEXRELATION, 22 pairs
                    ' in all.
                    arrColname = New ArrayList


                    arrColname.Add("PFID")
                    arrColname.Add("PFNAME")
                    arrColname.Add("PFDESC")
                    arrColname.Add("PRID")
                    arrColname.Add("PRVAL")
                    arrColname.Add("PRREQ")
                    arrColname.Add("PRSEQ")
                    arrColname.Add("ISEXTERNAL")
                    arrColname.Add("EXPROID")
                    arrColname.Add("EXDEPENDENTON")
                    arrColname.Add("EXQUERY")
                    arrColname.Add("EXLOOKUP")
                    arrColname.Add("DSNNAME")
                    arrColname.Add("COLNAME")
                    arrColname.Add("MAPPEDTO")
                    arrColname.Add("FORMAT")
                    arrColname.Add("FORMATNAME")
                    arrColname.Add("MAPID")
                    arrColname.Add("LOCKED")
                    arrColname.Add("MAPIDREMOVE")
                    arrPFInfo = New ArrayList
                    arrPFInfo.Add(strProfID)
                    arrPFInfo.Add(Trim(txtProfile.Text))
                    arrPFInfo.Add(Trim(txtDescr.Text))

                    ' Row 0 starts each joined string and later rows append "♠" plus their value.
                    ' Three rows give Seq "1♠2♠3" before the trailing separator is added after the
                    ' loop.
                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        If intLoop = 0 Then
                            Seq = (intLoop + 1).ToString
                            PropertyId = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString
                            ' A DATE default is parsed and rewritten as two-digit month, two-digit
                            ' day and year separated by "/"; month 3 and day 7 become "03/07/"
                            ' followed by the year. A blank date default stays empty, and other
                            ' types are only trimmed.
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DATA TYPE")).ToString.ToUpper(CL_En) = "DATE" Then
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString) = "" Then
                                    DefaultValue = ""
                                Else

                                    Dim dt1 As Date = New Date
                                    ' CType parses the text with the current culture; text that is
                                    ' not a date throws, and the outer Catch logs it and closes
                                    ' the form without saving.
                                    dt1 = CType(Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString), Date)
                                    Dim strMonth As String = dt1.Month().ToString
                                    Dim strYear As String = dt1.Year().ToString
                                    Dim strDay As String = dt1.Day().ToString

                                    If dt1.Month() < 10 Then
                                        strMonth = "0" & dt1.Month()
                                    End If
                                    If dt1.Day() < 10 Then
                                        strDay = "0" & dt1.Day()
                                    End If
                                    DefaultValue = strMonth & "/" & strDay & "/" & strYear
                                End If
                            Else
                                DefaultValue = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString)

                            End If
                            ' The required flag becomes "1" only when the cell text upper-cases to
                            ' "TRUE"; any other text, including an empty cell, gives "0".
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("REQUIRED FIELD")).ToString.ToUpper.ToUpper(CL_En) = "TRUE" Then
                                Reqd = "1"
                            Else
                                Reqd = "0"
                            End If
                        Else
                            Seq = Seq + ("♠") + (intLoop + 1).ToString
                            PropertyId = PropertyId + ("♠") + gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DATA TYPE")).ToString.ToUpper(CL_En) = "DATE" Then
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString) = "" Then
                                    ' For a blank default on a later row only the separator is
                                    ' added, so the default list keeps one slot per property.
                                    ' Defaults "", "x", "" for three rows end as "♠x♠♠" after the
                                    ' trailing separator, lining up with the three property ids.
                                    DefaultValue = DefaultValue + ("♠")
                                Else
                                    Dim dt1 As Date = New Date
                                    dt1 = CType(Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString), Date)
                                    Dim strMonth As String = dt1.Month().ToString
                                    Dim strYear As String = dt1.Year().ToString
                                    Dim strDay As String = dt1.Day().ToString

                                    If dt1.Month() < 10 Then
                                        strMonth = "0" & dt1.Month()
                                    End If
                                    If dt1.Day() < 10 Then
                                        strDay = "0" & dt1.Day()
                                    End If
                                    DefaultValue = DefaultValue + ("♠") + strMonth & "/" & strDay & "/" & strYear

                                End If
                            Else
                                DefaultValue = DefaultValue + ("♠") + Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString)

                            End If

                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("REQUIRED FIELD")).ToString.ToUpper(CL_En) = "TRUE" Then
                                Reqd = Reqd + ("♠") + "1"
                            Else
                                Reqd = Reqd + ("♠") + "0"
                            End If


                        End If
                    Next
                    ' Each list is closed with one more "♠", so every item, including the last, is
                    ' followed by the separator.
                    PropertyId = PropertyId + ("♠")
                    DefaultValue = DefaultValue + ("♠")
                    Reqd = Reqd + ("♠")
                    Seq = Seq + ("♠")
                    arrPFInfo.Add(PropertyId)
                    arrPFInfo.Add(DefaultValue)
                    arrPFInfo.Add(Reqd)
                    arrPFInfo.Add(Seq)

                    ' Each row of dt_exttable adds one item, already followed by "♠", to each of
                    ' eight strings, so position n in all of them describes the same external row.
                    ' Extns is reset here, while dvIndexID and the other strings are form-level
                    ' fields that are assigned only when a row exists.
                    Extns = ""
                    For inti As Integer = 0 To dt_exttable.Rows.Count - 1
                        If inti = 0 Then
                            Extns = dt_exttable.Rows(inti).Item("INDEXTYPE").ToString + ("♠")
                            dvIndexID = dt_exttable.Rows(inti).Item("PROPERTYIDS").ToString + ("♠")
                            dependentOn = dt_exttable.Rows(inti).Item("DEPENDENTON").ToString + ("♠")
                            extQuery = dt_exttable.Rows(inti).Item("QUERY").ToString + ("♠")
                            lookUpField = dt_exttable.Rows(inti).Item("LOOKUP").ToString + ("♠")
                            dsnName = dt_exttable.Rows(inti).Item("DSNNAME").ToString + ("♠")
                            colName = dt_exttable.Rows(inti).Item("COLUMN_LIST").ToString + ("♠")
                            ' INDEXRELATION is reduced to 1 when its text upper-cases to "TRUE"
                            ' and to 0 otherwise, so rows True and False give "1♠0♠".
                            indxRelation = IIf(dt_exttable.Rows(inti).Item("INDEXRELATION").ToString.ToUpperInvariant() = "TRUE", 1, 0) & ("♠")
                        Else
                            Extns = Extns + dt_exttable.Rows(inti).Item("INDEXTYPE").ToString + ("♠")
                            dvIndexID = dvIndexID + dt_exttable.Rows(inti).Item("PROPERTYIDS").ToString + ("♠")
                            dependentOn = dependentOn + dt_exttable.Rows(inti).Item("DEPENDENTON").ToString + ("♠")
                            extQuery = extQuery + dt_exttable.Rows(inti).Item("QUERY").ToString + ("♠")
                            lookUpField = lookUpField + dt_exttable.Rows(inti).Item("LOOKUP").ToString + ("♠")
                            dsnName = dsnName + dt_exttable.Rows(inti).Item("DSNNAME").ToString + ("♠")
                            colName = colName + dt_exttable.Rows(inti).Item("COLUMN_LIST").ToString + ("♠")
                            indxRelation = indxRelation & IIf(dt_exttable.Rows(inti).Item("INDEXRELATION").ToString.ToUpperInvariant() = "TRUE", 1, 0) & ("♠")
                        End If
                    Next

                    arrPFInfo.Add(Extns)
                    arrPFInfo.Add(dvIndexID)
                    arrPFInfo.Add(dependentOn)
                    arrPFInfo.Add(extQuery)
                    arrPFInfo.Add(lookUpField)
                    arrPFInfo.Add(dsnName)
                    arrPFInfo.Add(colName)
                    ' A mapping string still Nothing means dtprofMap had no rows; the parameter is
                    ' then sent as DBNull rather than as a lone separator.
                    If remappedto Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(remappedto + "♠")
                    End If

                    If format Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(format + "♠")
                    End If

                    If formatname Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(formatname + "♠")
                    End If

                    If mapid Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(mapid + "♠")
                    End If

                    If locked Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(locked + "♠")
                    End If

                    ' rmvMapid is assigned only in the update path, so on insert MAPIDREMOVE is
                    ' always sent as DBNull.
                    If rmvMapid Is Nothing Then
                        arrPFInfo.Add(DBNull.Value)
                    Else
                        arrPFInfo.Add(rmvMapid + "♠")
                    End If
                    ' ISLIVEPROF and INDEXRELATION are appended to both lists at the same moment
                    ' so they stay at matching positions 21 and 22.
                    arrColname.Add("ISLIVEPROF")
                    arrPFInfo.Add(blnisliveprofile)
                    arrColname.Add("INDEXRELATION")
                    arrPFInfo.Add(indxRelation)

                    Try
                        ' The inner Catch only rethrows, so a failure here goes to the outer
                        ' Catch, which logs it and closes the form; DialogResult is then never set
                        ' to OK.
                        objDB.storeProcedureNonQuery("ADDPROFILE", arrColname, arrPFInfo)

                    Catch ex As Exception
                        Throw

                    End Try

                    ' STRPROFNM_final keeps the trimmed name after a successful insert; message
                    ' A339 is shown only when blnMsgDisplay is False.
                    STRPROFNM_final = Trim(txtProfile.Text)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    If blnMsgDisplay = False Then
                        XtraMessageBox.Show(MainModule.Message("A339"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    XtraMessageBox.Show(MainModule.Message("A13"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If


            Else
                If gvAssgProp.RowCount > 0 Then
                    ' When the stored name equals the Profile_Email resource, renaming the profile
                    ' is refused with message A394.
                    If Org_profilename = My.Resources.Profile_Email And txtProfile.Text.Trim <> Org_profilename Then

                        XtraMessageBox.Show(String.Format(MainModule.Message("A394"), Org_profilename), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    If ValidateName(strProfID) = True Then

                        Exit Sub

                    End If
                    ' From here on, every exit calls DefaultCursorSB, both early exits after the
                    ' removal checks and the normal and error endings, so the wait cursor is not
                    ' left on.
                    WaitCursor()


                    Dim strRmv As String

                    Dim x As Integer = 0


                    ' arrNew holds the grid's property ids and arrOld the ids captured before
                    ' editing; both are sorted for BinarySearch. With old {10, 20, 30} and new
                    ' {20, 30, 40}, arrAdd gets 40 and arrRmv gets 10.
                    For x = 0 To gvAssgProp.RowCount - 1
                        arrNew.Add(gvAssgProp.GetRowCellValue(x, gvAssgProp.Columns("PROPERTYID")))
                    Next

                    arrOld.Sort()
                    arrNew.Sort()
                    x = 0

                    For x = 0 To arrNew.Count - 1

                        If arrOld.BinarySearch(arrNew(x)) < 0 Then

                            arrAdd.Add(arrNew(x))
                        End If

                    Next

                    For x = 0 To arrOld.Count - 1
                        If arrNew.BinarySearch(arrOld(x)) < 0 Then
                            arrRmv.Add(arrOld(x))
                        End If
                    Next
                    If arrRmv.Count > 0 Then
                        ' For the Email profile, each removed id is looked up in gdAvailProp's
                        ' table to get its PROPERTYNAME, and removal is refused when that name
                        ' matches one of six protected property resources.
                        If Org_profilename = My.Resources.Profile_Email Then
                            Dim rmvIds As String = ""
                            Dim rmvdend As Boolean = False
                            If arrRmv.Count = 1 Then
                                ' Select returns every row with that PROPERTYID and (0) takes the
                                ' first; a single protected removal is reported by name with
                                ' message A395.
                                rmvIds = CType(CType(Me.gdAvailProp.DataSource, DataTable).Select("PROPERTYID='" & arrRmv(0) & "'")(0)("PROPERTYNAME"), String)
                                If rmvIds = My.Resources.Prop_CC Or rmvIds = My.Resources.Prop_FromEmail Or rmvIds = My.Resources.Prop_FromName Or rmvIds = My.Resources.Prop_Received Or rmvIds = My.Resources.Prop_Subject Or rmvIds = My.Resources.Prop_to Then
                                    rmvdend = True
                                    XtraMessageBox.Show(String.Format(MainModule.Message("A395"), rmvIds, Org_profilename), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                End If
                            Else
                                Dim rmvname As String
                                For Each rm As String In arrRmv
                                    ' With several removals the protected names are gathered as a
                                    ' quoted, comma-separated list: two protected names P and Q
                                    ' give "'P','Q'", which message A398 shows.
                                    If rmvIds = "" Then
                                        rmvname = CType(CType(Me.gdAvailProp.DataSource, DataTable).Select("PROPERTYID='" & rm & "'")(0)("PROPERTYNAME"), String)
                                        If rmvname = My.Resources.Prop_CC Or rmvname = My.Resources.Prop_FromEmail Or rmvname = My.Resources.Prop_FromName Or rmvname = My.Resources.Prop_Received Or rmvname = My.Resources.Prop_Subject Or rmvname = My.Resources.Prop_to Then
                                            rmvIds = "'" & rmvname & "'"
                                        End If
                                    Else
                                        rmvname = CType(CType(Me.gdAvailProp.DataSource, DataTable).Select("PROPERTYID='" & rm & "'")(0)("PROPERTYNAME"), String)

                                        If rmvname = My.Resources.Prop_CC Or rmvname = My.Resources.Prop_FromEmail Or rmvname = My.Resources.Prop_FromName Or rmvname = My.Resources.Prop_Received Or rmvname = My.Resources.Prop_Subject Or rmvname = My.Resources.Prop_to Then
                                            rmvIds = rmvIds & ",'" & CType(Me.gdAvailProp.DataSource, DataTable).Select("PROPERTYID='" & rm & "'")(0)("PROPERTYNAME") & "'"
                                        End If
                                    End If
                                Next
                                If rmvIds <> "" Then
                                    rmvdend = True
                                    XtraMessageBox.Show(String.Format(MainModule.Message("A398"), rmvIds, Org_profilename), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

                                End If
                            End If
                            ' The form-level lists are cleared on this exit and on the No answer
                            ' below because they are appended to on every save; clearing them lets
                            ' a later attempt rebuild them without duplicates.
                            If rmvdend Then
                                arrRmv.Clear()
                                arrAdd.Clear()
                                arrNew.Clear()
                                DefaultCursorSB()
                                Exit Sub
                            End If
                        End If
                        ' Any removal of assigned properties must be confirmed with message A266;
                        ' No abandons the save with the form left open.
                        If XtraMessageBox.Show(Message("A266"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            arrRmv.Clear()
                            arrAdd.Clear()
                            arrNew.Clear()
                            DefaultCursorSB()
                            Exit Sub
                        End If
                    End If
                    ' rmvMapid starts as Nothing, and in Visual Basic Nothing = "" is True, so the
                    ' first id is taken without a separator and later ones are joined with "♠".
                    ' Ids 3 and 6 give "3♠6", which is sent as "3♠6♠".
                    If arrRmvMapid.Count > 0 Then
                        If arrRmvMapid.Count = 1 Then
                            rmvMapid = arrRmvMapid(0).ToString()
                        Else
                            For Each row As String In arrRmvMapid
                                If rmvMapid = "" Then
                                    rmvMapid = row

                                Else
                                    rmvMapid = rmvMapid + ("♠") + row

                                End If
                            Next
                        End If
                    End If

                    Dim dsCount As New DataSet
                    ' The wait dialog opened here is closed after the last database step or in the
                    ' outer Catch.
                    WaitDialogFrm("Updating data", Nothing)
                    arrColname = New ArrayList


                    ' These 20 names match, in order, the 20 values added below: three profile
                    ' fields, five property lists, BLNFLUP, PRDID, eight external-index lists,
                    ' ISLIVEPROF and INDEXRELATION.
                    arrColname.Add("PFID")
                    arrColname.Add("PFNAME")
                    arrColname.Add("PFDESC")
                    arrColname.Add("PRNID")
                    arrColname.Add("PRNVAL")
                    arrColname.Add("PRNREQ")
                    arrColname.Add("PRNSEQ")
                    arrColname.Add("PRNNEW")
                    arrColname.Add("BLNFLUP")
                    arrColname.Add("PRDID")
                    arrColname.Add("ISEXTERNAL")
                    arrColname.Add("EXPROID")
                    arrColname.Add("EXDEPENDENTON")
                    arrColname.Add("EXQUERY")
                    arrColname.Add("EXLOOKUP")
                    arrColname.Add("DSNNAME")
                    arrColname.Add("COLNAME")
                    arrColname.Add("EXTIDS")
                    arrColname.Add("ISLIVEPROF")
                    arrColname.Add("INDEXRELATION")

                    arrPFInfo = New ArrayList
                    arrPFInfo.Add(strProfID)
                    arrPFInfo.Add(Trim(txtProfile.Text))
                    arrPFInfo.Add(Trim(txtDescr.Text))


                    ' Alongside the ids, defaults, flags and sequence numbers, this loop builds
                    ' the add list, with "1" where the row's id is in arrAdd; rows 20, 30, 40 with
                    ' arrAdd {40} give "0♠0♠1♠".
                    For intLoop = 0 To gvAssgProp.RowCount - 1
                        If intLoop = 0 Then
                            Seq = (intLoop + 1).ToString
                            extIds = gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString
                            If arrAdd.Contains(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString) = True Then
                                add = "1"

                            Else
                                add = "0"
                            End If
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DATA TYPE")).ToString.ToUpper(CL_En) = "DATE" Then
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString) = "" Then
                                    DefaultValue = ""
                                Else
                                    Dim dt1 As Date = New Date
                                    dt1 = CType(Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString), Date)
                                    Dim strMonth As String = dt1.Month().ToString
                                    Dim strYear As String = dt1.Year().ToString
                                    Dim strDay As String = dt1.Day().ToString

                                    If dt1.Month() < 10 Then
                                        strMonth = "0" & dt1.Month()
                                    End If
                                    If dt1.Day() < 10 Then
                                        strDay = "0" & dt1.Day()
                                    End If
                                    DefaultValue = strMonth & "/" & strDay & "/" & strYear

                                End If
                            Else
                                DefaultValue = Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString)

                            End If
                            ' This path compares the cell text case-sensitively with "True", which
                            ' is the text a Boolean cell gives through ToString.
                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("REQUIRED FIELD")).ToString = "True" Then
                                Reqd = "1"
                            Else
                                Reqd = "0"
                            End If
                        Else
                            Seq = Seq + ("♠") + (intLoop + 1).ToString
                            extIds = extIds + ("♠") + gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString
                            If arrAdd.Contains(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("PROPERTYID")).ToString) = True Then
                                add = add & ("♠") & "1"

                            Else
                                add = add & ("♠") & "0"
                            End If

                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DATA TYPE")).ToString.ToUpper(CL_En) = "DATE" Then
                                If Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString) = "" Then
                                    DefaultValue = DefaultValue + ("♠")
                                Else
                                    Dim dt1 As Date = New Date
                                    dt1 = CType(Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString), Date)
                                    Dim strMonth As String = dt1.Month().ToString
                                    Dim strYear As String = dt1.Year().ToString
                                    Dim strDay As String = dt1.Day().ToString

                                    If dt1.Month() < 10 Then
                                        strMonth = "0" & dt1.Month()
                                    End If
                                    If dt1.Day() < 10 Then
                                        strDay = "0" & dt1.Day()
                                    End If
                                    DefaultValue = DefaultValue + ("♠") + strMonth & "/" & strDay & "/" & strYear


                                End If
                            Else
                                DefaultValue = DefaultValue + ("♠") + Trim(gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("DEFAULT VALUE")).ToString)

                            End If

                            If gvAssgProp.GetRowCellValue(intLoop, gvAssgProp.Columns("REQUIRED FIELD")).ToString = "True" Then
                                Reqd = Reqd + ("♠") + "1"
                            Else
                                Reqd = Reqd + ("♠") + "0"
                            End If


                        End If

                    Next
                    If DefaultValue Is Nothing Then
                        DefaultValue = ""
                    End If
                    extIds = extIds + ("♠")
                    DefaultValue = DefaultValue + ("♠")
                    Reqd = Reqd + ("♠")
                    Seq = Seq + ("♠")
                    add = add & ("♠")
                    arrPFInfo.Add(extIds)
                    arrPFInfo.Add(DefaultValue)
                    arrPFInfo.Add(Reqd)
                    arrPFInfo.Add(Seq)
                    arrPFInfo.Add(add)
                    ' BLNFLUP is 1 only when some added property has a non-empty default value in
                    ' dtProp and the user answers Yes to message A243; in every other case it is
                    ' 0.
                    If arrAdd.Count > 0 Then


                        For Each temp As String In arrAdd
                            Dim propRows As Object = From n In dtProp Where n("PROPERTYID") = temp Select n
                            For Each temp1 As DataRow In propRows
                                If temp1("DEFAULT VALUE").ToString().Trim() <> "" Then
                                    blnExtProf = True
                                    Exit For
                                End If
                            Next
                            If blnExtProf Then
                                Exit For
                            End If
                        Next
                        If blnExtProf Then
                            If XtraMessageBox.Show(Message("A243"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                arrPFInfo.Add(1)
                            Else
                                arrPFInfo.Add(0)
                            End If
                        Else
                            arrPFInfo.Add(0)
                        End If
                    Else
                        arrPFInfo.Add(0)
                    End If

                    ' Removed property ids are joined into PRDID; with no removals the value sent
                    ' is a lone "♠".
                    If arrRmv.Count > 0 Then


                        For inti As Integer = 0 To arrRmv.Count - 1

                            If inti = 0 Then
                                strRmv = arrRmv(inti)
                            Else
                                strRmv = strRmv + ("♠") & arrRmv(inti)

                            End If
                        Next
                    Else
                        strRmv = ""
                    End If

                    strRmv = strRmv & ("♠")
                    arrPFInfo.Add(strRmv)

                    ' The profile's ISEXTERNAL flag is read before UPDATEPROFILE runs, with single
                    ' quotes in the id doubled for the SQL literal; if it was set, it is written
                    ' back as 1 after the updates.
                    Dim isExtnl = CBool(objDB.cmdExecuteScalar("SELECT ISEXTERNAL FROM PROFILE WHERE PROFILEID= '" & Replace(strProfID, "'", "''") & "'", False))

                    ' This repeats the insert path's external-index lists with each value trimmed,
                    ' and also collects each row's ID into strExtIds for EXTIDS. Trim on the
                    ' joined strings only strips outer whitespace, so the trailing "♠" remains.
                    Extns = ""
                    For inti As Integer = 0 To dt_exttable.Rows.Count - 1
                        If inti = 0 Then
                            Extns = dt_exttable.Rows(inti).Item("INDEXTYPE").ToString.Trim() & ("♠")
                            dvIndexID = dt_exttable.Rows(inti).Item("PROPERTYIDS").ToString.Trim() & ("♠")
                            dependentOn = dt_exttable.Rows(inti).Item("DEPENDENTON").ToString.Trim() & ("♠")
                            extQuery = dt_exttable.Rows(inti).Item("QUERY").ToString.Trim() & ("♠")
                            lookUpField = dt_exttable.Rows(inti).Item("LOOKUP").ToString.Trim() & ("♠")
                            dsnName = dt_exttable.Rows(inti).Item("DSNNAME").ToString.Trim() & ("♠")
                            colName = dt_exttable.Rows(inti).Item("COLUMN_LIST").ToString.Trim() & ("♠")
                            strExtIds = dt_exttable.Rows(inti).Item("ID").ToString.Trim() & ("♠")
                            indxRelation = IIf(dt_exttable.Rows(inti).Item("INDEXRELATION").ToString.Trim().ToUpperInvariant() = "TRUE", 1, 0) & ("♠")
                        Else
                            Extns = Extns + dt_exttable.Rows(inti).Item("INDEXTYPE").ToString.Trim() & ("♠")
                            dvIndexID = dvIndexID + dt_exttable.Rows(inti).Item("PROPERTYIDS").ToString.Trim() & ("♠")
                            dependentOn = dependentOn + dt_exttable.Rows(inti).Item("DEPENDENTON").ToString.Trim() & ("♠")
                            extQuery = extQuery + dt_exttable.Rows(inti).Item("QUERY").ToString.Trim() & ("♠")
                            lookUpField = lookUpField + dt_exttable.Rows(inti).Item("LOOKUP").ToString.Trim() & ("♠")
                            dsnName = dsnName + dt_exttable.Rows(inti).Item("DSNNAME").ToString.Trim() & ("♠")
                            colName = colName + dt_exttable.Rows(inti).Item("COLUMN_LIST").ToString.Trim() & ("♠")
                            strExtIds = strExtIds + dt_exttable.Rows(inti).Item("ID").ToString.Trim() & ("♠")
                            indxRelation = indxRelation & IIf(dt_exttable.Rows(inti).Item("INDEXRELATION").ToString.Trim().ToUpperInvariant() = "TRUE", 1, 0) & ("♠")
                        End If
                    Next
                    arrPFInfo.Add(Extns.Trim())
                    arrPFInfo.Add(dvIndexID.Trim())
                    arrPFInfo.Add(dependentOn.Trim())
                    arrPFInfo.Add(extQuery.Trim())
                    arrPFInfo.Add(lookUpField.Trim())
                    arrPFInfo.Add(dsnName.Trim())
                    arrPFInfo.Add(colName.Trim())
                    arrPFInfo.Add(strExtIds.Trim())
                    arrPFInfo.Add(blnisliveprofile)
                    arrPFInfo.Add(indxRelation.Trim())
                    Try
                        objDB.storeProcedureNonQuery("UPDATEPROFILE", arrColname, arrPFInfo)

                    Catch ex As Exception
                        Throw

                    End Try

                    STRPROFNM_final = Trim(txtProfile.Text)
                    ' The lists are cleared and refilled with six name and value pairs for the
                    ' mapping procedure.
                    arrPFInfo.Clear()
                    arrColname.Clear()
                    ' The mapping procedure runs only when dtprofMap had at least one row or at
                    ' least one mapping id was removed; otherwise no mapping change is sent.
                    If Not remappedto Is Nothing Or Not rmvMapid Is Nothing Then
                        arrColname.Add("PROFILEID")
                        arrPFInfo.Add(strProfID)
                        arrColname.Add("MAPPEDTO")
                        If Not remappedto Is Nothing Then
                            arrPFInfo.Add(remappedto + "♠")
                        Else
                            arrPFInfo.Add(DBNull.Value)
                        End If
                        arrColname.Add("FORMAT")
                        If Not format Is Nothing Then
                            arrPFInfo.Add(format + "♠")
                        Else
                            arrPFInfo.Add(DBNull.Value)
                        End If
                        arrColname.Add("FORMATNAME")
                        If Not formatname Is Nothing Then
                            arrPFInfo.Add(formatname + "♠")
                        Else
                            arrPFInfo.Add(DBNull.Value)
                        End If

                        arrColname.Add("MAPID")
                        If Not mapid Is Nothing Then
                            arrPFInfo.Add(mapid + "♠")
                        Else
                            arrPFInfo.Add(DBNull.Value)
                        End If

                        arrColname.Add("LOCKED")
                        If Not locked Is Nothing Then
                            arrPFInfo.Add(locked + "♠")
                        Else
                            arrPFInfo.Add(DBNull.Value)
                        End If
                        arrColname.Add("MAPIDREMOVE")
                        If rmvMapid Is Nothing Then
                            arrPFInfo.Add(DBNull.Value)
                        Else
                            arrPFInfo.Add(rmvMapid + "♠")
                        End If
                        objDB.storeProcedureNonQuery("ADDUPDATEPROFILEPROPMAP", arrColname, arrPFInfo)

                    End If
                    ' This runs after both procedure calls, so a profile read as external before
                    ' the update ends with ISEXTERNAL set to 1.
                    If isExtnl Then
                        objDB.cmdExecuteNonQuery("UPDATE PROFILE SET ISEXTERNAL= 1 WHERE PROFILEID='" & Replace(strProfID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    End If

                    ' For each entry in dt_removerow, this deletes the external detail rows of
                    ' this profile whose comma-separated PROPERTYIDS hold that entry as a whole item.
                    For inti As Integer = 0 To dt_removerow.Count - 1
                        ' Wrapping PROPERTYIDS in commas lets the pattern match whole items only:
                        ' for stored "12,34", entry 34 matches ",12,34," through "%,34,%", while
                        ' entry 3 does not.
                        objDB.cmdExecuteNonQuery("DELETE FROM EXT_PROFILE_DETAIL WHERE ',' || PROPERTYIDS || ',' LIKE '%," & Replace(Convert.ToString(dt_removerow(inti)), "'", "''") & ",%' " & "AND PROFILEID='" & Replace(strProfID, "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                    Next


                    ' DialogResult is set to OK only after every database step has finished, so a
                    ' caller sees OK only for a completed update.
                    WaitDialogFormClose(False)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    DefaultCursorSB()
                Else
                    XtraMessageBox.Show(MainModule.Message("A13"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If

            End If

        Catch ex As Exception
            ' Errors from any step, including the rethrown procedure errors, are logged, shown in
            ' full only when show_error is True, and followed by objDB.MemoryRefresh; the wait
            ' dialog and cursor are then reset, and the form still closes.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            objDB.MemoryRefresh()
            WaitDialogFormClose(False)
            DefaultCursorSB()
        Finally
            ' Finally drops both lists whether the save finished, stopped at a check or failed.
            arrPFInfo = Nothing
            arrColname = Nothing
        End Try
        ' This is reached after a completed save or a caught error, but not after an Exit Sub,
        ' since Exit Sub leaves the method once Finally has run.
        Me.Close()

    End Sub

#End Region

End Class
