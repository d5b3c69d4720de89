Imports Xunit

' frmEmailTemplate (New and Edit of the folder template dialog's e-mail templates): a template saved once its
' addresses are right, then changed.
Public Class FormsAMTests_B_EmailTemplate
    <Fact>
    Public Sub ATemplateIsSavedWithRightAddressesAndEdited()
        Start()
        Dim strName As String = Unique("Invoice mail")
        Using frm As New ZenriMex.frmEmailTemplate("NEW", "")
            frm.Show()
            ' Name, From, To, Bcc, Subject, Message
            Dim fields = Inside(Of DevExpress.XtraEditors.TextEdit)(frm.EmailTemplate1)
            fields(0).Text = strName
            fields(1).Text = "office@example.org"
            fields(2).Text = "accounts@example.org; not an address"
            fields(4).Text = "Your invoice"
            fields(5).Text = "Please find it attached."
            ButtonOf(frm.EmailTemplate1, "Save").PerformClick()
            Assert.Single(Messages)
            Assert.Equal("0", Scalar("SELECT COUNT(*) FROM ET_EMAILTEMPLATE_MASTER WHERE NAME = @N", "N", strName))
            fields(2).Text = "accounts@example.org; boss@example.org"
            ButtonOf(frm.EmailTemplate1, "Save").PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Dim strId As String = Scalar("SELECT ID FROM ET_EMAILTEMPLATE_MASTER WHERE NAME = @N", "N", strName)
        Assert.Equal("accounts@example.org; boss@example.org", Scalar("SELECT ""TO"" FROM ET_EMAILTEMPLATE_MASTER WHERE ID = @ID", "ID", strId))
        Using frm As New ZenriMex.frmEmailTemplate("EDIT", strId)
            frm.Show()
            Dim fields = Inside(Of DevExpress.XtraEditors.TextEdit)(frm.EmailTemplate1)
            Assert.Equal("Your invoice", fields(4).Text)
            fields(4).Text = "Your invoice, again"
            ButtonOf(frm.EmailTemplate1, "Save").PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("Your invoice, again", Scalar("SELECT SUBJECT FROM ET_EMAILTEMPLATE_MASTER WHERE ID = @ID", "ID", strId))
    End Sub
End Class
