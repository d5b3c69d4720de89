' Builds the DataSets that other code fills for file containers, saved searches and
' check-in/check-out. Schema_dataset asks objDB.cmdSchema to shape four tables from SQL queries,
' then loosens column rules and adds path columns held only in memory. SetSaveSearchDs adds two
' untyped tables to the module-level dsFileDetails and returns that shared object.
' SetCheckincheckoutDS builds a fresh all-string table on each call. On any exception each
' function logs it, optionally shows it when Show_Error is set, and returns Nothing.
Option Strict Off
Option Explicit On
Imports ZenriMex
Imports System
Imports System.Data
Imports FirebirdSql.Data.FirebirdClient
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging


Namespace Global.ZenleRex
Module ModDataset
    ''' <summary>
    ''' Shared by every SetSaveSearchDs call, so tables added there persist for the module's
    ''' lifetime.
    ''' </summary>
    Dim dsFileDetails As DataSet = New DataSet

    Public Function Schema_dataset() As DataSet
        Dim dc As DataColumn
        Dim ds As DataSet = New DataSet
        Dim sqlstr As String
        Try

            ' Joins each FileVersion row to its Container row by matching the container FileID
            ' with a substring of the version FileID, so column 0 is the version's ID.
            sqlstr = "select Fileversion.FileID,container.FileName,Container.FolderID, Container.FileDesc,container.VersionNote,container.FileSize,Container.SELFDELETEFLAG,  Container.Thumbnail,Container.LinkTo,Container.Notes,Container.PageCount,Container.OCR_FLAG" & _
            " from Container,FileVersion  where  container.Fileid = SUBSTRLEN(fileversion.fileid,0,10)"
            ' The code below reads ds.Tables("Container"), so cmdSchema must have added a table
            ' under exactly that name.
            objDB.cmdSchema(sqlstr, ds, "Container")
            ' Nullable here so rows can be added to Container before a FileID is known.
            ds.Tables("Container").Columns.Item(0).AllowDBNull = True
            ds.Tables("Container").Columns.Item("SELFDELETEFLAG").AllowDBNull = True
            ' Caps the ID column at 20 characters, which is wider than the container ID it is
            ' matched against.
            ds.Tables("Container").Columns.Item(0).MaxLength = 20
            ' These three columns are not in the query and default to String type, so they hold
            ' paths worked out in memory.
            dc = New DataColumn("SFilePath")
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("ParentFolderPath")
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("DestinationFilePath")
            ds.Tables("Container").Columns.Add(dc)


            sqlstr = "select * from folderprofile"
            objDB.cmdSchema(sqlstr, ds, "FolderProfile")

            sqlstr = "select * from fileprofile"
            objDB.cmdSchema(sqlstr, ds, "FileProfile")
            ' Relaxed so FileProfile rows can be staged with any of these three values still
            ' unset.
            ds.Tables("FileProfile").Columns.Item("fileid").AllowDBNull = True
            ds.Tables("FileProfile").Columns.Item("propertyid").AllowDBNull = True
            ds.Tables("FileProfile").Columns.Item("PropertyValue").AllowDBNull = True

            sqlstr = "select * from audittrail"
            objDB.cmdSchema(sqlstr, ds, "Audit")

            ' Assigned only after all four tables succeed; if any step throws, the function
            ' returns Nothing.
            Schema_dataset = ds
        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Works on the shared dsFileDetails, so it should run once: a second call finds SAVESEARCH
    ''' already present, Tables.Add throws, and the function logs the error and returns Nothing.
    ''' </summary>
    Public Function SetSaveSearchDs() As DataSet
        Dim dataCol As DataColumn
        Dim PrimaryKey(1) As DataColumn
        Try
            ' Created as SAVESEARCH but looked up as SaveSearch below; the lookup still works
            ' because DataTableCollection matches names without regard to case when only one table
            ' fits.
            dsFileDetails.Tables.Add("SAVESEARCH")
            dataCol = New DataColumn("SSNO")
            ' Columns built from a name alone are String typed, so every value in this table is
            ' stored as text.
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SSNAME")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("CONDFLG")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SFNAME")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SDESC")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SCONT")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("SVERSION")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("SNOTE")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SPATH")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("FILECREATED")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("CHECKEDBY")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("FROM_DT")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("THROUGH_DT")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("FILEMODE")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("DAYS")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("SIZEMODE")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("FSIZE")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("OWNERID")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)
            dataCol = New DataColumn("ADVSEARCH")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("STEXT")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)


            dataCol = New DataColumn("Version")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            dataCol = New DataColumn("SEARCHTEXT")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)


            dataCol = New DataColumn("FLAGNAME")
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            ' SearchTab becomes the key, so no two SaveSearch rows may share a SearchTab value,
            ' and adding a duplicate raises a constraint error.
            dataCol = New DataColumn("SearchTab")
            PrimaryKey(0) = dataCol
            dsFileDetails.Tables("SaveSearch").Columns.Add(dataCol)

            'set primary key
            dsFileDetails.Tables("SaveSearch").PrimaryKey = PrimaryKey

            ' SSPROFILE has no key; its rows are tied to a saved search only through the SSNO and
            ' SearchTab values they carry.
            dsFileDetails.Tables.Add("SSPROFILE")
            dataCol = New DataColumn("SSNO")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("ProfileID")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("PropertyID")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("Condition")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("PropertyValue")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("SearchTab")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("Criteria")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)
            dataCol = New DataColumn("WithAbove")
            dsFileDetails.Tables("SSPROFILE").Columns.Add(dataCol)

            ' Returns the shared object itself, so callers that change it also change what later
            ' callers get back.
            SetSaveSearchDs = dsFileDetails

        Catch ex As Exception
            Call WriteLog(ex.ToString)
            If Show_Error = True Then MessageBox.Show(ex.ToString)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Function to Create a Dataset to use for the CheckIn CheckOut
    ''' process.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCheckincheckoutDS() As DataSet
        Try
            ' A new DataSet on each call, so unlike SetSaveSearchDs it can be called any number of
            ' times.
            Dim ds As DataSet = New DataSet
            Dim dc As DataColumn
            ds.Tables.Add("Container")
            ' Each column is typed String explicitly, so sizes and flags are also stored as text
            ' and must be converted by whoever reads them.
            dc = New DataColumn("ID", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("parenttag", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("Name", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("filedesc", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("Auditflag", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("versionFlag", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("path", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("size", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)
            dc = New DataColumn("LinkTo", Type.GetType("System.String"))
            ds.Tables("Container").Columns.Add(dc)

            SetCheckincheckoutDS = ds

        Catch ex As Exception
            Call WriteLog(ex.ToString)
            ' Returns Nothing after this, as the return value is never assigned.
            If Show_Error = True Then MsgBox(ex.ToString)

        End Try
    End Function
   
End Module
End Namespace
