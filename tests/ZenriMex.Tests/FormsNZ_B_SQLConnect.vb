Imports Microsoft.Win32
Imports Xunit

' frmSQLconnect at the client's start when the database can't be opened (AskDatabase): each OK tries the
' database again; the instance typed once "remember" unlocks the box opens it and is kept.
Public Class FormsNZ_B_SQLConnect
    <Fact>
    Public Sub TheInstanceTypedAtTheStartOpensTheDatabaseAndIsKept()
        Start()
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Melranex\DVSB")
        Dim names() As String = {"SQLInstanceName", "remUsrSQLsrv", "DBName", "DBpwd"}
        Dim old() As Object = names.Select(Function(n) key.GetValue(n)).ToArray
        Try
            ' what the server's link left: the database on an instance that is not there
            key.SetValue("SQLInstanceName", "nohost.invalid\SQL2")
            key.SetValue("DBName", Db)
            key.SetValue("DBpwd", DVCommon.ModMain.EncryptString(Pwd))
            Assert.False(ZenriMex.ClientStart.OpenDatabase())
            Dim intShown As Integer
            OnDialog("frmSQLconnect") = Later(Sub(f)
                                                  intShown += 1
                                                  Dim frm As ZenriMex.frmSQLconnect = CType(f, ZenriMex.frmSQLconnect)
                                                  ' OK as it is (the box locked): tried again, and asked again
                                                  OnDialog("frmSQLconnect") = Later(Sub(g)
                                                                                        intShown += 1
                                                                                        Dim frm2 As ZenriMex.frmSQLconnect = CType(g, ZenriMex.frmSQLconnect)
                                                                                        frm2.chkRemSQL.Checked = True
                                                                                        frm2.txtSQLServer.Text = " localhost "
                                                                                        frm2.btnOk.PerformClick()
                                                                                    End Sub)
                                                  frm.btnOk.PerformClick()
                                              End Sub)
            Assert.True(ZenriMex.ClientStart.AskDatabase())
            Assert.Equal(2, intShown)
            Assert.True(ZenriMex.MainModule.objDB.blnConOpen)
            Assert.Equal("localhost", key.GetValue("SQLInstanceName").ToString)
            Assert.Equal("True", key.GetValue("remUsrSQLsrv").ToString)
        Finally
            For i As Integer = 0 To names.Length - 1
                If old(i) Is Nothing Then key.DeleteValue(names(i), False) Else key.SetValue(names(i), old(i))
            Next
            key.Dispose()
            Start()
        End Try
    End Sub
End Class
