Imports Xunit

' frmAddSignature: a typed signature saved for the user; the first one is the default, a later
' default takes the mark from it.
Public Class FormsAMTests_AddSignature
    Private Shared Sub Save(ByVal strName As String, ByVal strText As String, ByVal blnDefault As Boolean)
        Using frm As New ZenriMex.frmAddSignature
            frm.Show()
            frm.rgdSign.SelectedIndex = 1
            frm.txtName.Text = strText
            frm.txtSignName.Text = strName
            If blnDefault Then frm.chkDefSign.Checked = True
            frm.btnSave.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
    End Sub

    <Fact>
    Public Sub TypedSignaturesAreSavedAndTheLastDefaultWins()
        Start()
        Exec("DELETE FROM SIGNATURE WHERE USERID = 'UR0001'")
        Save("Mine", "Jo Bloggs", False)
        Assert.Equal("True", Scalar("SELECT DEFAULTSIGN FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = 'Mine'"))
        Assert.Equal("Jo Bloggs", Scalar("SELECT SIGN_TEXT FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = 'Mine'"))
        Assert.NotEqual("0", Scalar("SELECT OCTET_LENGTH(IMAGEFILE) FROM SIGNATURE WHERE SIGNNAME = 'Mine'"))
        Save("Initials", "J.B.", True)
        Assert.Equal("False", Scalar("SELECT DEFAULTSIGN FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = 'Mine'"))
        Assert.Equal("True", Scalar("SELECT DEFAULTSIGN FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = 'Initials'"))
    End Sub

    <Fact>
    Public Sub ASavedSignatureIsStoredAsItsPngAlone()
        Start()
        Exec("DELETE FROM SIGNATURE WHERE USERID = 'UR0001'")
        Save("Plain", "Jo Bloggs", False)
        Dim png() As Byte = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT IMAGEFILE FROM SIGNATURE WHERE USERID = 'UR0001' AND SIGNNAME = 'Plain'", New ArrayList, New ArrayList, True), Byte())
        ' (a PNG ends with its IEND chunk's check bytes)
        Assert.Equal(New Byte() {&HAE, &H42, &H60, &H82}, png.Skip(png.Length - 4).ToArray)
    End Sub

    <Fact>
    Public Sub ASignatureNeedsAName()
        Start()
        Using frm As New ZenriMex.frmAddSignature
            frm.Show()
            frm.btnSave.PerformClick()
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal({DVCommon.ModMain.Message("A408")}, Messages.ToArray)
    End Sub
End Class
