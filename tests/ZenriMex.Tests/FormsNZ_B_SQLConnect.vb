Imports Microsoft.Win32
Imports Xunit

' frmSQLconnect: the SQL instance typed once "remember" unlocks the box is stored for the client.
Public Class FormsNZ_B_SQLConnect
    <Fact>
    Public Sub RememberedInstanceIsStoredInTheRegistry()
        Start()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        Dim oldName As Object = key.GetValue("sqlinstanceName"), oldRem As Object = key.GetValue("remUsrSQLsrv")
        Try
            Using frm As New ZenriMex.frmSQLconnect
                frm.Show()
                Assert.False(frm.txtSQLServer.Enabled)
                frm.chkRemSQL.Checked = True
                Assert.True(frm.txtSQLServer.Enabled)
                frm.txtSQLServer.Text = " dbhost\SQL2 "
                frm.btnOk.PerformClick()
                Assert.Equal(Windows.Forms.DialogResult.OK, frm.DialogResult)
            End Using
            Assert.Equal("dbhost\SQL2", key.GetValue("sqlinstanceName").ToString)
            Assert.Equal("True", key.GetValue("remUsrSQLsrv").ToString)
        Finally
            If oldName Is Nothing Then key.DeleteValue("sqlinstanceName", False) Else key.SetValue("sqlinstanceName", oldName)
            If oldRem Is Nothing Then key.DeleteValue("remUsrSQLsrv", False) Else key.SetValue("remUsrSQLsrv", oldRem)
            key.Dispose()
        End Try
    End Sub
End Class
