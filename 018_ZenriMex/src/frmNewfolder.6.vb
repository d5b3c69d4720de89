' Copies a stored folder template into the live folder tree under a chosen parent folder.
' InsertTemplateSubFolder reads every template row under one template header. For each row it
' either stores a file through the NEWFILE procedure or creates a folder through NEWFOLDER, always
' under the parent id it was given. After each insert, NEW_FOLDERTEMPLATEASSIGN links the new id
' to the template row that produced it. Folder rows then call the method again with their own
' template id as the header and the new folder id as the parent, so the template tree is rebuilt
' depth first. Security, audit and profile ids come either from the template row or from the
' parent folder, chosen per row by its APPLYPARENT flags.
Imports MelranexBL
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository
Imports System.Text
Imports ZenriMex.SharedComponet
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DVCommon
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.Skins

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Insert Template SubFolder"

    ''' <summary>
    ''' Builds one level of the template under strParentFolderID and recurses for each folder row
    ''' found. strFileFolderId is matched against FOLDERHEADER, so passing a template folder's id
    ''' returns its direct children. An exception in any row is caught by this call's own handler,
    ''' so the remaining rows at this level are skipped. Rows already inserted stay in place. When
    ''' the failing call is a recursive one, it returns normally and its caller's loop moves on to
    ''' the next sibling.
    ''' </summary>
    Private Sub InsertTemplateSubFolder(ByVal strFileFolderId As String, ByVal strParentFolderID As String)
        Try

            ' One DataSet holds the template rows and the helper tables PARENTSETTING,
            ' PROPERTYTABLE and CUSTOMISETABLE. Each helper table is removed before it is queried
            ' again, so each row starts from a fresh table of that name rather than adding to one
            ' left from an earlier row.
            Dim ds As DataSet
            ' Receives OutParaValue(0) after NEWFILE or NEWFOLDER. The same id is then linked to
            ' its template row, and for folders it also becomes the parent passed to the recursive
            ' call.
            Dim strNewFolderId As String
            Dim index As Integer

            ds = New DataSet
            ' Single quotes in the header id are doubled so the value can sit inside the quoted
            ' SQL literal, e.g. O'Neil becomes O''Neil. Ordering by FILEFOLDERID fixes the order
            ' in which sibling files and folders are created, which is also the order their new
            ' ids are issued in.
            objDB.cmdDataset("SELECT * FROM FOLDERTEMPLATESTRUCTURE WHERE FOLDERHEADER ='" & Replace(strFileFolderId, "'", "''") & "' ORDER BY FILEFOLDERID", ds, "FOLDERTEMPLATE")

            ' An empty result ends this branch of the recursion with nothing inserted, which is
            ' how leaf template folders stop the descent.
            If ds.Tables("FOLDERTEMPLATE").Rows.Count > 0 Then
                ' Each row costs one insert procedure call plus one template-assignment call. A
                ' folder row also recurses fully before the next sibling row is handled.
                For i = 0 To ds.Tables("FOLDERTEMPLATE").Rows.Count - 1 Step 1
                    Dim strPath As String
                    'Insert Data into FOLDER STRUCTURE Table.
                    If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString.StartsWith("TF") Then
                        ' A FILEFOLDERID starting with TF marks a file row, and any other id goes
                        ' to the folder branch. The local path from the user settings is joined to
                        ' the file name with no separator added, so a path of D:\Work\ and a name
                        ' a.pdf give D:\Work\a.pdf. A path without a trailing separator would
                        ' instead give D:\Worka.pdf.
                        strPath = objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.LocalPath, Nothing)
                        ' The template's stored bytes are written to disk so that FileLen and the
                        ' thumbnail builder below can read a real file. File.WriteAllBytes
                        ' replaces any file of the same name already in that folder.
                        File.WriteAllBytes(strPath & ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME"), ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILECONTENT"))
                        ' Attributes are reset to Normal on the written copy.
                        File.SetAttributes(strPath & ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME"), FileAttributes.Normal)

                        ' Parallel lists describe the NEWFILE parameters: the entry at each index
                        ' in ParaField, ParaValue, ParaSize, ParaSqlType and ParaSqlSize belongs
                        ' to the same parameter. Every block below must therefore add exactly one
                        ' entry to each list, or the names, values and types shift out of step.
                        ' ParaSize is 1 for every entry except FILEID, which gets 3.
                        Dim ParaField As ArrayList = New ArrayList()
                        Dim ParaValue As ArrayList = New ArrayList()
                        Dim ParaSize As ArrayList = New ArrayList()
                        ' OutParaValue starts empty and is filled by the stored procedure call;
                        ' only its first entry is read afterwards.
                        Dim OutParaValue As ArrayList = New ArrayList()
                        Dim ParaSqlType As ArrayList = New ArrayList()
                        Dim ParaSqlSize As ArrayList = New ArrayList()
                        ' Holds the template's raw file bytes, not a size; they are sent as
                        ' DOCUMENT and hashed for HASHCODEB.
                        Dim filesize() As Byte

                        ' OPERATION IMPORT and FILE_STATUS NEWFILE are fixed for every template
                        ' file row.
                        ParaField.Add("OPERATION")
                        ParaValue.Add("IMPORT")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        ParaField.Add("FILE_STATUS")
                        ParaValue.Add("NEWFILE")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        'Source FileId
                        ParaField.Add("SRCFLID")
                        ' SRCFLID is NULL for every template file, so NEWFILE receives no source
                        ' file id.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Add the parent folder id
                        ParaField.Add("FID")
                        ' The file is placed directly in the parent passed to this call. For
                        ' nested rows, that parent is the folder created one level up.
                        ParaValue.Add(strParentFolderID)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'FileName
                        ParaField.Add("FNAME")
                        ' The template's FILEFOLDERNAME is used unchanged as the new file's name,
                        ' the same name the disk copy was written under.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(255)

                        'FileDescription
                        ParaField.Add("FDESC")
                        Dim strFileDec As String = String.Empty
                        ' FDESC takes the template row's FOLDERDESC column, and that column's
                        ' value is passed on unchanged, including DBNull.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FOLDERDESC"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(500)

                        'FileSize
                        ParaField.Add("FSIZE")
                        ' The size is measured from the file just written, so it equals the byte
                        ' length of FILECONTENT. It is sent as a Float.
                        ParaValue.Add(FileLen(strPath & ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME")))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Float)
                        ParaSqlSize.Add(8)

                        'UserId
                        ParaField.Add("UID")
                        ' strUserId goes out as UID, declared as six characters.
                        ParaValue.Add(strUserId)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(6)

                        ParaField.Add("VERNOTE")
                        ' Every template file gets the same version note, taken from the project
                        ' resources.
                        ParaValue.Add(My.Resources.Resources.Version_Original_File)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(255)

                        ParaField.Add("THUMBNAIL")
                        ' size starts at 0, is passed into the thumbnail call, and is later sent
                        ' as PAGECOUNT. It stays 0 unless that call sets it.
                        Dim size As Integer = 0
                        Dim thumbnail As Byte()
                        thumbnail = createthumbnailDevexpress(strPath & ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME").ToString, WT, HT, size, 1)
                        ' A thumbnail that comes back as Nothing is sent as NULL with declared
                        ' size 0. Otherwise the declared size is the exact byte length of the
                        ' image, so the VarBinary parameter is never cut short.
                        If (Not (thumbnail) Is Nothing) Then
                            ParaValue.Add(thumbnail)
                            ParaSqlSize.Add(thumbnail.Length)
                        Else
                            ParaValue.Add(System.DBNull.Value)
                            ParaSqlSize.Add(0)
                        End If

                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarBinary)

                        ParaField.Add("NOTES")
                        ' NOTES is declared with the current text length, so a blank or NULL note
                        ' gives size 0. A note of 40 characters gives size 40.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("NOTES"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("NOTES").ToString.Length)

                        'LinkTo, LinkSubLink
                        ParaField.Add("LINKTO")
                        ' The new file is created with no link target.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Number of pages in the new file
                        ParaField.Add("PAGECOUNT")
                        ' PAGECOUNT is whatever value the thumbnail call left in size.
                        ParaValue.Add(size)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Int)
                        ParaSqlSize.Add(4)

                        ParaField.Add("OCRFLAG")
                        ' The OCR flag is always 0 for files created from a template.
                        ParaValue.Add(0)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.SmallInt)
                        ParaSqlSize.Add(2)

                        ParaField.Add("SECTIONID")
                        ' File rows send an empty string for SECTIONID, whereas folder rows
                        ' further down send NULL.
                        ParaValue.Add("")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        ' The parent's SECURITYID and AUDITID are needed only when this row
                        ' inherits at least one of them. When both flags are false, PARENTSETTING
                        ' is not read for this row.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True Or ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True Then
                            If ds.Tables.Contains("PARENTSETTING") Then
                                ds.Tables.Remove("PARENTSETTING")
                            End If
                            ' Rows(0) is read below without a count check, so whenever an inherit
                            ' flag is set, the parent id must exist in FOLDERSTRUCTURE.
                            objDB.cmdDataset("SELECT SECURITYID,AUDITID FROM FOLDERSTRUCTURE WHERE FOLDERID = '" & Replace(strParentFolderID, "'", "''") & "'", ds, "PARENTSETTING")
                        End If

                        'SecurityId
                        ParaField.Add("SEID")
                        ' SEID comes from the parent folder when APPLYPARENTSECURITY is set,
                        ' otherwise from the template row's own SECURITYID. ToString turns a
                        ' DBNull into an empty string.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True Then
                            ParaValue.Add(ds.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString())
                        Else
                            ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("SECURITYID").ToString())
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'AuditTrailId
                        ParaField.Add("ATID")
                        ' ATID follows the same rule with APPLYPARENTAUDIT, choosing between the
                        ' parent's AUDITID and the template row's own.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True Then
                            ParaValue.Add(ds.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString())
                        Else
                            ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("AUDITID").ToString())
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Profile decision
                        ParaField.Add("USERPROFILEDECISION")
                        ' The profile decision is always 1, sent as a Char parameter.
                        ParaValue.Add(1)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        If ds.Tables.Contains("PROPERTYTABLE") Then
                            ds.Tables.Remove("PROPERTYTABLE")
                        End If
                        ' PROPERTYTABLE lists the properties of the default profile template
                        ' linked to the parent folder's profile. The query selects NULL as
                        ' PROPERTYVALUE, so every value starts empty and is filled from inherited
                        ' entries on the form.
                        objDB.cmdDataset("SELECT PROPERTYID,PROFILEID,NULL PROPERTYVALUE  FROM PROFILEPROPERTIES WHERE PROFILEID=( SELECT PROFILEID FROM PROFILETEMPLATE  WHERE PROFTEMPID=(SELECT PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(strParentFolderID, "'", "''") & "') AND DEFAULTPROFILE=1)", ds, "PROPERTYTABLE")

                        ' strProPropIds collects property ids, each followed by a comma.
                        ' strPropValue collects one value per id, each followed by ♠. For example,
                        ' ids P1 and P2 with values A and empty give P1,P2, and A♠♠.
                        Dim strProPropIds As String = ""
                        Dim strPropValue As String = ""

                        ' Inherited entries come from whichever panel is visible: the property
                        ' grid's dtProp when pnlFoder shows, or dtProfileIndex when pnlFolderCSV
                        ' shows. Only rows whose INHERITED column matches True are taken.
                        Dim dtProfileCheck As DataRow()
                        If pnlFoder.Visible = True Then
                            dtProfileCheck = PropProf.dtProp.Select("INHERITED='True'")
                        ElseIf pnlFolderCSV.Visible = True Then
                            dtProfileCheck = dtProfileIndex.Select("INHERITED='True'")
                        End If


                        ' strProfValue gains one ♠ per property. It therefore equals strPropValue
                        ' exactly when every collected value was empty, and that case is sent as
                        ' NULL below.
                        Dim strProfValue As String = ""

                        ' For each profile property, the value comes from an inherited form entry
                        ' with the same PROPERTYID when one exists. Otherwise the table's own
                        ' PROPERTYVALUE is used.
                        If ds.Tables("PROPERTYTABLE").Rows.Count > 0 Then
                            For k = 0 To ds.Tables("PROPERTYTABLE").Rows.Count - 1
                                ' The first property starts both strings by assignment and later
                                ' properties append in the Else branch; apart from that, the two
                                ' branches do the same work.
                                If strProPropIds = "" Then
                                    strProPropIds = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                    ' With no inherited entries on the form, every property takes
                                    ' the table's own value.
                                    If dtProfileCheck.Count = 0 Then
                                        strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                    Else
                                        ' isDataChanged becomes True at the first inherited entry
                                        ' whose PROPERTYID matches. Any further entry with the
                                        ' same id appends that id to the id list once more.
                                        Dim isDataChanged As Boolean = False
                                        For Each drTemp As DataRow In dtProfileCheck
                                            If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID").ToString() = drTemp("PROPERTYID").ToString() Then
                                                If isDataChanged = True Then
                                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                                End If

                                                ' When the table's value is empty, the inherited
                                                ' entry's value is used instead. A non-blank value
                                                ' of DATATYPE DATE is first converted with
                                                ' ModMain.String_to_Date; blank dates and all other
                                                ' types are used as they stand.
                                                If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE").ToString() = "" Then
                                                    If drTemp("DATATYPE").ToString().ToUpper(Cl_En) = "DATE" Then
                                                        If Not drTemp("PROPERTYVALUE").ToString().Trim() = "" Then
                                                            strPropValue = ModMain.String_to_Date(drTemp("PROPERTYVALUE").ToString()) & "♠"
                                                        Else
                                                            strPropValue = drTemp("PROPERTYVALUE").ToString() & "♠"
                                                        End If
                                                    Else
                                                        strPropValue = drTemp("PROPERTYVALUE").ToString() & "♠"
                                                    End If
                                                    isDataChanged = True
                                                Else
                                                    strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                                    isDataChanged = True
                                                End If
                                            End If
                                        Next
                                        ' No inherited entry matched, so the table's own value is
                                        ' used. This keeps one ♠-terminated slot for every id in
                                        ' the list.
                                        If isDataChanged = False Then
                                            strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                        End If
                                    End If
                                    ' The first ♠ of strProfValue matches the first slot of
                                    ' strPropValue.
                                    strProfValue = "♠"
                                Else
                                    ' Later properties append their id and value in the same way,
                                    ' keeping both lists the same length.
                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                    If dtProfileCheck.Count = 0 Then
                                        strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                    Else
                                        Dim isDataChanged As Boolean = False
                                        For Each drTemp As DataRow In dtProfileCheck
                                            If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID").ToString() = drTemp("PROPERTYID").ToString() Then
                                                If isDataChanged = True Then
                                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                                End If

                                                If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE").ToString() = "" Then
                                                    If drTemp("DATATYPE").ToString().ToUpper(Cl_En) = "DATE" Then
                                                        If Not drTemp("PROPERTYVALUE").ToString().Trim() = "" Then
                                                            strPropValue = strPropValue & ModMain.String_to_Date(drTemp("PROPERTYVALUE").ToString()) & "♠"
                                                        Else
                                                            strPropValue = strPropValue & drTemp("PROPERTYVALUE").ToString() & "♠"
                                                        End If
                                                    Else
                                                        strPropValue = strPropValue & drTemp("PROPERTYVALUE").ToString() & "♠"
                                                    End If
                                                    isDataChanged = True
                                                Else
                                                    strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                                    isDataChanged = True
                                                End If
                                            End If
                                        Next
                                        If isDataChanged = False Then
                                            strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                        End If
                                    End If
                                    ' Adds one separator per property, so for three properties
                                    ' strProfValue ends as ♠♠♠.
                                    strProfValue = strProfValue & "♠"
                                End If
                            Next
                        End If

                        'Profile Table Id
                        ParaField.Add("PROFILEID")
                        ' The subquery selects a single profile, so every row shares one PROFILEID
                        ' and the first row's is used. When there are no rows, NULL is sent.
                        If ds.Tables("PROPERTYTABLE").Rows.Count > 0 Then
                            ParaValue.Add(ds.Tables("PROPERTYTABLE").Rows(0).Item("PROFILEID").ToString())
                        Else
                            ParaValue.Add(System.DBNull.Value)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(6)

                        'PropertyIds
                        ParaField.Add("PROPERTYIDS")
                        ' An empty id list is sent as NULL rather than as an empty string.
                        If Not strProPropIds = "" Then
                            ParaValue.Add(strProPropIds)
                        Else
                            ParaValue.Add(System.DBNull.Value)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'Property Value
                        ParaField.Add("PROPERTYVALS")
                        ' When every slot is empty, the value string is made only of separators
                        ' and equals strProfValue, so NULL is sent. For example, three properties
                        ' without values give ♠♠♠ on both sides.
                        If strProfValue = strPropValue Then
                            ParaValue.Add(System.DBNull.Value)
                        Else
                            ParaValue.Add(strPropValue)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(1000)

                        'Created Date
                        ParaField.Add("CREATEDDATE")
                        ' The created, modified and accessed dates are all sent as NULL.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'Modify Date
                        ParaField.Add("MODIFIEDDATE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'AccessDate
                        ParaField.Add("ACCESSEDDATE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'FileId
                        ParaField.Add("FILEID")
                        ' FILEID is sent as NULL and is the only entry with ParaSize 3. After the
                        ' call, the new id is read from OutParaValue(0).
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(3)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        ' The same bytes that were written to disk are stored as DOCUMENT. Their
                        ' declared size is their exact length, e.g. 52,000 bytes gives size 52000.
                        filesize = ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILECONTENT")

                        'Document Field
                        ParaField.Add("DOCUMENT")
                        ParaValue.Add(filesize)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarBinary)
                        ParaSqlSize.Add(filesize.Length)

                        'Document Type
                        ParaField.Add("DOCUMENTTYPE")
                        ' DOCUMENTTYPE is always the character 0 for template files.
                        ParaValue.Add("0")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(1)

                        'Base Date
                        ParaField.Add("BASEDATE")
                        ' Base date, disposition date and series are left NULL, so no lifecycle
                        ' data is set on the new file.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'Process Date
                        ParaField.Add("DISPOSITIONDATE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'Lifecycle
                        ParaField.Add("SERIESID")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Custom fields
                        ParaField.Add("CUSTFIELDIDS")
                        ' Custom fields, hold type, hold reason and volume are sent as NULL with
                        ' declared size 0.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(0)

                        ParaField.Add("CUSTFIElDVALUES")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(0)

                        'Hold Type
                        ParaField.Add("HOLDTYPE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(0)

                        'Hold Reason
                        ParaField.Add("HOLDREASON")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(0)

                        'Volume
                        ParaField.Add("VOLUME")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Float)
                        ParaSqlSize.Add(0)

                        'Flag ID
                        ParaField.Add("FLAGID")
                        ' Flag and workflow ids are left NULL.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Int)
                        ParaSqlSize.Add(4)

                        'Workflow Id
                        ParaField.Add("WFID")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        ' Mail files are hashed on the message id that GetMsgId reads from their
                        ' bytes, and all other files on their full content. The extension is
                        ' upper-cased first, so .msg and .Eml match as well. Either way, HASHCODEB
                        ' is declared as Binary of size 8.
                        If System.IO.Path.GetExtension(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME").ToString()).ToUpper() = ".MSG" Or System.IO.Path.GetExtension(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME").ToString()).ToUpper() = ".EML" Then
                            Dim msgid = GetMsgId(filesize, ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME").ToString())
                            ParaField.Add("HASHCODEB")
                            ' A message id that is Nothing or empty gives the ASCII bytes of a
                            ' single space in place of a hash.
                            If msgid Is Nothing Or msgid = "" Then
                                ParaValue.Add(System.Text.Encoding.ASCII.GetBytes(" "))
                            Else
                                ParaValue.Add(GetHash(msgid))
                            End If
                            ParaSize.Add(1)
                            ParaSqlType.Add(SqlDbType.Binary)
                            ParaSqlSize.Add(8)
                        Else
                            ParaField.Add("HASHCODEB")
                            ParaValue.Add(GetHash(filesize))
                            ParaSize.Add(1)
                            ParaSqlType.Add(SqlDbType.Binary)
                            ParaSqlSize.Add(8)
                        End If


                        ' NEWFILE receives the parameters in list order. OutParaValue(0) is taken
                        ' as the new file id, so the call must return at least one output value.
                        objDB.storeProcedureNonQuery("NEWFILE", ParaField, ParaValue, ParaSize, OutParaValue, ParaSqlType, ParaSqlSize)
                        strNewFolderId = OutParaValue(0).ToString

                        ' The six lists are cleared, and ParaField and ParaValue are then replaced
                        ' with new lists for the two-parameter assignment call.
                        ParaField.Clear()
                        ParaValue.Clear()
                        ParaSize.Clear()
                        OutParaValue.Clear()
                        ParaSqlType.Clear()
                        ParaSqlSize.Clear()

                        ParaField = New ArrayList()
                        ParaValue = New ArrayList()

                        ' NEW_FOLDERTEMPLATEASSIGN links the new id to the template row it came
                        ' from, for files and folders alike.
                        ParaField.Add("FILEFOLDERID")
                        ParaValue.Add(strNewFolderId)
                        ParaField.Add("FILEFOLDERTEMPLATEID")
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString)

                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", ParaField, ParaValue)
                        ParaField.Clear()
                        ParaValue.Clear()


                    Else
                        'Inserting folder related details.

                        Dim ParaField As ArrayList = New ArrayList()
                        ' The folder branch uses the same parallel-list layout as the file branch.
                        ' Here FOLDERID is the only entry with ParaSize 2, and OutParaValue(0)
                        ' again carries the new id.
                        Dim ParaValue As ArrayList = New ArrayList()
                        Dim ParaSize As ArrayList = New ArrayList()
                        Dim OutParaValue As ArrayList = New ArrayList()

                        Dim ParaSqlType As ArrayList = New ArrayList()
                        Dim ParaSqlSize As ArrayList = New ArrayList()


                        ' OPERATION IMPORT and FOLDER_STATUS NEWFOLDER are fixed for every
                        ' template folder row, and SRCFID is NULL.
                        ParaField.Add("OPERATION")
                        ParaValue.Add("IMPORT")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        ParaField.Add("FOLDER_STATUS")
                        ParaValue.Add("NEWFOLDER")
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        'Source FoderId
                        ParaField.Add("SRCFID")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Userid
                        ParaField.Add("UID")
                        ParaValue.Add(strUserId)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(6)

                        'Add the parent folder id
                        ParaField.Add("FHEAD")
                        ' FHEAD places the new folder under the folder created one level up, or
                        ' under the caller's target folder on the first call.
                        ParaValue.Add(strParentFolderID)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'FileName
                        ParaField.Add("FNAME")
                        ' The folder name is declared as 250 characters here, against 255 for file
                        ' names.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERNAME"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(250)
                        'Description
                        ParaField.Add("FDESC")
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FOLDERDESC"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(500)
                        'Scanned Profile ID
                        ParaField.Add("SECTIONID")
                        ' Folder rows send NULL for SECTIONID.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)
                        ' Folders may also inherit the profile, so this parent lookup adds
                        ' PROFILEID and runs when any of the three flags is set.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTPROFILE") = True Or ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True Or ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True Then
                            If ds.Tables.Contains("PARENTSETTING") Then
                                ds.Tables.Remove("PARENTSETTING")
                            End If
                            ' As in the file branch, Rows(0) is read without a check, so the
                            ' parent must exist whenever a flag is set.
                            objDB.cmdDataset("SELECT SECURITYID,AUDITID,PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID = '" & Replace(strParentFolderID, "'", "''") & "'", ds, "PARENTSETTING")
                        End If
                        'SecurityId
                        ParaField.Add("SEID")
                        ' SEID is the parent's SECURITYID when APPLYPARENTSECURITY is set,
                        ' otherwise the template row's own, with DBNull becoming an empty string.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTSECURITY") = True Then
                            ParaValue.Add(ds.Tables("PARENTSETTING").Rows(0).Item("SECURITYID").ToString())
                        Else
                            ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("SECURITYID").ToString())
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'SecurityFlag
                        ParaField.Add("SEFLAG")
                        ' SEFLAG, PFFLAG and ATFLAG are always sent as True. The rights, user,
                        ' profile value, default value and audit value lists are all NULL.
                        ParaValue.Add(True)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'Right Value
                        ParaField.Add("RIGHTVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'User Value
                        ParaField.Add("USERVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'Profile Id
                        ParaField.Add("PFID")
                        ' PFID is the parent's PROFILEID when APPLYPARENTPROFILE is set, otherwise
                        ' the template row's own PROFILEID.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTPROFILE") = True Then
                            ParaValue.Add(ds.Tables("PARENTSETTING").Rows(0).Item("PROFILEID").ToString())
                        Else
                            ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("PROFILEID").ToString())
                        End If

                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Profile value
                        ParaField.Add("PROFILEVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'Property Default Value
                        ParaField.Add("DEFAULTVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'Profile Flag
                        ParaField.Add("PFFLAG")
                        ParaValue.Add(True)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'AuditTrailId
                        ParaField.Add("ATID")
                        ' ATID takes the parent's AUDITID when APPLYPARENTAUDIT is set, otherwise
                        ' the template row's AUDITID.
                        If ds.Tables("FOLDERTEMPLATE").Rows(i).Item("APPLYPARENTAUDIT") = True Then
                            ParaValue.Add(ds.Tables("PARENTSETTING").Rows(0).Item("AUDITID").ToString())
                        Else
                            ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("AUDITID").ToString())
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        'Audit Flag
                        ParaField.Add("ATFLAG")
                        ParaValue.Add(True)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'Audit Value
                        ParaField.Add("AUDITVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        If ds.Tables.Contains("CUSTOMISETABLE") Then
                            ds.Tables.Remove("CUSTOMISETABLE")
                        End If
                        ' CUSTOMISETABLE holds the property ids and order ids that
                        ' FOLDERTEMPLATESETTING stores for this template folder. The join keeps
                        ' only settings whose template row exists, and the template id is
                        ' quote-doubled like the other literals.
                        objDB.cmdDataset("SELECT  FS.FOLDERID AS FOLTEMPLATEID,PROPERTYID,ORDERID,USERID FROM FOLDERTEMPLATESETTING  FS,FOLDERTEMPLATESTRUCTURE FF WHERE FF.FILEFOLDERID = FS.FOLDERID AND FF.FILEFOLDERID ='" & Replace(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString, "'", "''") & "'", ds, "CUSTOMISETABLE")
                        Dim strCustomizeIds As String = ""
                        Dim strCustomizeIndex As String = ""
                        ' Builds two comma-terminated lists in the same row order. For example,
                        ' properties P1 and P2 with orders 1 and 2 give P1,P2, and 1,2,. An empty
                        ' table leaves both strings empty, and both are then sent as NULL.
                        For count = 0 To ds.Tables("CUSTOMISETABLE").Rows.Count - 1
                            If strCustomizeIds = "" Then
                                strCustomizeIds = ds.Tables("CUSTOMISETABLE").Rows(count).Item("PROPERTYID") & ","
                                strCustomizeIndex = ds.Tables("CUSTOMISETABLE").Rows(count).Item("ORDERID") & ","
                            Else
                                strCustomizeIds = strCustomizeIds & ds.Tables("CUSTOMISETABLE").Rows(count).Item("PROPERTYID") & ","
                                strCustomizeIndex = strCustomizeIndex & ds.Tables("CUSTOMISETABLE").Rows(count).Item("ORDERID") & ","
                            End If
                        Next
                        ' The property id list goes out as PROPERTYVALUES and the order list as
                        ' ORDERINDEX, each declared as 1000 characters.
                        ParaField.Add("PROPERTYVALUES")
                        If strCustomizeIds = "" Then
                            ParaValue.Add(System.DBNull.Value)
                        Else
                            ParaValue.Add(strCustomizeIds)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        ParaField.Add("ORDERINDEX")
                        If strCustomizeIndex = "" Then
                            ParaValue.Add(System.DBNull.Value)
                        Else
                            ParaValue.Add(strCustomizeIndex)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        If ds.Tables.Contains("PROPERTYTABLE") Then
                            ds.Tables.Remove("PROPERTYTABLE")
                        End If
                        ' Same parent-profile property lookup and inherited-value merge as the
                        ' file branch, with the same id and ♠ list formats. This branch does not
                        ' keep a separator-only copy for comparison.
                        objDB.cmdDataset("SELECT PROPERTYID,PROFILEID,NULL PROPERTYVALUE  FROM PROFILEPROPERTIES WHERE PROFILEID=( SELECT PROFILEID FROM PROFILETEMPLATE  WHERE PROFTEMPID=(SELECT PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(strParentFolderID, "'", "''") & "') AND DEFAULTPROFILE=1)", ds, "PROPERTYTABLE")

                        Dim strProPropIds As String = ""
                        Dim strPropValue As String = ""

                        Dim dtProfileCheck As DataRow()
                        If pnlFoder.Visible = True Then
                            dtProfileCheck = PropProf.dtProp.Select("INHERITED='True'")
                        ElseIf pnlFolderCSV.Visible = True Then
                            dtProfileCheck = dtProfileIndex.Select("INHERITED='True'")
                        End If


                        If ds.Tables("PROPERTYTABLE").Rows.Count > 0 Then
                            ' Each property adds its id with a comma and one ♠-terminated value,
                            ' taken from a matching inherited entry or, failing that, from the
                            ' table.
                            For k = 0 To ds.Tables("PROPERTYTABLE").Rows.Count - 1 Step 1
                                If strProPropIds = "" Then
                                    strProPropIds = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                    If dtProfileCheck.Count = 0 Then
                                        strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                    Else
                                        Dim isDataChanged As Boolean = False
                                        For Each drTemp As DataRow In dtProfileCheck
                                            If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID").ToString() = drTemp("PROPERTYID").ToString() Then
                                                If isDataChanged = True Then
                                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                                End If

                                                If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE").ToString() = "" Then
                                                    If drTemp("DATATYPE").ToString().ToUpper(Cl_En) = "DATE" Then
                                                        If Not drTemp("PROPERTYVALUE").ToString().Trim() = "" Then
                                                            strPropValue = ModMain.String_to_Date(drTemp("PROPERTYVALUE").ToString()) & "♠"
                                                        Else
                                                            strPropValue = drTemp("PROPERTYVALUE").ToString() & "♠"
                                                        End If
                                                    Else
                                                        strPropValue = drTemp("PROPERTYVALUE").ToString() & "♠"
                                                    End If
                                                    isDataChanged = True
                                                Else
                                                    strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                                    isDataChanged = True
                                                End If
                                            End If
                                        Next
                                        If isDataChanged = False Then
                                            strPropValue = ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                        End If
                                    End If
                                Else
                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                    If dtProfileCheck.Count = 0 Then
                                        strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                    Else
                                        Dim isDataChanged As Boolean = False
                                        For Each drTemp As DataRow In dtProfileCheck
                                            If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID").ToString() = drTemp("PROPERTYID").ToString() Then
                                                If isDataChanged = True Then
                                                    strProPropIds = strProPropIds & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYID") & ","
                                                End If
                                                If ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE").ToString() = "" Then
                                                    If drTemp("DATATYPE").ToString().ToUpper(Cl_En) = "DATE" Then
                                                        If Not drTemp("PROPERTYVALUE").ToString().Trim() = "" Then
                                                            strPropValue = strPropValue & ModMain.String_to_Date(drTemp("PROPERTYVALUE").ToString()) & "♠"
                                                        Else
                                                            strPropValue = strPropValue & drTemp("PROPERTYVALUE").ToString() & "♠"
                                                        End If
                                                    Else
                                                        strPropValue = strPropValue & drTemp("PROPERTYVALUE").ToString() & "♠"
                                                    End If
                                                    isDataChanged = True
                                                Else
                                                    strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                                    isDataChanged = True
                                                End If
                                            End If
                                        Next
                                        If isDataChanged = False Then
                                            strPropValue = strPropValue & ds.Tables("PROPERTYTABLE").Rows(k).Item("PROPERTYVALUE") & "♠"
                                        End If
                                    End If
                                End If

                            Next
                        End If
                        'Profile Table Id
                        ParaField.Add("PROFILEID")
                        ' All property rows share the one PROFILEID picked by the subquery, so the
                        ' first row's is sent. When there are no rows, NULL is sent.
                        If ds.Tables("PROPERTYTABLE").Rows.Count > 0 Then
                            ParaValue.Add(ds.Tables("PROPERTYTABLE").Rows(0).Item("PROFILEID").ToString())
                        Else
                            ParaValue.Add(System.DBNull.Value)
                        End If

                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(6)

                        'PropertyIds
                        ParaField.Add("PROPERTYIDS")
                        If Not strProPropIds = "" Then
                            ParaValue.Add(strProPropIds)
                        Else
                            ParaValue.Add(System.DBNull.Value)
                        End If

                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'Property Value
                        ParaField.Add("PROPERTYVALS")
                        ' Unlike the file branch, a value string made only of separators is still
                        ' sent. Every property adds at least one ♠, so NULL goes out only when
                        ' PROPERTYTABLE had no rows.
                        If Not strPropValue = "" Then
                            ParaValue.Add(strPropValue)
                        Else
                            ParaValue.Add(System.DBNull.Value)
                        End If
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(1000)

                        'Created Date
                        ParaField.Add("CREATEDDATE")
                        ' Created, modified and accessed dates are left NULL here as well.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'Modify Date
                        ParaField.Add("MODIFIEDDATE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'AccessDate
                        ParaField.Add("ACCESSEDDATE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.DateTime)
                        ParaSqlSize.Add(8)

                        'FolderId
                        ParaField.Add("FOLDERID")
                        ' FOLDERID is sent as NULL with ParaSize 2; the new folder's id comes back
                        ' in OutParaValue(0).
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(2)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)

                        ParaField.Add("ICONID")
                        ' ICONID takes the template row's ACTUALICON, sent as Int with declared
                        ' size 2.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("ACTUALICON"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Int)
                        ParaSqlSize.Add(2)

                        'Alert Flag
                        ParaField.Add("ALERTFLAG")
                        ' The new folder starts with alerts off: the flag is False, and the alert
                        ' name, value and frequency fields are NULL.
                        ParaValue.Add(False)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'AlertName
                        ParaField.Add("ALERTNAME")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(250)

                        'AlertValue
                        ParaField.Add("ALERTVALUE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1000)

                        'FrequencyType
                        ParaField.Add("FREQTYPE")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(20)

                        'FrequencyDay
                        ParaField.Add("FREQDAY")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        'FrequencyTime
                        ParaField.Add("FREQTIME")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(10)

                        'Audit Inherit Flag
                        ParaField.Add("AUDITINHERIT")
                        ' The audit inherit flag is NULL, so no value is given for it even when
                        ' ATID came from the parent.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'Notes
                        ParaField.Add("NOTES")
                        ' Notes are copied from the template row, with the declared size set to
                        ' the text length as in the file branch.
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("NOTES"))
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("NOTES").ToString.Length)

                        'ShowToAll
                        ParaField.Add("COLSHOWTOALL")
                        ' COLSHOWTOALL is 1 and DISPLAYPROFILE is 0 for every folder created from
                        ' a template.
                        ParaValue.Add(1)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        'Flag ID
                        ParaField.Add("FLAGID")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Int)
                        ParaSqlSize.Add(4)

                        'Workflow Id
                        ParaField.Add("WFID")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Char)
                        ParaSqlSize.Add(10)


                        'Display Profile Template
                        ParaField.Add("DISPLAYPROFILE")
                        ParaValue.Add(0)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.Bit)
                        ParaSqlSize.Add(1)

                        ParaField.Add("STARTFROM")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.VarChar)
                        ParaSqlSize.Add(1)

                        'Doc ID # Change
                        ParaField.Add("DOCID")
                        ' DOCID, STARTFROM and USEREMAIL are sent as NULL with declared size 1.
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(1)


                        ParaField.Add("USEREMAIL")
                        ParaValue.Add(System.DBNull.Value)
                        ParaSize.Add(1)
                        ParaSqlType.Add(SqlDbType.NVarChar)
                        ParaSqlSize.Add(1)

                        ' OutParaValue(0) is assigned directly, without ToString. That value is
                        ' then used as the folder id for the template link, the restriction and
                        ' the recursive call.
                        objDB.storeProcedureNonQuery("NEWFOLDER", ParaField, ParaValue, ParaSize, OutParaValue, ParaSqlType, ParaSqlSize)
                        strNewFolderId = OutParaValue(0)

                        ' The same clearing as the file branch: after the lists are emptied,
                        ' ParaField and ParaValue are replaced for the assignment call.
                        ParaField.Clear()
                        ParaValue.Clear()
                        ParaSize.Clear()
                        OutParaValue.Clear()
                        ParaSqlType.Clear()
                        ParaSqlSize.Clear()

                        ParaField = New ArrayList()
                        ParaValue = New ArrayList()

                        ParaField.Add("FILEFOLDERID")
                        ParaValue.Add(strNewFolderId)
                        ParaField.Add("FILEFOLDERTEMPLATEID")
                        ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString)

                        objDB.storeProcedureNonQuery("NEW_FOLDERTEMPLATEASSIGN", ParaField, ParaValue)
                        ParaField.Clear()
                        ParaValue.Clear()
                        ' A cabinet restriction is added only when RESTRICTIONID is neither DBNull
                        ' nor blank after trimming. It is tied to the new folder, and
                        ' RESTRICTIONICONID is passed as stored.
                        If (IsDBNull(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID")) = False) Then
                            If (ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID").ToString.Trim <> "") Then
                                ParaField.Add("FOLDERID")
                                ParaValue.Add(strNewFolderId)
                                ParaField.Add("TEMPLATEID")
                                ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONID"))
                                ParaField.Add("ICONID")
                                ParaValue.Add(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("RESTRICTIONICONID"))
                                ' The lists are cleared after the call so that the recursive call
                                ' below starts from its own lists.
                                objDB.storeProcedureNonQuery("ADDCABINETRESTRICTION", ParaField, ParaValue)
                                ParaField.Clear()
                                ParaValue.Clear()
                            End If
                        End If

                        ' The template row's id becomes the next header and the new folder the
                        ' next parent. This folder's subtree is therefore built before the next
                        ' sibling row, and the depth follows the depth of the template data.
                        InsertTemplateSubFolder(ds.Tables("FOLDERTEMPLATE").Rows(i).Item("FILEFOLDERID").ToString, strNewFolderId)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Every error is logged. It is shown in a message box only when show_error is True,
            ' and it is not rethrown, so the caller gets no signal that part of the template was
            ' skipped.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
