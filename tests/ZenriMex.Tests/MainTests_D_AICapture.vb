Imports System.IO
Imports Xunit

' frmAddFileFolder's AI capture of index values: the profile panel's AI button runs the
' capture only while the AI tool's state allows it (its last stamp not later than this machine's clock,
' its status, stored encrypted, in trial or active); otherwise it says why and asks no service.
Public Class MainTests_D_AICapture

    ''' <summary>The import window for one PDF, its node focused, the AI button pressed with the AI tool's settings so; the messages shown.</summary>
    Private Shared Function PressAICapture(ByVal strStamp As String, ByVal strStatus As String) As List(Of String)
        Start()
        MainWindow()
        Dim old As DataTable = ZenriMex.MainModule.objDB.cmdDataTable("SELECT TAGNAME, TAGVAL FROM SERVERSETTINGS WHERE TAGNAME IN ('AITIMESTAMP', 'AITOOLSTATUS')")
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "MainTestsD", Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim strPdf As String = Path.Combine(strDir, "invoice.pdf")
        Using doc As New PdfSharp.Pdf.PdfDocument
            doc.AddPage()
            doc.Save(strPdf)
        End Using
        Try
            Exec("DELETE FROM SERVERSETTINGS WHERE TAGNAME IN ('AITIMESTAMP', 'AITOOLSTATUS')")
            Exec("INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES ('AITIMESTAMP', @V)", "V", strStamp)
            Exec("INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES ('AITOOLSTATUS', @V)", "V", DVCommon.ModMain.EncryptString(strStatus))
            Using frm As New ZenriMex.frmAddFileFolder(NewCabinet(Unique("Invoices")), False)
                frm.Show()
                frm.AddFileFolder(New ArrayList From {strPdf})
                frm.trvAdd.FocusedNode = frm.trvAdd.Nodes(0)
                CType(frm.PropProf.Controls.Find("btnAICapture", True).Single, Button).PerformClick()
                Application.DoEvents()
            End Using
            Return New List(Of String)(Messages)
        Finally
            Exec("DELETE FROM SERVERSETTINGS WHERE TAGNAME IN ('AITIMESTAMP', 'AITOOLSTATUS')")
            For Each r As DataRow In old.Rows
                Exec("INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES (@N, @V)", "N", r("TAGNAME"), "V", r("TAGVAL"))
            Next
        End Try
    End Function

    <Fact>
    Public Sub AICaptureIsRefusedOnceTheTrialHasExpired()
        Assert.Equal({ZenriMex.MainModule.Message("AI2")}, PressAICapture("2020-01-01 00:00:00", "TRIALEXPIRED"))
    End Sub

    <Fact>
    Public Sub AICaptureIsRefusedWhenTheClockIsBehindTheToolsLastStamp()
        Assert.Equal({ZenriMex.MainModule.Message("AI8")}, PressAICapture(Date.Now.AddDays(2).ToString("yyyy-MM-dd HH:mm:ss"), "TRIALEXPIRED"))
    End Sub
End Class
