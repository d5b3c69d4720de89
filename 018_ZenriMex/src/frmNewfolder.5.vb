' Creates one new folder for each top-level row of a folder template, through the NEWFOLDER stored
' procedure. For each template row it builds a parameter set from three sources: the form's
' fields, the template row (optionally replaced by the parent folder's security, audit and profile
' ids), and the property grid of PropProf. The new folder's id comes back from that call. That id
' is then used to link the folder to its template row, to add a cabinet restriction when the
' template has one, and finally to call InsertTemplateSubFolder. All queries share one DataSet,
' and named tables in it are dropped and refilled on each pass.
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DVCommon
Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Import From Folder Template"
    Private Sub ImportFromFolderTemplate()
        Try
            ' The starting value is replaced at once by GetMappedFolder, and only that result is
            ' used as the parent id for FHEAD and the parent-setting lookup below.
            Dim ftParentId As String = StrParentId
            ftParentId = GetMappedFolder()
            Dim ds As New DataSet
            Dim i As Integer
            ' Only template rows with no FOLDERHEADER are read, and the template id comes from
            ' txtName.Tag; embedded single quotes are doubled so the literal stays intact. Each
            ' returned row produces exactly one NEWFOLDER call, and an empty result creates
            ' nothing.
            objDB.cmdDataset("SELECT * FROM FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Replace(CStr(txtName.Tag), "'", "''") & "' AND FOLDERHEADER IS NULL ", ds, "FOLDERTEMPLATE")
            For i = 0 To ds.Tables("FOLDERTEMPLATE").Rows.Count - 1
                ' These six lists are parallel: entry k of pFields, pValues, pDir, pType and
                ' pLevel together describe one procedure parameter. Every Add block below must
                ' therefore add to all of them in the same order, or names and values shift. pSize
                ' starts empty and is read back after the call.
                Dim pFields As New ArrayList
                Dim pValues As New ArrayList
                Dim pSize As New ArrayList
                Dim pDir As New ArrayList
                Dim pType As New ArrayList
                Dim pLevel As New ArrayList
                pFields.Add("OPERATION")
                pValues.Add("IMPORT")
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(10)

                pFields.Add("FOLDER_STATUS")
                pValues.Add("NEWFOLDER")
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(10)

                pFields.Add("SRCFID")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)


                pFields.Add("UID")
                pValues.Add(strUserId)
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(6)

                pFields.Add("FHEAD")
                ' An empty parent id is sent as DBNull, so the folder gets no FHEAD value rather
                ' than an empty string.
                pValues.Add(IIf(ftParentId = "", DBNull.Value, ftParentId))
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)


                pFields.Add("FNAME")
                pValues.Add(txtName.Text.Trim)
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(250)

                pFields.Add("FDESC")
                pValues.Add(txtDesc.Text)
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(500)

                pFields.Add("SECTIONID")
                ' An unset or empty section lookup sends DBNull instead of an empty id.
                If (lkupSection.EditValue Is Nothing OrElse lkupSection.EditValue = "") Then
                    pValues.Add(DBNull.Value)
                Else
                    pValues.Add(lkupSection.EditValue)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)


                ' The parent's ids are fetched only if at least one APPLYPARENT flag is set. Any
                ' PARENTSETTING table left by the previous template row is removed first, so stale
                ' ids cannot carry over.
                If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTPROFILE") = True Or ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True Or ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True Then
                    If ds.Tables.Contains("PARENTSETTING") Then ds.Tables.Remove("PARENTSETTING")
                    objDB.cmdDataset("SELECT SECURITYID,AUDITID,PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID = '" & Replace(ftParentId, "'", "''") & "'", ds, "PARENTSETTING")
                End If

                pFields.Add("SEID")
                ' AndAlso matters here: when APPLYPARENTSECURITY is false, PARENTSETTING may not
                ' exist in this pass, and the second test is never reached.
                If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True AndAlso ds.Tables("PARENTSETTING").Rows.Count > 0 Then
                    ' Rows(0) needs a FOLDERSTRUCTURE row for ftParentId. If there is none, the
                    ' template row's own value is used instead.
                    pValues.Add(ds.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString)
                Else
                    pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("SECURITYID").ToString)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)

                pFields.Add("SEFLAG")
                pValues.Add(True)
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("RIGHTVALUE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("USERVALUE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)


                pFields.Add("PFID")
                ' Same rule as SEID: the parent's PROFILEID is used only if the flag is set and
                ' the parent row was found; otherwise the template's own PROFILEID is used.
                If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTPROFILE") = True AndAlso ds.Tables("PARENTSETTING").Rows.Count > 0 Then
                    pValues.Add(ds.Tables("PARENTSETTING").Rows(0).Item("PROFILEID").ToString)
                Else
                    pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("PROFILEID").ToString)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)


                pFields.Add("PROFILEVALUE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("DEFAULTVALUE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("PFFLAG")
                pValues.Add(True)
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)


                pFields.Add("ATID")
                ' Same rule again for AUDITID, so each of the three ids can come independently
                ' from the parent or from the template.
                If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True AndAlso ds.Tables("PARENTSETTING").Rows.Count > 0 Then
                    pValues.Add(ds.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString)
                Else
                    pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("AUDITID").ToString)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)

                pFields.Add("ATFLAG")
                pValues.Add(True)
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("AUDITVALUE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                ' CUSTOMISETABLE is refilled for each template row, holding the property and order
                ' ids stored for that row's FILEFOLDERID.
                If ds.Tables.Contains("CUSTOMISETABLE") Then ds.Tables.Remove("CUSTOMISETABLE")
                objDB.cmdDataset("SELECT  FS.FOLDERID AS FOLTEMPLATEID,PROPERTYID,ORDERID,USERID FROM FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & Replace(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString(), "'", "''") & "'", ds, "CUSTOMISETABLE")

                Dim pIndexs As String = ""
                Dim pOrderIndexs As String = ""
                ' Builds two comma-terminated lists in row order. For example, rows (PROPERTYID 3,
                ' ORDERID 1) and (7, 2) give "3,7," and "1,2,". Both branches append the same way;
                ' with no rows, both strings stay empty.
                For j = 0 To ds.Tables("CUSTOMISETABLE").Rows.Count - 1
                    If pIndexs = "" Then
                        pIndexs = ds.Tables("CUSTOMISETABLE").Rows(j).Item("PROPERTYID") & ","
                        pOrderIndexs = ds.Tables("CUSTOMISETABLE").Rows(j).Item("ORDERID") & ","
                    Else
                        pIndexs = pIndexs & ds.Tables("CUSTOMISETABLE").Rows(j).Item("PROPERTYID") & ","
                        pOrderIndexs = pOrderIndexs & ds.Tables("CUSTOMISETABLE").Rows(j).Item("ORDERID") & ","
                    End If
                Next

                pFields.Add("PROPERTYVALUES")
                ' An empty list is sent as DBNull rather than "".
                If pIndexs = "" Then
                    pValues.Add(DBNull.Value)
                Else
                    pValues.Add(pIndexs)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("ORDERINDEX")
                If pOrderIndexs = "" Then
                    pValues.Add(DBNull.Value)
                Else
                    pValues.Add(pOrderIndexs)
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("PROFILEID")
                pValues.Add(PropProf.ProfileId)
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(6)

                pFields.Add("PROPERTYIDS")

                Dim pLst As New ArrayList
                ' The live master property ids decide below which live grid rows are included.
                pLst = PropProf.GetLiveMasterPropIDs

                Dim strPropIDs As String
                Dim strPropVals As String
                Dim bFirstProp As Boolean = True
                ' A grid row is included if ISLIVE is false, or if it is live and its PROPERTYID
                ' is in the live master list; other live rows are skipped. Ids and values are
                ' joined with "♠" in the same order, so position n in one string matches position
                ' n in the other.
                For pCountIndex As Integer = 0 To PropProf.gvProfile.RowCount - 1
                    If Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, Me.PropProf.gvProfile.Columns("ISLIVE")) = False OrElse (Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, Me.PropProf.gvProfile.Columns("ISLIVE")) = True And pLst.Contains(Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYID").ToString)) Then
                        If bFirstProp Then
                            bFirstProp = False
                            strPropIDs = Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, Me.PropProf.gvProfile.Columns("PROPERTYID"))
                            ' Date-typed values go through CDate and then String_to_Date. A blank
                            ' date still adds an empty slot, so the values stay aligned with the
                            ' ids.
                            If Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                                If Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE").ToString.Trim() <> "" Then
                                    strPropVals = String_to_Date(CDate(Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE")))
                                Else
                                    strPropVals = ""
                                End If
                            Else
                                strPropVals = Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE").ToString.Trim()
                            End If

                        Else
                            ' Later rows are prefixed with the separator. For example, P1 with "A"
                            ' followed by P2 with a blank value gives ids "P1♠P2" and values "A♠".
                            strPropIDs = strPropIDs & "♠" & Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, Me.PropProf.gvProfile.Columns("PROPERTYID"))
                            If Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                                If Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE").ToString.Trim() <> "" Then
                                    strPropVals = strPropVals & "♠" & String_to_Date(CDate(Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE")))
                                Else
                                    strPropVals = strPropVals & "♠"
                                End If
                            Else
                                strPropVals = strPropVals & "♠" & Me.PropProf.gvProfile.GetRowCellValue(pCountIndex, "PROPERTYVALUE").ToString.Trim()
                            End If

                        End If
                    End If
                Next

                ' If every collected value is blank, PROPERTYIDS becomes DBNull. Otherwise a
                ' trailing "♠" is added, so the earlier example sends "P1♠P2♠".
                If Replace(strPropVals, "♠", "") = "" Then
                    pValues.Add(DBNull.Value)
                Else
                    pValues.Add(strPropIDs & "♠")
                End If
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("PROPERTYVALS")
                ' PROPERTYVALS always gets the trailing separator, even when PROPERTYIDS was set
                ' to DBNull. The example sends "A♠♠".
                pValues.Add(strPropVals & "♠")
                pDir.Add(1)

                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(1000)


                pFields.Add("CREATEDDATE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.DateTime)
                pLevel.Add(8)

                pFields.Add("MODIFIEDDATE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.DateTime)
                pLevel.Add(8)

                pFields.Add("ACCESSEDDATE")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.DateTime)
                pLevel.Add(8)

                pFields.Add("FOLDERID")
                pValues.Add(DBNull.Value)
                pDir.Add(2) 'output value
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)


                pFields.Add("ICONID")
                ' The icon id is taken from PictIcon.Tag and sent as an Int.
                pValues.Add(PictIcon.Tag)
                pDir.Add(1)
                pType.Add(SqlDbType.Int)
                pLevel.Add(2)

                pFields.Add("ALERTFLAG")
                pValues.Add(False)  'alertFlag
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("ALERTNAME")
                pValues.Add(DBNull.Value)  'alertName
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(250)

                pFields.Add("ALERTVALUE")
                pValues.Add(DBNull.Value)  'alertValue
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1000)

                pFields.Add("FREQTYPE")
                pValues.Add(DBNull.Value)  'frequency type
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(20)

                pFields.Add("FREQDAY")
                pValues.Add(DBNull.Value)  'frequency day
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(10)

                pFields.Add("FREQTIME")
                pValues.Add(DBNull.Value)  'frequency time
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(10)

                pFields.Add("AUDITINHERIT")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("NOTES")
                pValues.Add(txtNotes.Text)
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                ' The declared size of NOTES is the current text length, so empty notes are
                ' declared with size 0.
                pLevel.Add(txtNotes.Text.Length)

                pFields.Add("COLSHOWTOALL")
                pValues.Add(1)
                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("FLAGID")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.Int)
                pLevel.Add(4)

                pFields.Add("WFID")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.Char)
                pLevel.Add(10)

                pFields.Add("DISPLAYPROFILE")

                pValues.Add(0)

                pDir.Add(1)
                pType.Add(SqlDbType.Bit)
                pLevel.Add(1)

                pFields.Add("STARTFROM")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.VarChar)
                pLevel.Add(1)

                pFields.Add("DOCID")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(1)

                pFields.Add("USEREMAIL")
                pValues.Add(DBNull.Value)
                pDir.Add(1)
                pType.Add(SqlDbType.NVarChar)
                pLevel.Add(1)


                ' FOLDERID is the only parameter with direction 2, and it is the one whose value
                ' is read back after this call.
                objDB.storeProcedureNonQuery("NEWFOLDER", pFields, pValues, pDir, pSize, pType, pLevel)

                ' The new folder's id is read from the first entry of pSize, which was passed in
                ' empty; every later step in this pass keys on this id.
                Dim pFileFolderId As String = pSize(0)

                pFields.Clear()
                pValues.Clear()
                pDir.Clear()
                pSize.Clear()
                pType.Clear()
                pLevel.Clear()

                ' The link call takes only names and values, so fresh lists replace the cleared
                ' ones; the direction, size, type and length lists are not used again in this
                ' pass.
                pFields = New ArrayList
                pValues = New ArrayList
                pFields.Add("FILEFOLDERID")
                pValues.Add(pFileFolderId)

                pFields.Add("FILEFOLDERTEMPLATEID")
                ' Links the new folder to the template row it came from, by that row's
                ' FILEFOLDERID.
                pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString)

                objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", pFields, pValues)

                'Restriction
                pFields.Clear()
                pValues.Clear()
                ' A restriction is added only when RESTRICTIONID is neither DBNull nor blank. The
                ' restriction gets the template's RESTRICTIONICONID, not the folder's own icon.
                If Not IsDBNull(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID")) AndAlso ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID").ToString.Trim <> "" Then
                    pFields.Add("FOLDERID")
                    pValues.Add(pFileFolderId)
                    pFields.Add("TEMPLATEID")
                    pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID"))
                    pFields.Add("ICONID")
                    pValues.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONICONID"))
                    objDB.storeProcedureNonQuery("ADDCABINETRESTRICTION", pFields, pValues)
                    pFields.Clear()
                    pValues.Clear()
                End If
                ' Passes the template row's FILEFOLDERID together with the new folder id, so
                ' InsertTemplateSubFolder works beneath the folder just created.
                InsertTemplateSubFolder(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString, pFileFolderId)
            Next
        Catch ex As Exception
            ' Any exception leaves the loop, so template rows after the failing one are not
            ' processed. The full exception text is always logged, and it is shown to the user
            ' only when show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
