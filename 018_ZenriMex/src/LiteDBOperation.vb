Imports System.IO
Imports LiteDB

''' <summary>
''' The client's own small store of the checked-out documents being worked on (FileProcess rows,
''' one per local path), kept in %APPDATA%\Melranex\CheckoutFiles.db through LiteDB, for each
''' Windows user (SID) apart.
''' </summary>
Public Class LiteDBOperation

    Private Shared ReadOnly objLock As New Object
    Private ReadOnly strDBPath As String

    Public Sub New()
        Dim strDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Melranex")
        Directory.CreateDirectory(strDir)
        strDBPath = Path.Combine(strDir, "CheckoutFiles.db")
    End Sub

    Private Function Open() As LiteDatabase
        Return New LiteDatabase("Filename=" & strDBPath & ";Connection=shared")
    End Function

    Private Shared Function Files(ByVal db As LiteDatabase) As ILiteCollection(Of FileProcess)
        Dim col As ILiteCollection(Of FileProcess) = db.GetCollection(Of FileProcess)("FileProcess")
        col.EnsureIndex(Function(f) f.FilePath)
        Return col
    End Function

    ''' <summary>Stores a document's row: the row of its local path is replaced, or a new one added.</summary>
    Public Sub SaveRecord(ByVal objFile As FileProcess)
        SyncLock objLock
            Using db As LiteDatabase = Open()
                Dim col As ILiteCollection(Of FileProcess) = Files(db)
                Dim strPath As String = objFile.FilePath
                Dim existing As FileProcess = col.FindOne(Query.EQ("FilePath", strPath))
                If existing IsNot Nothing Then
                    objFile.Id = existing.Id
                    col.Update(objFile)
                Else
                    objFile.Id = 0
                    col.Insert(objFile)
                End If
            End Using
        End SyncLock
    End Sub

    ''' <summary>The row of a local path, or Nothing.</summary>
    Public Function GetByFilePath(ByVal strFilePath As String) As FileProcess
        SyncLock objLock
            Using db As LiteDatabase = Open()
                Return Files(db).FindOne(Query.EQ("FilePath", strFilePath))
            End Using
        End SyncLock
    End Function

    ''' <summary>Forgets a local path.</summary>
    Public Sub DeleteByFilePath(ByVal strFilePath As String)
        SyncLock objLock
            Using db As LiteDatabase = Open()
                Files(db).DeleteMany(Query.EQ("FilePath", strFilePath))
            End Using
        End SyncLock
    End Sub
End Class
