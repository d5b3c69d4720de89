Imports Xunit

' frmSaveOptions: New Version (the default) asks for a version note; another choice hides it, and
' coming back to New Version starts the note afresh.
Public Class FormsNZ_B_SaveOptions
    <Fact>
    Public Sub VersionNoteGoesWithTheNewVersionChoice()
        Start()
        Using frm As New ZenriMex.frmSaveOptions("offer.docx")
            frm.Show()
            Assert.True(frm.txtVersionNote.Visible)
            frm.txtVersionNote.Text = "first draft"
            frm.chkNewVersion.Checked = False
            frm.chkNewDocument.Checked = True
            Assert.False(frm.txtVersionNote.Visible)
            frm.chkNewDocument.Checked = False
            frm.chkNewVersion.Checked = True
            Assert.True(frm.txtVersionNote.Visible)
            Assert.Equal("", frm.txtVersionNote.Text)
            frm.btnOK.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.OK, frm.DialogResult)
        End Using
    End Sub
End Class
