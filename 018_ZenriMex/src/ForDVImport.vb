' What the code of the import library (002_DVImport: CLSCHECKINCHECKOUT, built into the client,
' and clsIPC, which uses the client's classes) needs of the client besides its other parts.

Partial Module MainModule

    ''' <summary>The thumbnail and page count of a document in a stream (the PDF a check-in saved the copy as); the stream is left at its start.</summary>
    Public Function CreateThumbnailNew_Stream(ByVal stream As IO.Stream, ByVal W As Integer, ByVal H As Integer, ByRef intPageCount As Integer, ByVal intPage As Integer) As Byte()
        stream.Position = 0
        Try
            Return Thumbnail(stream, ".pdf", W, H, intPageCount, intPage)
        Finally
            stream.Position = 0
        End Try
    End Function
End Module

Partial Public Class clsFile
    ''' <summary>True when a local file is held open by a program (it cannot be opened alone); False when it is free or not there.</summary>
    Public Shared Function IsFileOpen(ByVal strPath As String) As Boolean
        If Not IO.File.Exists(strPath) Then Return False
        Try
            Using fs As New IO.FileStream(strPath, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            End Using
            Return False
        Catch ex As IO.IOException
            Return True
        Catch ex As UnauthorizedAccessException
            Return (IO.File.GetAttributes(strPath) And IO.FileAttributes.ReadOnly) = 0
        End Try
    End Function
End Class

Partial Public Class frmAddFileFolder
    ''' <summary>Shown where the Office add-in lets the user keep the document outside the vault: ends the import with Abort, which the add-in takes as "keep it local".</summary>
    Public WithEvents btnsavelocal As New DevExpress.XtraEditors.SimpleButton With {.Text = "Save local", .Name = "btnsavelocal", .Visible = False}

    Private Sub frmAddFileFolder_LoadSaveLocal(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If btnsavelocal.Parent IsNot Nothing OrElse cmdImport.Parent Is Nothing Then Exit Sub
        btnsavelocal.Size = cmdImport.Size
        btnsavelocal.Location = New Point(cmdImport.Left - cmdImport.Width - 6, cmdImport.Top)
        btnsavelocal.Anchor = cmdImport.Anchor
        cmdImport.Parent.Controls.Add(btnsavelocal)
    End Sub

    Private Sub btnsavelocal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnsavelocal.Click
        DialogResult = DialogResult.Abort
    End Sub
End Class

Namespace My.Resources
    Partial Friend Module Resources
        ''' <summary>The audit remark of a check-out: {0} the local check-out folder.</summary>
        Friend ReadOnly Property AuditRemarks_Checkout() As String
            Get
                Return ResourceManager.GetString("AuditRemarks_Checkout", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
