' Creates one folder for each row of an imported CSV table (dtt), under StrParentId, by calling
' the NEWFOLDER stored procedure. Security, profile and audit ids, and the property and order
' lists, come from the folder template named in txtName.Tag. Index values come from
' dtProfileIndex: each row's PROPERTYVALUE is either a CSV column name or a literal. Template
' folders also get a template link, an optional cabinet restriction, and subfolders from
' InsertTemplateSubFolder. Numeric dynamic indexes in PropProf.dtProp are refreshed before the
' first insert and again after every insert.
Imports MelranexBL
Imports CustomEditor
Imports DVCommon
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Export
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils
Imports System.Globalization

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods Create Folders from CSV"
    ''' <summary>
    ''' Works on the form state already loaded (dtt, dtProfileIndex, StrParentId, txtName.Tag and
    ''' the CSV option controls). It reassigns dtt, ProfileTId, SecurityTid, AuditTid and
    ''' blnAuditInherit as side effects. Any exception ends the whole import at that point, so rows
    ''' after the failing one are not created.
    ''' </summary>
    Private Sub CreateFolderFromCSV()
        Try
            Dim NewFolderId As String
            ' Unchecked means dtt is used as it stands; dtCSV then refers to the same table rather
            ' than a copy.
            If ckbHeader.Checked = False Then
                dtCSV = dtt
            Else
                ' This empty row becomes row 0 and takes the column names below, so each data row
                ' i of dtt lands at i + 1 in dtCSV.
                dtCSV.Rows.Add()
                'set header
                For i As Integer = 0 To dtt.Columns.Count - 1
                    ' Columns are named from the items of cmbColumnName by position, so item i
                    ' must line up with dtt column i. The same name is also written into row 0, so
                    ' that row is later processed like any CSV row.
                    dtCSV.Columns.Add(cmbColumnName.Properties.Items(i))
                    dtCSV.Rows(0)(i) = cmbColumnName.Properties.Items(i)
                Next
                'set detail
                For i As Integer = 0 To dtt.Rows.Count - 1
                    dtCSV.Rows.Add()
                    For j As Integer = 0 To dtt.Columns.Count - 1
                        dtCSV.Rows(i + 1)(j) = dtt.Rows(i)(j)
                    Next
                Next
            End If
            ' From here on every lookup uses dtt, which is the header-extended table when
            ' ckbHeader is checked.
            dtt = dtCSV
            Dim row1 As DataRow
            ' Only rows with PROPERTYFLAG "3" and DATATYPE exactly "Numeric" (case-sensitive here)
            ' are touched. Each such row gets a freshly evaluated PROPERTYVALUE, and its
            ' DYNAMIC_TAGS is rewritten to the text returned by UpdateNumericIndex.
            For Each row1 In PropProf.dtProp.Rows
                If row1("PROPERTYFLAG") = "3" And row1("DATATYPE") = "Numeric" Then
                    'Here we assign the numeric index value to numeric index before inserting record into database
                    row1("PROPERTYVALUE") = PropProf.EVALUATE_DYNAMIC_INDEX(row1("DYNAMIC_TAGS").ToString, row1("DATATYPE").ToString)
                    'Here we store the system updated numeric value into DYNAMIC_TAGS before inserting record into database
                    Dim UpdatedText As String = PropProf.UpdateNumericIndex(row1("PROPERTYID"), row1("PROPERTYVALUE"), row1("DYNAMIC_TAGS").ToString) 'get the updated Text
                    row1("DYNAMIC_TAGS") = UpdatedText
                End If
            Next

            'set parent
            Dim PropertyTids As String = ""
            ' Both lists end with a comma after every entry. For example, template rows with order
            ' ids 1 and 2 give PropOrderIds "1,2,".
            Dim PropOrderIds As String = ""
            ' Template settings are read only when a template was chosen; otherwise the Tid fields
            ' keep whatever values they already held.
            If Not txtName.Tag Is Nothing Then
                Dim dtSubTemplate As DataTable
                ' Only the template's top-level row (FOLDERHEADER IS NULL) is used, and only its
                ' first row if several match. Single quotes are doubled so the id stays inside the
                ' SQL literal.
                dtSubTemplate = objDB.cmdDataTable("SELECT PROFILEID,SECURITYID,AUDITID,AUDITINHERIT,FILEFOLDERID FROM FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Replace(CStr(txtName.Tag), "'", "''") & "' AND FOLDERHEADER IS NULL ")
                If dtSubTemplate.Rows.Count > 0 Then
                    ProfileTId = dtSubTemplate.Rows(0)("PROFILEID").ToString()
                    SecurityTid = dtSubTemplate.Rows(0)("SECURITYID").ToString()
                    AuditTid = dtSubTemplate.Rows(0)("AUDITID").ToString()
                    Dim audInherit As String = dtSubTemplate.Rows(0)("AUDITINHERIT").ToString
                    ' An empty AUDITINHERIT, which is also what ToString gives for DBNull, counts
                    ' as False. Any other text must be parsable by Convert.ToBoolean or the import
                    ' stops in the Catch.
                    If audInherit = "" Then
                        blnAuditInherit = False
                    Else
                        blnAuditInherit = Convert.ToBoolean(audInherit)
                    End If
                    Dim dtAssignIndex As DataTable
                    ' Reads the property ids and order ids set on the template's own folder id.
                    ' Row order follows whatever the database returns, and both lists are built
                    ' from that same order.
                    dtAssignIndex = objDB.cmdDataTable("SELECT  FS.FOLDERID AS FOLTEMPLATEID,PROPERTYID,ORDERID,USERID FROM FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & Replace(dtSubTemplate.Rows(0)("FILEFOLDERID").ToString(), "'", "''") & "'")
                    ' Each row appends one entry to both strings, so position k in PropertyTids
                    ' matches position k in PropOrderIds.
                    For i As Integer = 0 To dtAssignIndex.Rows.Count - 1
                        If PropertyTids = "" Then
                            PropertyTids = dtAssignIndex.Rows(i)("PROPERTYID") & ","
                            PropOrderIds = dtAssignIndex.Rows(i)("ORDERID") & ","
                        Else
                            PropertyTids = PropertyTids & dtAssignIndex.Rows(i)("PROPERTYID") & ","
                            PropOrderIds = PropOrderIds & dtAssignIndex.Rows(i)("ORDERID") & ","
                        End If
                    Next
                    dtAssignIndex.Dispose()
                End If
                dtSubTemplate.Dispose()
            End If
            ' One NEWFOLDER call per CSV row. A row is skipped when the duplicate check matches.
            For i As Integer = 0 To dtt.Rows.Count - 1
                ' The folder name is read from the column whose name is currently selected in
                ' cmbColumnName. A DBNull cell cannot be assigned to a String and will throw.
                Dim strFName As String = dtt.Rows(i).Item(cmbColumnName.Text.ToString)
                strFName = strFName.Trim
                Dim FDesc As String = txtDescCSV.Text
                Dim Notes As String = txtNotesCSV.Text.Trim
                'Check for existing name
                If objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) = N'" & Replace(Trim(strFName.ToUpper), "'", "''") & "' AND FOLDERHEADER  " & IIf(StrParentId = "", " IS NULL", " = '" & Replace(StrParentId, "'", "''") & "'") & " AND FOLDERDELETEFLAG <> 'Y'", False) <> "-1" Then
                    WriteLog("Duplicate name: ")
                    Continue For
                End If
                ' These lists are parallel: each parameter adds exactly one entry to Columns,
                ' Values, Params, Types and Sizes. Adding or removing a parameter means changing
                ' all five at the same index.
                Dim Columns As New ArrayList
                Dim Values As New ArrayList
                Dim Params As New ArrayList
                Dim ReturnValues As New ArrayList
                Dim Types As New ArrayList
                Dim Sizes As New ArrayList
                Columns.Add("OPERATION")
                Values.Add("IMPORT")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(10)

                Columns.Add("FOLDER_STATUS")
                Values.Add("NEWFOLDER")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(10)

                Columns.Add("SRCFID")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("UID")
                Values.Add(strUserId)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(6)

                Columns.Add("FHEAD")
                ' A blank parent is sent as DBNull so the folder is created at the root, which
                ' matches the IS NULL branch of the duplicate check.
                Values.Add(IIf(StrParentId = "", System.DBNull.Value, StrParentId))
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("FNAME")
                Values.Add(strFName)
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(250)

                Columns.Add("FDESC")
                Values.Add(FDesc)
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(500)

                Columns.Add("SECTIONID")
                ' An empty section lookup is sent as DBNull rather than an empty string.
                If lkupSectionCSV.EditValue Is Nothing OrElse lkupSectionCSV.EditValue = "" Then
                    Values.Add(System.DBNull.Value)
                    Params.Add(1)
                    Types.Add(SqlDbType.Char)
                    Sizes.Add(10)
                Else
                    Values.Add(lkupSectionCSV.EditValue)
                    Params.Add(1)
                    Types.Add(SqlDbType.Char)
                    Sizes.Add(10)
                End If

                Columns.Add("SEID")
                ' SecurityTid, ProfileTId and AuditTid are the template values read above. Without
                ' a template they keep their earlier values.
                Values.Add(SecurityTid)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("SEFLAG")
                Values.Add(False)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("RIGHTVALUE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("USERVALUE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("PFID")
                Values.Add(ProfileTId)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("PROFILEVALUE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("DEFAULTVALUE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("PFFLAG")
                Values.Add(True)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("ATID")
                Values.Add(AuditTid)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("ATFLAG")
                Values.Add(True)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("AUDITVALUE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(1000)

                Columns.Add("PROPERTYVALUES")
                ' Without template property settings, both lists are sent as DBNull instead of an
                ' empty string.
                If PropertyTids = "" Then
                    Values.Add(System.DBNull.Value)

                Else
                    Values.Add(PropertyTids)
                End If

                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("ORDERINDEX")
                If PropOrderIds = "" Then
                    Values.Add(System.DBNull.Value)

                Else
                    Values.Add(PropOrderIds)
                End If

                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("PROFILEID")
                Values.Add(lkpProfile.EditValue)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(6)
                'set index
                Columns.Add("PROPERTYIDS")
                ' The next loop builds two "♠"-joined strings, one of property ids and one of
                ' values, in dtProfileIndex row order. It also stores each row's resolved value in
                ' PROPERTYVALUEFORINHERIT for the template subfolders.
                Dim PropIndexId As String
                Dim dtvalue As String
                Dim intPValue As Integer = 0
                Dim dtvTemp As String = ""
                Dim PropertyValues As New ArrayList
                Dim ReadMasterPropertyIDS As ArrayList = PropProf.GetLiveMasterPropIDs()
                ' Row 0 starts both strings and later rows append "♠" plus their part. For
                ' example, two properties resolving to "Acme" and "5" give dtvalue "Acme♠5".
                For pcount As Integer = 0 To dtProfileIndex.Rows.Count - 1
                    'property id string
                    If pcount = 0 Then
                        PropIndexId = dtProfileIndex.Rows(pcount)("PROPERTYID").ToString()
                        ' DATATYPE is uppercased before comparing, so "Text" and "TEXT" both
                        ' match. A type outside the four handled here adds nothing to either
                        ' string for that row.
                        If dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "TEXT" OrElse dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "USERGROUP" Then
                            ' When PROPERTYVALUE names a CSV column, the value comes from the
                            ' current CSV row. Otherwise PROPERTYVALUE itself is used as a literal
                            ' shared by all rows.
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                dtvalue = dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString()
                            Else
                                dtvalue = dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString()
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "NUMERIC" Then
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                ' When the text does not parse, TryParse leaves intPValue at 0, so
                                ' a non-numeric cell is stored as "0".
                                Integer.TryParse(dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString(), intPValue)
                                dtvalue = intPValue
                            Else
                                Integer.TryParse(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString(), intPValue)
                                dtvalue = intPValue
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "STATIC" Then
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                dtvalue = dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString()
                            Else
                                dtvalue = dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString()
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "DATE" Then
                            Dim dtindexvalue As DateTime
                            ' Only US month/day/year forms with a four-digit year are accepted,
                            ' parsed with the invariant culture.
                            Dim formats() As String = {"MM/dd/yyyy", "M/dd/yyyy", "MM/d/yyyy", "M/d/yyyy"}
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                DateTime.TryParseExact(dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, dtindexvalue)
                                ' When parsing fails, dtindexvalue is DateTime.MinValue (year 1),
                                ' and the value becomes the empty dtvTemp.
                                If dtindexvalue.Year.ToString = "01" Or dtindexvalue.Year.ToString = "1" Then
                                    dtvalue = dtvTemp
                                Else
                                    ' The date is rewritten without leading zeros. For example,
                                    ' "03/07/2024" is stored as "3/7/2024".
                                    dtvalue = dtindexvalue.Month.ToString & "/" & dtindexvalue.Day.ToString & "/" & dtindexvalue.Year.ToString
                                End If
                            Else
                                DateTime.TryParseExact(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, dtindexvalue)
                                If dtindexvalue.Year.ToString = "1" Then
                                    dtvalue = dtvTemp
                                Else
                                    dtvalue = dtindexvalue.Month.ToString & "/" & dtindexvalue.Day.ToString & "/" & dtindexvalue.Year.ToString
                                End If
                            End If
                        End If
                        ' For the first property the whole dtvalue is that row's value, so it is
                        ' stored directly.
                        dtProfileIndex.Rows(pcount)("PROPERTYVALUEFORINHERIT") = dtvalue
                    Else
                        ' Ids and values grow in step, so the k-th id always pairs with the k-th
                        ' value when split on "♠".
                        PropIndexId &= "♠" & dtProfileIndex.Rows(pcount)("PROPERTYID").ToString()
                        If dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "TEXT" OrElse dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "USERGROUP" Then
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                dtvalue &= "♠" & dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString()
                            Else
                                dtvalue &= "♠" & dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString()
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "NUMERIC" Then
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                Integer.TryParse(dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString(), intPValue)
                                dtvalue &= "♠" & CStr(intPValue)
                            Else
                                Integer.TryParse(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString(), intPValue)
                                dtvalue &= "♠" & CStr(intPValue)
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "STATIC" Then
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                dtvalue &= "♠" & dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString()
                            Else
                                dtvalue &= "♠" & dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString()
                            End If
                        ElseIf dtProfileIndex.Rows(pcount)("DATATYPE").ToString.ToUpper(MainModule.Cl_En) = "DATE" Then
                            Dim dtindexvalue As DateTime
                            Dim formats() As String = {"MM/dd/yyyy", "M/dd/yyyy", "MM/d/yyyy", "M/d/yyyy"}
                            If dtt.Columns.Contains(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString) Then
                                DateTime.TryParseExact(dtt.Rows(i).Item(dtProfileIndex.Rows(pcount)("PROPERTYVALUE")).ToString(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, dtindexvalue)
                                If dtindexvalue.Year.ToString = "01" Or dtindexvalue.Year.ToString = "1" Then
                                    dtvalue += "♠" & dtvTemp
                                Else
                                    dtvalue += "♠" & dtindexvalue.Month.ToString & "/" & dtindexvalue.Day.ToString & "/" & dtindexvalue.Year.ToString
                                End If
                            Else
                                DateTime.TryParseExact(dtProfileIndex.Rows(pcount)("PROPERTYVALUE").ToString(), formats, CultureInfo.InvariantCulture, DateTimeStyles.None, dtindexvalue)
                                If dtindexvalue.Year.ToString = "1" Then
                                    dtvalue += "♠" & dtvTemp
                                Else
                                    dtvalue += "♠" & dtindexvalue.Month.ToString & "/" & dtindexvalue.Day.ToString & "/" & dtindexvalue.Year.ToString
                                End If
                            End If
                        End If
                        ' Takes only this property's part: the text after the last "♠", trimmed.
                        ' For "Acme♠5" this is "5".
                        dtProfileIndex.Rows(pcount)("PROPERTYVALUEFORINHERIT") = dtvalue.Substring(dtvalue.LastIndexOf("♠") + 1).Trim()
                    End If
                Next pcount

                ' If every value is empty, the ids are sent as DBNull. PROPERTYVALS below is still
                ' sent, holding only separators.
                If Replace(dtvalue, "♠", "") = "" Then
                    Values.Add(System.DBNull.Value)

                    Params.Add(1)
                    Types.Add(SqlDbType.VarChar)
                    Sizes.Add(1000)
                Else
                    ' A trailing "♠" is appended to both the id and value strings, so "Acme♠5" is
                    ' sent as "Acme♠5♠".
                    Values.Add(PropIndexId & "♠")

                    Params.Add(1)
                    Types.Add(SqlDbType.VarChar)
                    Sizes.Add(1000)
                End If

                Columns.Add("PROPERTYVALS")
                Values.Add(dtvalue & "♠")
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(1000)

                Columns.Add("CREATEDDATE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.DateTime)
                Sizes.Add(8)

                Columns.Add("MODIFIEDDATE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.DateTime)
                Sizes.Add(8)

                Columns.Add("ACCESSEDDATE")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.DateTime)
                Sizes.Add(8)

                ' FOLDERID is the only entry marked 2 rather than 1. After the call, the first
                ' entry of ReturnValues is read as the new folder's id.
                Columns.Add("FOLDERID")
                Values.Add(System.DBNull.Value)
                Params.Add(2)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("ICONID")
                ' The icon id is taken from PictIconCSV.Tag and sent as an Int.
                Values.Add(PictIconCSV.Tag)
                Params.Add(1)
                Types.Add(SqlDbType.Int)
                Sizes.Add(2)

                Columns.Add("ALERTFLAG")
                Values.Add(False)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("ALERTNAME")
                Values.Add("")
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(250)

                Columns.Add("ALERTVALUE")
                Values.Add("")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1000)

                Columns.Add("FREQTYPE")
                Values.Add("")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(20)

                Columns.Add("FREQDAY")
                Values.Add("")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(10)

                Columns.Add("FREQTIME")
                Values.Add("")
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(10)

                Columns.Add("AUDITINHERIT")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("NOTES")
                Values.Add(Notes)
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                ' The size follows the trimmed notes length, so empty notes give a size of 0.
                Sizes.Add(Notes.Length)

                Columns.Add("COLSHOWTOALL")
                Values.Add(1)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("FLAGID")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.Int)
                Sizes.Add(4)

                Columns.Add("WFID")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.Char)
                Sizes.Add(10)

                Columns.Add("DISPLAYPROFILE")
                Values.Add(0)
                Params.Add(1)
                Types.Add(SqlDbType.Bit)
                Sizes.Add(1)

                Columns.Add("STARTFROM")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.VarChar)
                Sizes.Add(1)

                Columns.Add("DOCID")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(1)

                Columns.Add("USEREMAIL")
                Values.Add(System.DBNull.Value)
                Params.Add(1)
                Types.Add(SqlDbType.NVarChar)
                Sizes.Add(1)

                ' Creates the folder from the parallel lists. ReturnValues is passed in empty and
                ' is filled by the call.
                objDB.storeProcedureNonQuery("NEWFOLDER", Columns, Values, Params, ReturnValues, Types, Sizes)
                ' Refreshes the numeric dynamic indexes again after each insert, so the next CSV
                ' row is evaluated from the updated DYNAMIC_TAGS.
                For Each row1 In PropProf.dtProp.Rows
                    If row1("PROPERTYFLAG") = "3" And row1("DATATYPE") = "Numeric" Then
                        'Here we assign the numeric index value to numeric index before inserting record into database
                        row1("PROPERTYVALUE") = PropProf.EVALUATE_DYNAMIC_INDEX(row1("DYNAMIC_TAGS").ToString, row1("DATATYPE").ToString())
                        'Here we store the system updated numeric value into DYNAMIC_TAGS before inserting record into database
                        Dim UpdatedText As String = PropProf.UpdateNumericIndex(row1("PROPERTYID"), row1("PROPERTYVALUE"), row1("DYNAMIC_TAGS").ToString) 'get the updated Text
                        row1("DYNAMIC_TAGS") = UpdatedText
                    End If
                Next

                'Create Cabinet restriction
                Dim dt As New DataSet
                ' Loads the full top-level template row into the table "FOLDERTEMPLATE". Its
                ' FILEFOLDERID, RESTRICTIONID and RESTRICTIONICONID are used below.
                objDB.cmdDataset("SELECT * FROM FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Replace(CStr(txtName.Tag), "'", "''") & "' AND FOLDERHEADER IS NULL ", dt, "FOLDERTEMPLATE")
                ' The id returned by NEWFOLDER is the parent for the template link, the
                ' restriction and the subfolders that follow.
                NewFolderId = CType(ReturnValues(0), String)

                ' The template steps run only when a template was chosen. They read row 0 of
                ' FOLDERTEMPLATE, so they need the template row to exist.
                If Not txtName.Tag Is Nothing Then
                    ' The lists are emptied before reuse because the next stored procedures take
                    ' only Columns and Values.
                    Columns.Clear()
                    Values.Clear()
                    Params.Clear()
                    ReturnValues.Clear()
                    Types.Clear()
                    Sizes.Clear()
                    Columns = New ArrayList()
                    Values = New ArrayList()
                    Columns.Add("FILEFOLDERID")
                    Values.Add(NewFolderId)
                    Columns.Add("FILEFOLDERTEMPLATEID")
                    Values.Add(dt.Tables("FOLDERTEMPLATE").Rows(0).Item("FILEFOLDERID").ToString)
                    ' Links the new folder to the template's top-level folder id.
                    objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", Columns, Values)
                    Columns.Clear()
                    Values.Clear()
                    ' A cabinet restriction is added only when the template row has a non-blank
                    ' RESTRICTIONID. The template's restriction icon id is passed along with it.
                    If Not IsDBNull(dt.Tables("FOLDERTEMPLATE").Rows(0).Item("RESTRICTIONID")) AndAlso dt.Tables("FOLDERTEMPLATE").Rows(0).Item("RESTRICTIONID").ToString.Trim <> "" Then
                        Columns.Add("FOLDERID")
                        Values.Add(NewFolderId)
                        Columns.Add("TEMPLATEID")
                        Values.Add(dt.Tables("FOLDERTEMPLATE").Rows(0).Item("RESTRICTIONID"))
                        Columns.Add("ICONID")
                        Values.Add(dt.Tables("FOLDERTEMPLATE").Rows(0).Item("RESTRICTIONICONID"))
                        objDB.storeProcedureNonQuery("ADDCABINETRESTRICTION", Columns, Values)
                        Columns.Clear()
                        Values.Clear()
                    End If
                    'End cabinet restriction
                    Dim strPropertyValue As String = ""
                    ' Swaps PROPERTYVALUE with PROPERTYVALUEFORINHERIT, so during
                    ' InsertTemplateSubFolder each PROPERTYVALUE holds this CSV row's resolved
                    ' value instead of the column name or literal.
                    For intCount As Integer = 0 To dtProfileIndex.Rows.Count - 1
                        strPropertyValue = dtProfileIndex.Rows(intCount)("PROPERTYVALUE").ToString
                        dtProfileIndex.Rows(intCount)("PROPERTYVALUE") = dtProfileIndex.Rows(intCount)("PROPERTYVALUEFORINHERIT")
                        dtProfileIndex.Rows(intCount)("PROPERTYVALUEFORINHERIT") = strPropertyValue
                    Next
                    ' Creates the template's subfolders under the new folder, using the swapped
                    ' dtProfileIndex values. An exception raised here goes straight to the Catch,
                    ' so the swap back below does not run.
                    InsertTemplateSubFolder(dt.Tables("FOLDERTEMPLATE").Rows(0).Item("FILEFOLDERID").ToString, NewFolderId)

                    ' Swaps the two columns back, so the next CSV row again reads column names or
                    ' literals from PROPERTYVALUE.
                    For intCount As Integer = 0 To dtProfileIndex.Rows.Count - 1
                        strPropertyValue = dtProfileIndex.Rows(intCount)("PROPERTYVALUEFORINHERIT").ToString
                        dtProfileIndex.Rows(intCount)("PROPERTYVALUEFORINHERIT") = dtProfileIndex.Rows(intCount)("PROPERTYVALUE")
                        dtProfileIndex.Rows(intCount)("PROPERTYVALUE") = strPropertyValue
                    Next
                End If
            Next i
        Catch ex As Exception
            ' The full exception text is always logged. It is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region
End Class
