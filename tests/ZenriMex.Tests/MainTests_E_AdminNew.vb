Imports DevExpress.XtraBars
Imports Xunit

' frmMain's New menu in the basic edition (the document server grants no licence): new
' rich text, Excel and PDF documents and new retention records are enterprise commands, hidden
' when the menu opens on a cabinet, and the e-forms are hidden as the server allows none; a new
' file from a template is offered. The grid's menu on a PDF hides the other enterprise jobs (edit in
' the client, compare, archive, reinstate, workflow, records, share links, shared spaces), and the tree has no
' workflow or shared-space views. A document server lost while the client runs is told.
Public Class MainTests_E_AdminNew

    <Fact>
    Public Sub NewMenuOfTheBasicEditionHidesTheEnterpriseDocumentsAndEForms()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Basic"))
            ShowFolder(frm, strCab)
            Assert.False(DVCommon.ModMain.blnEnterpriseEdition)
            frm.popupNewCabinet.ShowPopup(frm.PointToScreen(Drawing.Point.Empty))
            Try
                Application.DoEvents()
                Assert.True(frm.popupNewFile.Enabled)
                Assert.Equal(BarItemVisibility.Always, frm.popupNewFile.Visibility)
                For Each item As BarItem In New BarItem() {frm.popupNewRtf, frm.popupNewExcel, frm.popNewPDF, frm.popupRetentionBlankGrid, frm.popupeForms, frm.tbtnEForm}
                    Assert.Equal(BarItemVisibility.Never, item.Visibility)
                Next
            Finally
                frm.popupNewCabinet.Close()
            End Try
        Finally
            CloseMain(frm)
        End Try
    End Sub

    <Fact>
    Public Sub GridMenuAndTreeOfTheBasicEditionHideTheEnterpriseJobs()
        Dim frm As ZenriMex.frmMain = OpenMain()
        Try
            Dim strCab As String = NewCabinet(Unique("Basic"))
            Dim strName As String = Unique("offer") & ".pdf"
            NewDocument(strCab, strName, "offer")
            ShowFolder(frm, strCab)
            SelectRows(frm, strName)
            For Each item As BarItem In New BarItem() {frm.popEditInMelranex, frm.popCompareGrid, frm.popArchiveGrid, frm.popUnachiveGrid, frm.popWorkflow, frm.popViewRecordGrid, frm.popAssignRetentionGrid, frm.popShareLinks, frm.btbnShareDocument}
                Assert.Equal(BarItemVisibility.Never, item.Visibility)
            Next
            Assert.Null(frm.Getnode("WORKFLOW"))
            Assert.Null(frm.Getnode("SHAREDSPACE"))
        Finally
            CloseMain(frm)
        End Try
    End Sub

    ' A lost link to the document server is told: the stand-in (its own
    ' program, ended by its process id) linked to, then gone; the New menu asks the server about
    ' e-forms each time it opens, and on the link's next use after the end frmDisconnect shows
    ' (Retry links anew, to where no server listens now).
    <Fact>
    Public Sub ALostDocumentServerIsToldWhenTheLinkIsUsedAgain()
        Dim strServer As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "DocumentServer", "bin", "Debug", "net48", "DocumentServer.exe")
        Dim frm As ZenriMex.frmMain = OpenMain()
        Dim blnTold As Boolean
        Using server As Process = Process.Start(New ProcessStartInfo("mono", """" & IO.Path.GetFullPath(strServer) & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Try
                server.StandardOutput.ReadLine() ' listening
                ShowFolder(frm, NewCabinet(Unique("Link")))
                ZenriMex.MainModule.mySocket = New ZenriMex.clsClientSocket
                Assert.Equal("1", CStr(DVCommon.ModMain.strConnectMode))
                server.Kill()
                server.WaitForExit()
                OnDialog("frmDisconnect") = Sub(f)
                                                blnTold = True
                                                CType(f, ZenriMex.frmDisconnect).btnRetry.PerformClick()
                                            End Sub
                For i As Integer = 1 To 2
                    frm.popupNewCabinet.ShowPopup(frm.PointToScreen(Drawing.Point.Empty))
                    Application.DoEvents()
                    frm.popupNewCabinet.Close()
                Next
                Assert.True(blnTold)
                Assert.Equal("2", CStr(DVCommon.ModMain.strConnectMode))
            Finally
                If Not server.HasExited Then server.Kill()
                CloseMain(frm)
            End Try
        End Using
    End Sub
End Class
