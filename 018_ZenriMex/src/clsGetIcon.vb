''' <summary>
''' A file type's icon (by extension; "Dirgh" for a folder) as an Icon, small (16 x 16) or large
''' (32 x 32), drawn as the client draws its file icons (getLargeIcon). Written from its caller,
''' the developer's test window (GetDefaultIcon(extension, mode, small)).
''' </summary>
Public Class clsGetIcon

    ''' <summary>flgMode 1 marks the item checked out by the user, 2 by someone else (a green or red corner).</summary>
    Public Function GetDefaultIcon(ByVal [extension] As String, ByVal flgMode As Short, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try
            Dim intSize As Integer = If(UseSmallIcon, 16, 32)
            Dim strExt As String = If([extension], "")
            If strExt <> "Dirgh" AndAlso strExt.Contains(".") Then strExt = IO.Path.GetExtension(strExt)
            If strExt = "" OrElse Not strExt.StartsWith(".") AndAlso strExt <> "Dirgh" Then strExt = "Dirgh"
            Dim bmp As New Bitmap(intSize, intSize)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.DrawImage(getLargeIcon(strExt), 0, 0, intSize, intSize)
                If flgMode = 1 OrElse flgMode = 2 Then
                    Using br As New SolidBrush(If(flgMode = 1, Color.ForestGreen, Color.Firebrick))
                        g.FillRectangle(br, intSize \ 2 + 1, intSize \ 2 + 1, intSize \ 2 - 1, intSize \ 2 - 1)
                    End Using
                End If
            End Using
            Return Icon.FromHandle(bmp.GetHicon())
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

End Class
