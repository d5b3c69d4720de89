' Checks whether a non-deleted file or folder with the same name, compared case-insensitively,
' already exists under a given parent folder by querying the database for the matching id.
Imports System.Data.SqlClient

Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DVCommon
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm
    'this function checks duplicate filename in current folder
    Private Function CheckDuplicate(ByVal FileOrFolder As Short, ByVal FileFolderName As String, ByVal HeaderId As String) As String
        Try
            ' A FileOrFolder of 0 searches CONTAINER by FOLDERID, and 1 searches FOLDERSTRUCTURE
            ' by FOLDERHEADER; any other value leaves the result Nothing.
            If FileOrFolder = 0 Then   'if file
                ' The name is upper-cased and its single quotes doubled, so O'Neil is matched as
                ' O''NEIL in the literal.
                CheckDuplicate = objDB.cmdExecuteScalar("SELECT FILEID FROM CONTAINER WHERE UPPER(FILENAME) ='" & Replace(FileFolderName.ToString.ToUpper, "'", "''") & "' AND FOLDERID ='" & Replace(HeaderId, "'", "''") & "' AND FILEDELETEFLAG='N'", False)
                Exit Function
            ElseIf FileOrFolder = 1 Then  'if folder
                CheckDuplicate = objDB.cmdExecuteScalar("SELECT FOLDERID FROM FOLDERSTRUCTURE WHERE UPPER(FOLDERNAME) ='" & Replace(FileFolderName.ToString.ToUpper, "'", "''") & "' AND FOLDERHEADER ='" & Replace(HeaderId, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)
            End If
        Catch ex As Exception
            ' On failure the error is logged, shown only when show_error is True, and no id is
            ' returned.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function


End Class
