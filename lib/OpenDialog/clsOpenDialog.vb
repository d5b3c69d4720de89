Imports System.IO

''' <summary>
''' The client's file open dialog: it starts in the folder last used (given to the constructor),
''' offers the files of FilterPattern ("*.bmp,*.jpg|Images (*.bmp,*.jpg)": the patterns, then the
''' text shown) and, with ShowAllFiles, all files too. showOpenDialog gives the chosen files, or
''' Nothing when the dialog is cancelled; strNewDefaultLoc is then the chosen files' folder.
''' </summary>
Public Class clsOpenDialog

    Public Property ShowAllFiles As Boolean = True
    Public Property FilterPattern As String = ""
    Public Property Multiselect As Boolean
    Public Property Title As String = ""
    Public Property Icon As Icon
    ''' <summary>The folder to start in next time.</summary>
    Public Property strNewDefaultLoc As String

    Public Sub New(ByVal strDefaultLocation As String)
        strNewDefaultLoc = If(strDefaultLocation, "")
    End Sub

    ''' <summary>The filter of the dialog made of FilterPattern (and all files).</summary>
    Friend Function DialogFilter() As String
        Dim parts As New List(Of String)
        If Not String.IsNullOrEmpty(FilterPattern) Then
            Dim pieces() As String = FilterPattern.Split("|"c)
            Dim strPatterns As String = pieces(0).Replace(",", ";")
            parts.Add(If(pieces.Length > 1, pieces(1), pieces(0)) & "|" & strPatterns)
        End If
        If ShowAllFiles OrElse parts.Count = 0 Then parts.Add("All files (*.*)|*.*")
        Return String.Join("|", parts)
    End Function

    ''' <summary>Shows the dialog (strSkinName: the look of the client, not used by the system dialog).</summary>
    Public Function showOpenDialog(ByVal strSkinName As String) As ArrayList
        Using dlg As New OpenFileDialog
            dlg.Filter = DialogFilter()
            dlg.Multiselect = Multiselect
            dlg.Title = Title
            If Directory.Exists(strNewDefaultLoc) Then dlg.InitialDirectory = strNewDefaultLoc
            If dlg.ShowDialog() <> DialogResult.OK OrElse dlg.FileNames.Length = 0 Then Return Nothing
            strNewDefaultLoc = Path.GetDirectoryName(dlg.FileNames(0))
            Return New ArrayList(dlg.FileNames)
        End Using
    End Function

End Class
