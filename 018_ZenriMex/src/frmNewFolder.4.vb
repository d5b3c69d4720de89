' Handles part of a form that creates new folders, either as one plain folder, from a folder
' template, or from rows of a CSV file. GetSection fills two section lookups from the sections
' stored for the parent path. cmdSave_Click validates input with CheckData and opens a transaction
' unless one is already open. In plain-folder mode it resolves the parent through GetMappedFolder,
' then sends paired column and value lists to the NEWFOLDER stored procedure. Shared form state
' (StrParentId, strsection, blnRollback and the PropProf profile control) links these steps, and
' after a save the explorer tree and tabs are refreshed and the form closes.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Drawing.Drawing2D.GraphicsPath
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraRichEdit
Imports System.Security.Cryptography
Imports MelranexBL
Imports dvAttachment
Imports ProfileProperty
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit.Import.Pdf
Imports DevExpress.Pdf
Imports dvWorkflow
Imports DevExpress.Utils.Extensions
Imports dvListExportAs
Imports DevExpress.XtraBars

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Binds lkupSection and lkupSectionCSV to one table of sections for the parent path and
    ''' preselects a section. It also sets blnSection, which records whether any section exists.
    ''' </summary>
    Sub GetSection()
        Try
            lkupSection.Properties.Columns.Clear()
            lkupSectionCSV.Properties.Columns.Clear()
            Dim ds As DataSet
            ' A path with a backslash is treated as nested, and only its last segment is searched.
            ' A path without one is used whole as the folder ID.
            If InStr(strFullParentIDPath, "\") <> 0 Then
                ' Takes the first 10 characters of the last path segment as the folder ID. A
                ' segment shorter than 10 characters raises an exception, which the Catch below
                ' logs.
                sectionID = Path.GetFileName(strFullParentIDPath).ToString.Substring(0, 10)
                ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" + Replace(sectionID, "'", "''") + "' AND SECTYPE = 0 ORDER BY S.ORDERID")
                ' If the folder itself has no type-0 sections, the parent folder's ID (the first
                ' 10 characters of the second-to-last segment) is tried with SECTYPE 1.
                If ds.Tables(0).Rows.Count = 0 Then
                    sectionID = Path.GetFileName(Path.GetDirectoryName(strFullParentIDPath)).ToString.Substring(0, 10)
                    ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" + Replace(sectionID, "'", "''") + "' AND SECTYPE = 1 ORDER BY S.ORDERID")
                End If
            Else
                sectionID = strFullParentIDPath
                ds = objDB.cmdDataset("SELECT S.SECTIONNAME,S.SECTIONID,S.DEFAULTSECTION FROM  SECTION S WHERE S.FOLDERID='" + Replace(sectionID, "'", "''") + "' AND SECTYPE = 0 ORDER BY S.ORDERID")
            End If

            ' With no sections, both lookups and their label are disabled. The blank row below is
            ' still added, so the lookups are bound to a one-row table.
            If ds.Tables(0).Rows.Count = 0 Then
                blnSection = False
                lkupSection.Enabled = False
                lkupSectionCSV.Enabled = False
                lblSection.Enabled = False
            Else
                blnSection = True
            End If

            ' Builds a blank first row (empty name, empty ID, default flag 0) so the user can
            ' choose no section. cmdSave_Click sends DBNull for SECTIONID when the lookup value is
            ' empty.
            Dim Newrows As DataRow
            Newrows = ds.Tables(0).NewRow
            Newrows.Item(0) = ""
            Newrows.Item(1) = ""
            Newrows.Item(2) = 0
            ds.Tables(0).Rows.InsertAt(Newrows, 0)

            ' Both lookups share the same DataTable, so each shows the same rows, blank row
            ' included. Name is displayed and SECTIONID is the value.
            lkupSection.Properties.DataSource = ds.Tables(0)
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
            lkupSection.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))

            lkupSection.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
            lkupSection.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
            lkupSection.Properties.Columns(0).Caption = My.Resources.Resources.Section_Cap_Name
            lkupSection.Properties.Columns(1).Caption = My.Resources.Resources.Section_Cap_ID
            lkupSection.Properties.Columns(2).Caption = My.Resources.Resources.Default_Text
            ' Only the name column stays visible. The ID and default-flag columns are kept so they
            ' can be bound but are hidden from the drop-down.
            lkupSection.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
            lkupSection.Properties.Columns(ds.Tables(0).Columns(2).ToString).Visible = False
            ' The row count includes the blank row; for example, three sections give four
            ' drop-down rows, so no scrolling is needed.
            lkupSection.Properties.DropDownRows = ds.Tables(0).Rows.Count

            lkupSectionCSV.Properties.DataSource = ds.Tables(0)
            lkupSectionCSV.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
            lkupSectionCSV.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
            lkupSectionCSV.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables(0).Columns(2).ToString))

            lkupSectionCSV.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
            lkupSectionCSV.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
            lkupSectionCSV.Properties.Columns(0).Caption = My.Resources.Resources.Section_Cap_Name
            lkupSectionCSV.Properties.Columns(1).Caption = My.Resources.Resources.Section_Cap_ID
            lkupSectionCSV.Properties.Columns(2).Caption = My.Resources.Resources.Default_Text
            lkupSectionCSV.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
            lkupSectionCSV.Properties.Columns(ds.Tables(0).Columns(2).ToString).Visible = False
            lkupSectionCSV.Properties.DropDownRows = ds.Tables(0).Rows.Count

            If blnSection Then
                If strsection = "" Then
                    ' Runs only when no section was preset. It picks the SECTIONID of a row whose
                    ' default flag is 1, and if several rows match, the last one in ORDERID order
                    ' wins.
                    For Each s As String In From r As DataRow In ds.Tables(0) Where r.Item(2) = 1 Select r.Item("SECTIONID")
                        strsection = s
                    Next
                End If
                ' The trimmed value must equal a SECTIONID in the bound table for the lookup to
                ' show it. If none matched, the value is an empty string and the blank row is
                ' selected.
                lkupSection.EditValue = strsection.Trim
                lkupSectionCSV.EditValue = strsection.Trim
            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so the form keeps whatever lookup setup finished
            ' before the failure.
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns StrParentId unchanged unless a BASLOC mapping exists. With a mapping, it returns the
    ''' folder from CREATEFOLDERPATH, or else the last segment of the base directory. If an
    ''' exception is caught, it is logged and thrown again.
    ''' </summary>
    Private Function GetMappedFolder() As String
        Try
            'Property Mapping with Directory
            Dim strParentF As String = StrParentId
            ' Mapping takes effect only when the profile's property map has a row mapped to
            ' BASLOC. Otherwise the original parent ID is returned.
            If PropProf.dtProfPropMap.Select("MAPPEDTO='BASLOC'").Length > 0 Then
                Dim strDirectory As String
                Dim strFolderType As String
                Dim strPhysical As String
                Dim StrFPName As String
                ' The base location comes back as one comma-separated string. Its first field is
                ' the directory and its second is the folder type, and an empty string leaves both
                ' empty.
                Dim strBaseLoc As String = PropProf.SetMapped_BaseLocation("")
                If Not strBaseLoc = "" Then
                    strDirectory = strBaseLoc.Split(",")(0)
                    strFolderType = strBaseLoc.Split(",")(1)
                Else
                    strDirectory = ""
                    strFolderType = ""
                End If
                If Not strDirectory = "" Then
                    ' A dynamic-location mapping creates or looks up a folder path through
                    ' CREATEFOLDERPATH. Without one, the last segment of the base directory
                    ' becomes the parent.
                    If PropProf.dtProfPropMap.Select("MAPPEDTO='DYNLOC'").Length > 0 Then
                        Dim strFolderName As String = PropProf.SetMapped_DynamicLocation("", "", Nothing)
                        If Not strFolderName = "" Then
                            Dim strAllMappedIDs As String = ""
                            Dim strAllMappedVals As String = ""
                            Dim strPFID As String = ""
                            Dim strFolderIDPath As String
                            'If data is blank then table name will be checked
                            PropProf.GetFilePropIdPropval("", strAllMappedVals, strAllMappedIDs, strPFID, False, 1)
                            If Not strDirectory = "" Then
                                strFolderIDPath = strDirectory
                            Else
                                strFolderIDPath = ""
                            End If
                            ' GetPath is given the last segment of the base directory, and its
                            ' result is split on '>'. A first part containing "FALSE" is taken to
                            ' mean no folder header exists for that ID.
                            Dim objPath() As String = GetPath(System.IO.Path.GetFileName(strFolderIDPath), "N").Split(">")
                            Dim strDynFolderPath As String = ""
                            Dim blnFIDExists As Boolean = True
                            Dim strFolderTypeDyn As String
                            If objPath(0).Contains("FALSE") Then 'folder header is empty
                                blnFIDExists = False
                                Dim dr() As DataRow = Nothing
                                dr = dtProfPropMap.Select("MAPPEDTO='BASLOC'")
                                If dr.Count > 0 Then
                                    ' With no existing header, the dynamic folder path is built
                                    ' from the FORMATNAME of the first BASLOC mapping row plus the
                                    ' dynamic folder name.
                                    strDynFolderPath = dr(0).Item("FORMATNAME").ToString + "\" + strFolderName
                                End If
                            Else
                                strDynFolderPath = strFolderName
                                blnFIDExists = True
                            End If
                            ' These five lists are parallel: index i in each one describes the
                            ' same procedure parameter (name, value, direction flag, SQL type,
                            ' size). Every parameter must add exactly one entry to each list.
                            Dim objAl As New ArrayList
                            Dim objValue As New ArrayList
                            Dim ParamObjAl As New ArrayList
                            Dim ParamObjValue As New ArrayList
                            Dim objSize As New ArrayList
                            Dim objDatatype As New ArrayList
                            'Folder Header Path
                            objAl.Add("FOLDERPATH")
                            objValue.Add(strDynFolderPath + "\")
                            ParamObjAl.Add(1)
                            objDatatype.Add(SqlDbType.VarChar)
                            objSize.Add(255)
                            If blnFIDExists = True Then
                                objAl.Add("FOLDERID")
                                ' The existing folder ID is passed with a trailing backslash. With
                                ' no header, FOLDERID is sent as DBNull, in the Else branch.
                                objValue.Add(Path.GetFileName(strFolderIDPath) + "\")
                                ParamObjAl.Add(1)
                                objDatatype.Add(SqlDbType.Char)
                                objSize.Add(10)
                            Else
                                objAl.Add("FOLDERID")
                                objValue.Add(DBNull.Value)
                                ParamObjAl.Add(1)
                                objDatatype.Add(SqlDbType.Char)
                                objSize.Add(10)
                            End If
                            objAl.Add("UID")
                            objValue.Add(strUserId)
                            ParamObjAl.Add(1)
                            objDatatype.Add(SqlDbType.Char)
                            objSize.Add(6)
                            objAl.Add("FOLDERIDPATH")
                            objValue.Add(DBNull.Value)
                            ' FOLDERIDPATH is the only parameter added with flag 2 instead of 1,
                            ' and its value starts as DBNull.
                            ParamObjAl.Add(2)
                            objDatatype.Add(SqlDbType.Char)
                            objSize.Add(10)

                            objAl.Add("PROPROPERTYIDS")
                            objValue.Add(strAllMappedIDs)
                            ParamObjAl.Add(1)
                            objDatatype.Add(SqlDbType.VarChar)
                            ' The size follows the string's length, so an empty ID list declares a
                            ' size of 0.
                            objSize.Add(strAllMappedIDs.Length)
                            objAl.Add("PROPROPERTYVALS")
                            objValue.Add(strAllMappedVals)
                            ParamObjAl.Add(1)
                            objDatatype.Add(SqlDbType.NVarChar)
                            objSize.Add(strAllMappedVals.Length)
                            objAl.Add("PROFID")
                            ' An empty profile ID is sent as DBNull instead of an empty string.
                            If strPFID = "" Then
                                objValue.Add(DBNull.Value)
                            Else
                                objValue.Add(strPFID)
                            End If
                            ParamObjAl.Add(1)
                            objDatatype.Add(SqlDbType.VarChar)
                            objSize.Add(6)
                            Dim [paramArray] As New ArrayList
                            objDB.storeProcedureNonQuery("CREATEFOLDERPATH", objAl, objValue, ParamObjAl, [paramArray], objDatatype, objSize)
                            ' The first entry that the call places in paramArray becomes the
                            ' parent name used for the new folder.
                            StrFPName = [paramArray](0).ToString
                        Else
                            StrFPName = Path.GetFileName(strDirectory)
                        End If
                    Else
                        StrFPName = Path.GetFileName(strDirectory)
                    End If
                    ' Whichever branch ran, the mapped name replaces StrParentId as the header for
                    ' the new folder.
                    strParentF = StrFPName
                End If
            End If
            Return strParentF
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString())
            ' After logging, the exception is rethrown, so cmdSave_Click's Catch rolls back the
            ' transaction it opened.
            Throw
        End Try
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Reset on every save. The template and CSV paths run between here and the commit, and the
        ' commit step checks this flag before committing.
        blnRollback = False
        Dim blnTran As Boolean
        Try
            ' Defaults to the form's parent ID. Only the plain-folder branch replaces it with the
            ' mapped folder.
            Dim StrFolderheadr As String = StrParentId

            ' Validation runs before any transaction is opened, so a rejected save leaves nothing
            ' to roll back.
            If Not CheckData() Then Return
            ' A transaction is opened only if none is active, and blnTran records that this
            ' handler owns it. Only an owned transaction is committed or rolled back here.
            If Not objDB.blnTran Then
                objDB.BeginTran()
                blnTran = True
            End If

            If rdoNormal.SelectedIndex = 0 And pnlFoder.Visible = True Then
                'START: IN Case Property Mapped with Base location
                'Property Mapping with Directory
                StrFolderheadr = GetMappedFolder()
                ' newdatacolumns and newdatavalues are paired by index. Each Add to one list must
                ' be matched by an Add to the other, in the parameter order NEWFOLDER is called
                ' with.
                Dim newdatacolumns As New ArrayList
                Dim newdatavalues As New ArrayList
                newdatacolumns.Add("OPERATION")
                newdatavalues.Add("IMPORT")
                newdatacolumns.Add("FOLDER_STATUS")
                newdatavalues.Add("NEWFOLDER")
                newdatacolumns.Add("SRCFID")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("UID")
                newdatavalues.Add(strUserId)
                newdatacolumns.Add("FHEAD")
                newdatavalues.Add(StrFolderheadr)
                newdatacolumns.Add("FNAME")
                newdatavalues.Add(txtName.Text.Trim)
                newdatacolumns.Add("FDESC")
                newdatavalues.Add(txtDesc.Text.Trim)

                newdatacolumns.Add("SECTIONID")
                ' The blank lookup row, or no selection, is stored as DBNull instead of an empty
                ' string.
                If lkupSection.EditValue Is Nothing OrElse lkupSection.EditValue = "" Then
                    newdatavalues.Add(DBNull.Value)
                Else
                    newdatavalues.Add(lkupSection.EditValue)
                End If

                newdatacolumns.Add("SEID")
                newdatavalues.Add(SecurityTid)

                newdatacolumns.Add("SEFLAG")
                newdatavalues.Add(False)
                newdatacolumns.Add("RIGHTVALUE")
                newdatavalues.Add(",")
                newdatacolumns.Add("USERVALUE")
                newdatavalues.Add(",")
                newdatacolumns.Add("PFID")
                newdatavalues.Add(ProfileTId)

                newdatacolumns.Add("PROFILEVALUE")
                newdatavalues.Add(DBNull.Value)

                newdatacolumns.Add("DEFAULTVALUE")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("PFFLAG")
                newdatavalues.Add(True)

                newdatacolumns.Add("ATID")
                If blnAuditInherit Then
                    newdatavalues.Add(AuditTid)
                Else
                    ' Without audit inheritance, a fixed audit ID is used instead of the inherited
                    ' AuditTid.
                    newdatavalues.Add("AT00000001")
                End If

                newdatacolumns.Add("ATFLAG")
                newdatavalues.Add(True)
                newdatacolumns.Add("AUDITVALUE")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("PROPERTYVALUES")
                newdatavalues.Add(DBNull.Value)

                newdatacolumns.Add("ORDERINDEX")
                newdatavalues.Add(DBNull.Value)

                newdatacolumns.Add("PROFILEID")
                newdatavalues.Add(PropProf.ProfileId)

                newdatacolumns.Add("PROPERTYIDS")
                Dim dtMLivePropIDs As New ArrayList
                dtMLivePropIDs = PropProf.GetLiveMasterPropIDs()
                Dim strpropids As String
                Dim strpropvals As String
                ' Collects property IDs and values from the profile grid. Rows that are not live
                ' are always included; live rows are included only if their ID is in the live
                ' master list.
                For idx = 0 To PropProf.gvProfile.RowCount - 1
                    If PropProf.gvProfile.GetRowCellValue(idx, PropProf.gvProfile.Columns("ISLIVE")) = False _
                   OrElse (PropProf.gvProfile.GetRowCellValue(idx, PropProf.gvProfile.Columns("ISLIVE")) = True And dtMLivePropIDs.Contains(PropProf.gvProfile.GetRowCellValue(idx, PropProf.gvProfile.Columns("PROPERTYID")).ToString)) Then
                        ' The first collected row starts both strings without a separator. Later
                        ' rows are joined with ChrW(9824), so ID and value positions stay aligned.
                        If strpropids Is Nothing Then
                            strpropids = PropProf.gvProfile.GetRowCellValue(idx, PropProf.gvProfile.Columns("PROPERTYID"))
                            If PropProf.gvProfile.GetRowCellValue(idx, "DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                                If Not PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE").ToString.Trim = "" Then
                                    ' Non-empty DATE values are converted with String_to_Date. An
                                    ' empty date still takes a slot, so for example IDs P1,P2 with
                                    ' values "A" and an empty date give "A" then a separator.
                                    strpropvals = String_to_Date(PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE"))
                                Else
                                    strpropvals = ""
                                End If
                            Else
                                strpropvals = PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE").ToString.Trim
                            End If
                        Else
                            strpropids = strpropids + ChrW(9824) & PropProf.gvProfile.GetRowCellValue(idx, PropProf.gvProfile.Columns("PROPERTYID"))
                            If PropProf.gvProfile.GetRowCellValue(idx, "DATATYPE").ToString.ToUpper(Cl_En) = "DATE" Then
                                If Not PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE").ToString.Trim = "" Then
                                    strpropvals = strpropvals + ChrW(9824) + String_to_Date(PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE"))
                                Else
                                    strpropvals = strpropvals + ChrW(9824)
                                End If

                            Else
                                strpropvals = strpropvals + ChrW(9824) + PropProf.gvProfile.GetRowCellValue(idx, "PROPERTYVALUE").ToString.Trim
                            End If
                        End If
                    End If
                Next

                ' If every collected value is empty, PROPERTYIDS is sent as DBNull. Otherwise both
                ' strings get a trailing separator, so IDs P1,P2 with values A,B are sent as
                ' "P1♠P2♠" and "A♠B♠".
                If Replace(strpropvals, ChrW(9824), "") = "" Then
                    newdatavalues.Add(DBNull.Value)
                Else
                    newdatavalues.Add(strpropids + ChrW(9824))
                End If
                newdatacolumns.Add("PROPERTYVALS")
                ' PROPERTYVALS is always sent with a trailing separator, even when PROPERTYIDS was
                ' sent as DBNull.
                newdatavalues.Add(strpropvals + ChrW(9824))
                newdatacolumns.Add("CREATEDDATE")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("MODIFIEDDATE")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("ACCESSEDDATE")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("FOLDERID")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("ICONID")
                ' The icon ID is read from the picture box's Tag.
                newdatavalues.Add(PictIcon.Tag)
                newdatacolumns.Add("ALERTFLAG")
                newdatavalues.Add(False)
                newdatacolumns.Add("ALERTNAME")
                newdatavalues.Add("")
                newdatacolumns.Add("ALERTVALUE")
                newdatavalues.Add("")
                newdatacolumns.Add("FREQTYPE")
                newdatavalues.Add("")
                newdatacolumns.Add("FREQDAY")
                newdatavalues.Add("")
                newdatacolumns.Add("FREQTIME")
                newdatavalues.Add("")
                newdatacolumns.Add("AUDITINHERIT")
                newdatavalues.Add(blnAuditInherit)
                newdatacolumns.Add("NOTES")
                newdatavalues.Add(txtNotes.Text.Trim)
                newdatacolumns.Add("COLSHOWTOALL")
                newdatavalues.Add(0)

                'Order of the files by flag id
                newdatacolumns.Add("FLAGID")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("WFID")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("DISPLAYPROFILE")
                newdatavalues.Add(0)
                newdatacolumns.Add("STARTFROM")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("DOCID")
                newdatavalues.Add(DBNull.Value)
                newdatacolumns.Add("USEREMAIL")
                newdatavalues.Add(DBNull.Value)
                ' This overload takes only names and values, unlike the typed call in
                ' GetMappedFolder.
                objDB.storeProcedureNonQuery("NEWFOLDER", newdatacolumns, newdatavalues)
            ElseIf rdoTemplate.Visible = True And pnlFoder.Visible = True Then
                ' Template import runs inside the same transaction. Neither import call returns a
                ' result here; only blnRollback, checked after the mode branches, decides whether
                ' the work is committed.
                ImportFromFolderTemplate()
            ElseIf pnlFolderCSV.Visible = True Then
                ' Both CSV checks close the wait dialog before showing the message. They roll back
                ' only an owned transaction and then exit; the Finally block still runs.
                If txtCSVFileName.Text = "" Then
                    WaitDialogFormClose(True)
                    XtraMessageBox.Show(Message("EX3"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If blnTran Then objDB.RollbackTran()
                    Exit Sub
                End If
                If cmbColumnName.SelectedIndex = -1 Then
                    WaitDialogFormClose(True)
                    XtraMessageBox.Show(Message("EX5"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If blnTran Then objDB.RollbackTran()
                    Exit Sub
                End If
                ' The wait dialog opened here is closed by the Finally block once the save
                ' completes or fails.
                WaitDialogFrm(My.Resources.Resources.CreateFolders, Nothing)
                CreateFolderFromCSV()
            End If
            ' blnRollback being True rolls back the owned transaction instead of committing it.
            ' Clearing blnTran afterwards keeps the Catch from rolling back work that was already
            ' committed.
            If blnTran Then
                If blnRollback Then
                    objDB.RollbackTran()
                Else
                    objDB.CommitTran()
                End If
                blnTran = False
            End If


            ' The explorer is refreshed only outside workflow mode and when a main form is
            ' attached.
            If Not blnwf AndAlso objMain IsNot Nothing Then
                objMain.RefreshTree(objMain.trvExplorer.FocusedNode)
            End If
            ' Called with the header used for the save, which is the mapped folder in plain-folder
            ' mode.
            EditHashTable(StrFolderheadr, True)
            If Not blnwf AndAlso objMain IsNot Nothing Then
                If Not objMain.strModule = "Search" Then
                    objMain.FillTabPage()
                End If
            End If

            ' The profile control's database object is disposed before the form closes.
            If PropProf.ObjDB IsNot Nothing Then
                PropProf.ObjDB.Dispose()
            End If
            Me.Close()
        Catch ex As Exception
            ' Only a transaction this handler opened, and has not yet finished, is rolled back
            ' here.
            If blnTran Then objDB.RollbackTran()
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        Finally
            WaitDialogFormClose(True)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the data is valid or the folder panel is hidden. The
    ''' invalid-character and duplicate-name branches set no result, so they return the default
    ''' False, as does the Catch.
    ''' </summary>
    Private Function CheckData() As Boolean
        Try
            ' Outside the folder panel (CSV mode), no checks are made here; CSV input is checked
            ' in cmdSave_Click.
            If pnlFoder.Visible = True Then
                If txtName.Text.Trim = "" Then
                    txtName.Focus()
                    XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    CheckData = False
                ElseIf txtName.Text.Trim.Length > maxFlFldrCharLen Then
                    XtraMessageBox.Show(Me, Message("A720"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    CheckData = False
                ElseIf Checkstring(txtName.Text.Trim, "/\:*?""<>|") Or txtName.Text.Trim.StartsWith(".") Then
                    ' Rejects names with characters not allowed in Windows file names, and names
                    ' starting with a dot.
                    XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>|"" ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                ElseIf PropProf.checkrequiredField(True) = False Then
                    Return False
                ElseIf Not StrParentId = "" Then
                    ' The second '>'-separated part of GetPath's result is joined with a backslash
                    ' and the name. A combined length over 256 characters is rejected.
                    If (GetPath(StrParentId, "N").Split(">")(1).ToString & "\" & txtName.Text).Length > 256 Then
                        XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        Return False
                    ElseIf objDB.cmdExecuteScalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) = N'" + Replace(Trim(txtName.Text.ToString.ToUpper), "'", "''") + "' AND FOLDERHEADER  " & IIf(StrParentId = "", " IS NULL", " = '" + Replace(StrParentId, "'", "''") + "'") & " AND FOLDERDELETEFLAG <> 'Y'", False) <> "-1" Then
                        ' A matching name was found among non-deleted folders under the same
                        ' header. The comparison is case-insensitive through UPPER, and
                        ' cmdExecuteScalar returning "-1" means no match.
                        XtraMessageBox.Show(Me, Message("A23") + " '" + Trim(txtName.Text) + "' " + Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtName.Focus()
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            ' On an error the function returns its default False, so cmdSave_Click stops before
            ' opening a transaction.
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Function

#Region "Designer Defined"

    ''' <summary>
    ''' This form-level grid view is not what the save uses; cmdSave_Click reads profile rows from
    ''' PropProf.gvProfile.
    ''' </summary>
    Public WithEvents gvProfile As DevExpress.XtraGrid.Views.Grid.GridView
#End Region

End Class
