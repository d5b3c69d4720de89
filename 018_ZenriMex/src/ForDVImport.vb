' What the import library's clsIPC (002_DVImport, which uses the client's classes) needs of the
' client's import window.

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
