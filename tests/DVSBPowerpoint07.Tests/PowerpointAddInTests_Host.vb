Imports System.IO
Imports PowerPoint = Microsoft.Office.Interop.PowerPoint

' The PowerPoint add-in (007) started by the Office stand-in (PowerPoint 16) on DVSBTEST (DB_NAME;
' DB_PASSWORD, default masterkey), as the host example does: the seeded administrator UR0001 is
' logged in (HKCU Software\Melranex\DVSB, LIn), a process named dvClient (a copy of sleep) stands
' for the running client, check-outs go to the work folder. The vault folder "Powerpoint07 Files\Decks"
' holds "Roadmap.pptx". PowerPoint and the add-in are started once, as VSTO loads an add-in once per
' process; each test makes PowerPoint the host the add-ins' shared module talks to again.
Partial Public Class PowerpointAddInTests
    Implements IDisposable

    Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBPowerpoint07.Tests")
    ReadOnly session As AddInSession
    Shared app As PowerPoint.Application
    Shared addin As DVSBPowerpoint07.ThisAddIn

    Public Sub New()
        If addin Is Nothing AndAlso Directory.Exists(Work) Then Directory.Delete(Work, True)
        session = New AddInSession(Work, "revised in PowerPoint")
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID STARTING WITH 'FLP7'", "DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDP7'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDP7'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDP7000001', 'Powerpoint07 Files', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDP7000002', 'Decks', 'FDP7000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLP7000001', 'Roadmap.pptx', 'FDP7000002', 'UR0001', 12, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Roadmap 2024")})
        If addin Is Nothing Then
            app = New PowerPoint.Application()
            addin = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBPowerpoint07.ThisAddIn)(app)
        End If
        DVCommon.ModMain.objApplication = app
        DVCommon.ModMain.appVersion = 16
    End Sub

    ''' <summary>Presses the add-in's ribbon button of that name (its Click, as PowerPoint raises it).</summary>
    Private Shared Sub Press(ByVal strName As String)
        Dim button As Microsoft.Office.Tools.Ribbon.RibbonButton = addin.Ribbons.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonBase)() _
            .SelectMany(Function(r) r.Tabs.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonTab)()) _
            .SelectMany(Function(t) t.Groups.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonGroup)()) _
            .SelectMany(Function(g) g.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)()).First(Function(b) b.Name = strName)
        button.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each deck As PowerPoint.Presentation In app.Presentations.Cast(Of PowerPoint.Presentation)().ToArray()
            DVCommon.ModMain.ArrCheckOutDocument.Remove(deck.FullName)
            deck.Close()
        Next
        session.Dispose()
    End Sub
End Class
