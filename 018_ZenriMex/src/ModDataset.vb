' Builds the DataSet layouts the rest of the program fills and passes around. Schema_dataset takes
' each table's columns from objDB.cmdSchema queries and adds extra path and ID columns. cutDS
' rebuilds a small CONTAINER table on the shared dsFileDetails, while SetSaveSearchDs and
' SetCheckincheckoutDS define their tables entirely in code. Every function catches any exception,
' writes it with WriteLog and shows it when show_error is True. No Return runs on that path, so
' the function yields Nothing and callers must allow for a Nothing result.
Imports DVCommon

Module ModDataset
    ''' <summary>
    ''' Module-level and created once, so cutDS changes and returns this same instance each time;
    ''' anyone still holding it sees the CONTAINER table replaced.
    ''' </summary>
    Public dsFileDetails As New DataSet

    ''' <summary>
    ''' Returns a new DataSet on each call with tables CONTAINER, FOLDERSTRUCTURE, FILEPROPERTIES,
    ''' FOLDERPROPERTIES and DESTINATIONFOLDER, each named as passed to cmdSchema so later lines can
    ''' index them by name.
    ''' </summary>
    Function Schema_dataset() As DataSet
        Try
            Dim dsSchema As New DataSet

            Dim sqlstr As String
            ' Joins each FILEVERSION row to the CONTAINER row whose FILEID equals the first 10
            ' characters of FILEVERSION.FILEID. The selected FILEID comes from FILEVERSION, so it
            ' can be longer than a CONTAINER FILEID; a 12-character version ID, for example,
            ' matches the container ID made of its first 10.
            sqlstr = "SELECT FILEVERSION.FILEID,CONTAINER.FILENAME,CONTAINER.FOLDERID, CONTAINER.FILEDESC,CONTAINER.VERSIONNOTE,CONTAINER.FILESIZE," & _
                     "CONTAINER.SELFDELETEFLAG,  CONTAINER.THUMBNAIL,CONTAINER.LINKTO,CONTAINER.NOTES,CONTAINER.PAGECOUNT,CONTAINER.OCR_FLAG,CONTAINER.SECTIONID," & _
                     " CONTAINER.SECURITYID,CONTAINER.AUDITID,CONTAINER.FILECREATEDDATE,CONTAINER.FILEMODIFIEDDATE, CONTAINER.FILEACCESSEDDATE,CONTAINER.PROFID," & _
                     "CONTAINER.FLAGID FROM CONTAINER,FILEVERSION  WHERE  CONTAINER.FILEID = SUBSTRING(FILEVERSION.FILEID,1,10)"

            objDB.cmdSchema(sqlstr, dsSchema, "CONTAINER")
            ' Columns(0) is FILEID only because it is first in the SELECT list; reordering that
            ' list moves these settings to another column.
            dsSchema.Tables("CONTAINER").Columns(0).AllowDBNull = True
            dsSchema.Tables("CONTAINER").Columns("SELFDELETEFLAG").AllowDBNull = True
            ' Caps FILEID at 20 characters, room for a version ID that extends the 10-character
            ' container ID used in the join.
            dsSchema.Tables("CONTAINER").Columns(0).MaxLength = 20

            ' Columns built from a name alone default to String and are not in the SELECT, so they
            ' start empty in every row until callers fill them.
            Dim dataColWFID As New DataColumn("WFID")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            ' Each added column is a new DataColumn instance, because one instance can belong to
            ' only one table and adding it again throws.
            dataColWFID = New DataColumn("SFILEPATH")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("PARENTFOLDERPATH")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("PARENTFOLDERIDPATH")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("DESTINATIONFILEPATH")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("FILEFOLDER")
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            ' Unlike the other added columns, HASHCODEB holds a byte array rather than a string.
            dataColWFID = New DataColumn("HASHCODEB", Type.GetType("System.Byte[]"))
            dsSchema.Tables("CONTAINER").Columns.Add(dataColWFID)

            ' add a WFID columns for folder structure dataset 
            sqlstr = "SELECT TOP 1 * FROM FOLDERSTRUCTURE"

            ' TOP 1 limits the query to at most one row, and SELECT * gives this table every
            ' FOLDERSTRUCTURE column. The later lines use FOLDERID, OWNERID, CHECKOUTFLG,
            ' SELFDELETEFLAG and HASCHILD by name, so if any is missing the error goes to the
            ' catch and the function returns Nothing.
            objDB.cmdSchema(sqlstr, dsSchema, "FOLDERSTRUCTURE")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns("FOLDERID").AllowDBNull = True
            ' FOLDERSTRUCTURE gets the same extra names as CONTAINER, except SFOLDERPATH and
            ' DESTINATIONFOLDERPATH take the place of SFILEPATH and DESTINATIONFILEPATH.
            dataColWFID = New DataColumn("WFID")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("SFOLDERPATH")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("PARENTFOLDERPATH")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("PARENTFOLDERIDPATH")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("DESTINATIONFOLDERPATH")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("FILEFOLDER")
            dsSchema.Tables("FOLDERSTRUCTURE").Columns.Add(dataColWFID)

            dsSchema.Tables("FOLDERSTRUCTURE").Columns("OWNERID").AllowDBNull = True
            dsSchema.Tables("FOLDERSTRUCTURE").Columns("CHECKOUTFLG").AllowDBNull = True
            dsSchema.Tables("FOLDERSTRUCTURE").Columns("SELFDELETEFLAG").AllowDBNull = True
            dsSchema.Tables("FOLDERSTRUCTURE").Columns("HASCHILD").AllowDBNull = True

            'Added to hold Property Information
            sqlstr = "SELECT * FROM FILEPROPERTIES"

            ' Uses SELECT * with no TOP, unlike the FOLDERSTRUCTURE schema query; FILEID,
            ' PROPERTYID and PROPERTYVALUE must exist in the result for the lines below.
            objDB.cmdSchema(sqlstr, dsSchema, "FILEPROPERTIES")
            '  add different columns for fileproperties dataset 
            dataColWFID = New DataColumn("SFILEPATH")
            dsSchema.Tables("FILEPROPERTIES").Columns.Add(dataColWFID)

            ' Making the key and value columns nullable lets rows be added before every field is
            ' known.
            dsSchema.Tables("FILEPROPERTIES").Columns("FILEID").AllowDBNull = True
            dsSchema.Tables("FILEPROPERTIES").Columns("PROPERTYID").AllowDBNull = True
            dsSchema.Tables("FILEPROPERTIES").Columns("PROPERTYVALUE").AllowDBNull = True
            dataColWFID = New DataColumn("PARENTFOLDERPATH")
            dsSchema.Tables("FILEPROPERTIES").Columns.Add(dataColWFID)

            ' PROFILEID and the two path columns are added on top of the loaded columns; Add
            ' throws if the loaded table already has a column of the same name.
            dataColWFID = New DataColumn("PROFILEID")
            dsSchema.Tables("FILEPROPERTIES").Columns.Add(dataColWFID)

            'Added to hold Property Information
            sqlstr = "SELECT * FROM FOLDERPROPERTIES"

            ' Builds the same layout as FILEPROPERTIES, keyed by FOLDERID and carrying SFOLDERPATH
            ' instead of SFILEPATH.
            objDB.cmdSchema(sqlstr, dsSchema, "FOLDERPROPERTIES")
            ' add different columns for folderproperties dataset 
            dataColWFID = New DataColumn("SFOLDERPATH")
            dsSchema.Tables("FOLDERPROPERTIES").Columns.Add(dataColWFID)

            dsSchema.Tables("FOLDERPROPERTIES").Columns("FOLDERID").AllowDBNull = True
            dsSchema.Tables("FOLDERPROPERTIES").Columns("PROPERTYID").AllowDBNull = True
            dsSchema.Tables("FOLDERPROPERTIES").Columns("PROPERTYVALUE").AllowDBNull = True
            dataColWFID = New DataColumn("PARENTFOLDERPATH")
            dsSchema.Tables("FOLDERPROPERTIES").Columns.Add(dataColWFID)

            dataColWFID = New DataColumn("PROFILEID")
            dsSchema.Tables("FOLDERPROPERTIES").Columns.Add(dataColWFID)
            'End of properties
            sqlstr = "SELECT TOP 1 FOLDERID,SECURITYID,AUDITID,PROFILEID,AUDITINHERIT FROM FOLDERSTRUCTURE"

            ' DESTINATIONFOLDER keeps just the five selected columns, with no added columns and no
            ' nullability changes.
            objDB.cmdSchema(sqlstr, dsSchema, "DESTINATIONFOLDER")

            Return dsSchema
        Catch ex As Exception
            ' Any failure drops the partly built dsSchema; the function then falls through and
            ' returns Nothing.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Removes any existing CONTAINER table with its rows and adds a fresh one with three String
    ''' columns: FFID, FILENAME and FILESIZE.
    ''' </summary>
    Function cutDS() As DataSet
        Try
            If dsFileDetails.Tables.Contains("CONTAINER") = True Then
                ' Removal must come before Tables.Add, because adding a second table named
                ' CONTAINER throws a duplicate-name error.
                dsFileDetails.Tables.Remove("CONTAINER")
                ' Commits pending row changes in the tables still in dsFileDetails.
                dsFileDetails.AcceptChanges()
            End If
            ' Tables.Add with only a name creates an empty table; the columns below are its whole
            ' layout.
            dsFileDetails.Tables.Add("CONTAINER")
            Dim dataColID As New DataColumn("FFID")
            dsFileDetails.Tables("CONTAINER").Columns.Add(dataColID)

            dataColID = New DataColumn("FILENAME")
            dsFileDetails.Tables("CONTAINER").Columns.Add(dataColID)

            dataColID = New DataColumn("FILESIZE")
            dsFileDetails.Tables("CONTAINER").Columns.Add(dataColID)

            Return dsFileDetails
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Builds a new DataSet with two code-defined tables whose columns are all String. SAVESEARCH
    ''' holds one row per saved search and SSPROFILE holds its profile conditions. The two tables
    ''' share the column names SSNO and SEARCHTAB, but no DataRelation joins them, so nothing
    ''' enforces a match between them.
    ''' </summary>
    Function SetSaveSearchDs() As DataSet
        Try
            Dim dataColSSNO As DataColumn
            Dim PK(1) As DataColumn
            Dim FK(1) As DataColumn
            Dim dsSaveSearch As New DataSet
            ' creates the tables "SAVESEARCH" or "SSPROFILE" under saved search dataset "dsSaveSearch"

            dsSaveSearch.Tables.Add("SAVESEARCH")
            dataColSSNO = New DataColumn("SSNO")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)
            ' get all column details for save search
            dataColSSNO = New DataColumn("SSNAME")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("CONDFLG")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SFNAME")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SDESC")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SCONT")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SVERSION")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SNOTE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SPATH")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("FILECREATED")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("CHECKEDBY")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("FROM_DT")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("THROUGH_DT")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("FILEMODE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("DAYS")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SIZEMODE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("FSIZE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("OWNERID")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SPROFILE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("STEXT")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("VERSION")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SEARCHTEXT")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("FLAGNAME")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SFOLDERFILE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SOWNER")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SECURITY")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("TYPEOFSEARCH")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SRCH_IN_CURNT_FOLDER")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("ARCHIVED")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_CRDTCRITERIA")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_CRDTVALUE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_MDDTCRITERIA")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_MDDTVALUE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_TEXTINFILE")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PS_DOCID")
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SEARCHTAB")
            ' The column is stored in PK before it joins the table; it only has to belong to
            ' SAVESEARCH by the time PrimaryKey is set.
            PK(0) = dataColSSNO
            dsSaveSearch.Tables("SAVESEARCH").Columns.Add(dataColSSNO)


            ' Making SEARCHTAB the key makes it unique and non-null, so adding a second row with
            ' the same SEARCHTAB value (two rows with "1", for example) throws a constraint error.
            dsSaveSearch.Tables("SAVESEARCH").PrimaryKey = PK


            ' SSPROFILE has no key, so any number of rows can share an SSNO or SEARCHTAB value,
            ' one per profile condition.
            dsSaveSearch.Tables.Add("SSPROFILE")
            dataColSSNO = New DataColumn("SSNO")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)
            ' get all column details for profile under save search
            dataColSSNO = New DataColumn("CONDITION")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PROFILEID")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PROPERTYID")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("CRITERIA")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("PROPERTYVALUE")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("WITHABOVE")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            dataColSSNO = New DataColumn("SEARCHTAB")
            dsSaveSearch.Tables("SSPROFILE").Columns.Add(dataColSSNO)

            Return dsSaveSearch
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds one CONTAINER table for check-in and checkout. Unlike the untyped columns elsewhere
    ''' in this module, FLAGID is Int32 and NOTIFYOWNER and NOTIFYUSER are Boolean, so values stored
    ''' there must convert to those types.
    ''' </summary>
    Function SetCheckincheckoutDS() As DataSet
        Try
            Dim dataColCA As DataColumn
            ' this function sets the columns to dsCheckinOut.
            ' this dataset is used for both checkin and checkout
            Dim dsCheckinOut As New DataSet

            dsCheckinOut.Tables.Add("CONTAINER")

            dataColCA = New DataColumn("ID", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("PARENTTAG", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)


            dataColCA = New DataColumn("NAME", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("FILEDESC", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("AUDITFLAG", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("VERSIONFLAG", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("PATH", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("SIZE", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("LINKTO", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("NOTES", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("SECTIONID", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            ' Here FLAGID is typed in code, whereas in Schema_dataset its type comes from the
            ' database query.
            dataColCA = New DataColumn("FLAGID", Type.GetType("System.Int32"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("WFID", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            ' add columns for notification property in workflow.
            dataColCA = New DataColumn("NOTIFYOWNER", Type.GetType("System.Boolean"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("NOTIFYUSER", Type.GetType("System.Boolean"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)

            dataColCA = New DataColumn("NOTIFYUSERLIST", Type.GetType("System.String"))
            dsCheckinOut.Tables("CONTAINER").Columns.Add(dataColCA)
            Return dsCheckinOut
        Catch ex As Exception
            ' As in the other functions, the catch returns nothing explicitly, so the caller
            ' receives Nothing.
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try

    End Function
End Module
