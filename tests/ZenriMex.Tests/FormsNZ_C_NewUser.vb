Imports System.Windows.Forms
Imports Xunit

' What a new user (the seeded settings, no settings file of the client) gets from the main window:
' View of a PDF hands the copy on (J-018-N21).
Public Class FormsNZ_C_NewUser
    <Fact>
    Public Sub ViewOfAPdfHandsTheCopyOnWithoutASettingsFile()
        Using w As New MainBWindow("View new user")
            Dim strId As String = w.AddDocument(Unique("Lease") & ".pdf", IO.File.ReadAllBytes(NewPdf("lease")))
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            Dim strLog As String = DVCommon.ModMain.LogFilePath(DVCommon.ModMain.LogLocation.Client)
            Dim lngStart As Long = If(IO.File.Exists(strLog), New IO.FileInfo(strLog).Length, 0)
            w.Frm.popViewGrid.PerformClick()
            Dim strLogged As String = IO.File.ReadAllText(strLog)
            If strLogged.Length >= lngStart Then strLogged = strLogged.Substring(CInt(lngStart))
            ' the copy viewed is kept as open, and the setting of the PDF editor read as a fresh install has it
            Assert.Contains(strId, ZenriMex.MainModule.HashOpenDocuments.Values.Cast(Of Object).Select(Function(o) CStr(o)))
            Assert.DoesNotContain("InvalidCastException", strLogged)
        End Using
    End Sub
End Class
