''' <summary>
''' The default icon of a file type or a folder, for the grids' icon columns. No shell gives the
''' system's icon here, so it is drawn: a folder for "Dirgh" and for the vault's icon keys ("AUM"
''' and an icon ID), else a page with the extension on it. flgMode is the checked-out state: 1 by
''' me (a green corner), 2 by others (a red corner); 3, 4 and 5 are the states 0, 1 and 2 of a
''' shortcut, which also gets the shortcut's arrow.
''' </summary>
Public Class clsGetIcon

    Public Function GetDefaultIcon(ByVal [extension] As String, ByVal flgMode As Short, Optional ByVal UseSmallIcon As Boolean = True) As Icon
        Try
            Dim intSize As Integer = If(UseSmallIcon, 16, 32)
            Dim sngUnit As Single = intSize / 16.0F
            Dim strExt As String = If([extension], "").Trim
            Dim bmp As New Bitmap(intSize, intSize)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.ScaleTransform(sngUnit, sngUnit)
                If strExt = "" OrElse strExt = "Dirgh" OrElse strExt.StartsWith("AUM") Then
                    g.FillRectangle(Brushes.Gold, 1, 2, 6, 3)
                    g.FillRectangle(Brushes.Goldenrod, 1, 4, 14, 10)
                Else
                    g.FillRectangle(Brushes.White, 2, 1, 12, 14)
                    g.DrawRectangle(Pens.Gray, 2, 1, 11, 14)
                    strExt = strExt.TrimStart("."c).ToUpper(Cl_En)
                    Using f As New Font(FontFamily.GenericSansSerif, 4.5F)
                        g.DrawString(If(strExt.Length > 3, strExt.Substring(0, 3), strExt), f, Brushes.Navy, 2, 5)
                    End Using
                End If
                Dim intState As Integer = flgMode Mod 3
                If intState <> 0 Then
                    g.FillRectangle(If(intState = 1, Brushes.ForestGreen, Brushes.Firebrick), 9, 9, 7, 7)
                End If
                If flgMode >= 3 Then
                    g.FillRectangle(Brushes.White, 0, 10, 6, 6)
                    g.DrawLine(Pens.Black, 1, 15, 5, 11)
                    g.DrawLine(Pens.Black, 3, 11, 5, 11)
                    g.DrawLine(Pens.Black, 5, 11, 5, 13)
                End If
            End Using
            Return Icon.FromHandle(bmp.GetHicon())
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return Nothing
        End Try
    End Function

End Class
