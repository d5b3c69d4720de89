Namespace MelranexMisc
    ''' <summary>
    ''' A user's favorites (FAVORITES): files, folders, saved searches, module nodes of the tree
    ''' (e.g. "MW", "WORKFLOW") and drive paths, each kept with the name shown for it.
    ''' </summary>
    Public Class Favorites
        Implements IDisposable

        ''' <summary>Adds or removes one favorite of the user. An entry is a file or folder ID, a
        ''' module code or a path; adding one twice keeps one.</summary>
        Public Sub UpdateFavorites(ByVal Mode As mainmodule.FavoriteSaveMode, ByVal FileFolderID As String, ByVal UserID As String)
            BLData.Execute("DELETE FROM FAVORITES WHERE USERID=@USERID AND FFID=@FFID", "@USERID", UserID, "@FFID", FileFolderID)
            If Mode = mainmodule.FavoriteSaveMode.ADD Then
                BLData.Execute("INSERT INTO FAVORITES(USERID, FFID, FFNAME, ADDEDDATE) VALUES(@USERID, @FFID, @FFNAME, @ADDEDDATE)",
                               "@USERID", UserID, "@FFID", FileFolderID, "@FFNAME", DisplayName(FileFolderID), "@ADDEDDATE", Date.Now)
            End If
        End Sub

        ''' <summary>
        ''' The user's favorites other than files (FFID, FFNAME): FolderOnly gives folders, module
        ''' nodes and paths; SpecialFolder gives the folders that carry an icon of their own, with
        ''' ICONID.
        ''' </summary>
        Public Function GetFavoritesData(ByVal Mode As mainmodule.FavoriteFillMode, ByVal UserID As String) As DataTable
            Dim dt As DataTable = BLData.Table("SELECT FAV.FFID, FAV.FFNAME, F.ICONID FROM FAVORITES FAV LEFT JOIN FOLDERSTRUCTURE F ON F.FOLDERID=FAV.FFID WHERE FAV.USERID=@USERID ORDER BY FAV.FFNAME", "@USERID", UserID)
            Dim special As Boolean = (Mode = mainmodule.FavoriteFillMode.SpecialFolder)
            For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                Dim r As DataRow = dt.Rows(i)
                Dim isFile As Boolean = Str(r, "FFID").StartsWith("FL", StringComparison.OrdinalIgnoreCase) AndAlso Str(r, "FFID").Length = 10
                Dim hasIcon As Boolean = Not IsDBNull(r("ICONID")) AndAlso Str(r, "ICONID") <> "" AndAlso Str(r, "ICONID") <> "0"
                If isFile OrElse hasIcon <> special Then dt.Rows.RemoveAt(i)
            Next
            dt.AcceptChanges()
            Return dt
        End Function

        Private Shared Function DisplayName(ByVal FileFolderID As String) As String
            Dim name As Object = Nothing
            If FileFolderID.Length = 10 AndAlso FileFolderID.StartsWith("FL", StringComparison.OrdinalIgnoreCase) Then
                name = BLData.Scalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@ID", "@ID", FileFolderID)
            ElseIf FileFolderID.Length = 10 AndAlso FileFolderID.StartsWith("FD", StringComparison.OrdinalIgnoreCase) Then
                name = BLData.Scalar("SELECT FOLDERNAME FROM FOLDERSTRUCTURE WHERE FOLDERID=@ID", "@ID", FileFolderID)
            ElseIf FileFolderID.StartsWith("SS", StringComparison.OrdinalIgnoreCase) Then
                name = BLData.Scalar("SELECT SSNAME FROM SAVESEARCH WHERE SSNO=@ID", "@ID", FileFolderID)
            End If
            If name IsNot Nothing Then Return CStr(name).TrimEnd()
            Dim leaf As String = FileFolderID.TrimEnd("\"c).Split("\"c).Last()
            Return If(leaf = "", FileFolderID, leaf)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
