''' <summary>
''' The deletions frmYesNo carries out once the user said Yes: one document or folder (Delete) or a
''' cabinet (DeleteDrawer), moved to the recycle bin through DeleteFileFolder, which checks the
''' user's right and the check-out and names what could not go.
''' </summary>
Public Class clsDeleteFileFolders

    Public Sub Delete(ByVal strId As Object)
        DeleteOne(CStr(strId).Trim)
    End Sub

    Public Sub DeleteDrawer(ByVal strId As Object)
        DeleteOne(CStr(strId).Trim)
    End Sub

    ''' <summary>The item goes by its id path (GETPATH), so the tab of the folder it was in is marked for a refill.</summary>
    Private Sub DeleteOne(ByVal strId As String)
        strId = IO.Path.GetFileName(strId)
        Dim strPath As String = GetPath(strId, "N")
        Dim strIdPath As String = strId
        Dim strName As String = strId
        If strPath IsNot Nothing AndAlso strPath.Contains(">") AndAlso strPath <> "False" Then
            strIdPath = strPath.Split(">"c)(0)
            strName = IO.Path.GetFileName(strPath.Split(">"c)(1))
        End If
        DeleteFileFolder(New ArrayList From {strIdPath}, New ArrayList From {strName}, False)
    End Sub
End Class
