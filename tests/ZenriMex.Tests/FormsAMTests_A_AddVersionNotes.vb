Imports Xunit

' frmAddVersionNotes as its callers open it (New, ShowDialog, the note read from txtVerNotes after
' OK): OK closes it with the note typed; a note over 250 characters is refused (A308) and the
' dialog stays open until it is short enough.
Public Class FormsAMTests_A_AddVersionNotes
    <Fact>
    Public Sub OkGivesTheNoteAndATooLongNoteIsRefused()
        Start()
        Dim blnStayedOpen As Boolean
        ' (run after the timer's tick, so that the refusal's message box is answered)
        OnDialog("frmAddVersionNotes") = Sub(f) f.BeginInvoke(Sub()
                                                                   Dim frm As ZenriMex.frmAddVersionNotes = CType(f, ZenriMex.frmAddVersionNotes)
                                                                   frm.txtVerNotes.Text = New String("x"c, 251)
                                                                   frm.btnOK.PerformClick()
                                                                   blnStayedOpen = frm.Visible AndAlso frm.DialogResult = DialogResult.None
                                                                   frm.txtVerNotes.Text = "  signed copy  "
                                                                   frm.btnOK.PerformClick()
                                                               End Sub)
        Using frm As New ZenriMex.frmAddVersionNotes
            Assert.Equal(DialogResult.OK, frm.ShowDialog())
            Assert.Equal("signed copy", frm.txtVerNotes.Text.Trim)
        End Using
        Assert.True(blnStayedOpen)
        Assert.Single(Messages)
    End Sub
End Class
