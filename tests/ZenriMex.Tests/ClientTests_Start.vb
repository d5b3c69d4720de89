Imports Xunit

' The client's start: the login lets a user in with his stored password and refuses a
' wrong one; the main window shows the cabinet tree and, for a cabinet chosen in it, its documents
' in the grid, from the test database (the session of FormsAMSession).
Public Class ClientTests_Start

    Private Shared Function NewId(ByVal strPrefix As String, ByVal intLength As Integer) As String
        Return (strPrefix & Guid.NewGuid.ToString("N").ToUpperInvariant).Substring(0, intLength)
    End Function

    ''' <summary>Runs the window's messages until cond holds (or about 10 seconds pass).</summary>
    Private Shared Sub WaitFor(ByVal cond As Func(Of Boolean))
        For i As Integer = 1 To 200
            Application.DoEvents()
            If cond() Then Exit Sub
            Threading.Thread.Sleep(50)
        Next
    End Sub

    <Fact>
    Public Sub LoginLetsTheUserInWithHisPasswordAndRefusesAWrongOne()
        Start()
        Dim strId As String = NewId("UT", 6)
        Dim strName As String = "login" & strId.ToLowerInvariant
        Exec("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, DELFLAG, ACTIVE, USERTYPE) VALUES (@I, @N, @F, @P, '1', 1, 0)",
             "I", strId, "N", strName, "F", "Login Test", "P", DVCommon.ModMain.EncryptString("Right#Pwd1"))
        Using frm As New ZenriMex.frmLogin
            frm.Show()
            frm.txtUserName.Text = strName
            frm.txtPassword.Text = "Wrong#Pwd1"
            frm.cmdOk.PerformClick()
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.True(frm.lblMessage.Visible)
            Assert.Equal(ZenriMex.My.Resources.Login_Wrong, frm.lblMessage.Text)
            Assert.Equal("", frm.txtPassword.Text)

            frm.txtPassword.Text = "Right#Pwd1"
            frm.cmdOk.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal(strId, ZenriMex.MainModule.strUserId)
        Assert.True(CBool(Scalar("SELECT LOGIN FROM USERMASTER WHERE USERID = @I", "I", strId)))
        ZenriMex.ClientStart.EndSession()
    End Sub

    <Fact>
    Public Sub MainWindowShowsTheCabinetTreeAndACabinetsDocumentsInTheGrid()
        Start()
        Dim dtAdmin As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT * FROM USERMASTER WHERE USERID = 'UR0001'")
        ZenriMex.ClientStart.StartSession(dtAdmin.Rows(0))
        Dim strCabinet As String = Unique("Start Cabinet")
        Dim strCabinetId As String = NewCabinet(strCabinet)
        Dim strDocs As String() = {Unique("Lease") & ".pdf", Unique("Prices") & ".xlsx"}
        For Each strDoc As String In strDocs
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILEDELETEFLAG, FILESIZE, VERSIONS, FILECREATEDDATE, FILEMODIFIEDDATE) " &
                 "VALUES (@I, @N, @F, 'UR0001', 'N', 2048, 1, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP)", "I", NewId("FLT", 10), "N", strDoc, "F", strCabinetId)
        Next

        ' The document server's link (which the window closes as it goes) to where no server listens.
        If ZenriMex.MainModule.mySocket Is Nothing Then
            ZenriMex.MainModule.strServerName = "127.0.0.1"
            ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
        End If
        Dim frm As New ZenriMex.frmMain
        ZenriMex.MainModule.objMain = frm
        Try
            frm.Show()
            WaitFor(Function() frm.trvExplorer.Nodes.Count > 0)
            Dim nodCabinet As DevExpress.XtraTreeList.Nodes.TreeListNode = frm.trvExplorer.FindNodeByFieldValue("PATH", strCabinetId)
            Assert.NotNull(nodCabinet)
            Assert.Equal(strCabinet, CStr(nodCabinet.GetValue(0)))
            Assert.Equal("DV", CStr(nodCabinet.ParentNode.Tag))

            frm.trvExplorer.SetFocusedNode(nodCabinet)
            WaitFor(Function() frm.gvActiveView IsNot Nothing AndAlso frm.gvActiveView.RowCount = strDocs.Length)
            Dim names As New List(Of String)
            For i As Integer = 0 To frm.gvActiveView.RowCount - 1
                names.Add(CStr(frm.gvActiveView.GetRowCellValue(i, "NAME")))
            Next
            Assert.Equal(strDocs.OrderBy(Function(s) s), names.OrderBy(Function(s) s))
            Assert.True(frm.gvActiveView.Columns("NAME").Visible)
            Assert.False(frm.gvActiveView.Columns("PREV").Visible)
        Finally
            frm.Dispose()
            ZenriMex.MainModule.objMain = Nothing
        End Try
    End Sub
End Class
