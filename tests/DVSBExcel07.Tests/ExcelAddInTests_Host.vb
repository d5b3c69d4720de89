Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

' The Excel add-in (005) started by the Office stand-in (Excel 16) on DVSBTEST (DB_NAME;
' DB_PASSWORD, default masterkey), as the host example does: the seeded administrator UR0001 is
' logged in (HKCU Software\Melranex\DVSB, LIn), a process named dvClient (a copy of sleep) stands
' for the running client, check-outs go to the work folder. The vault folder "Excel05 Files\Sheets"
' holds "Budget.xlsx". Excel and the add-in are started once, as VSTO loads an add-in once per
' process; each test makes Excel the host the add-ins' shared module talks to again.
Partial Public Class ExcelAddInTests
    Implements IDisposable

    Shared ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "DVSBExcel07.Tests")
    ReadOnly session As AddInSession
    Shared app As Excel.Application
    Shared addin As DVSBExcel07.ThisAddIn

    Public Sub New()
        If addin Is Nothing AndAlso Directory.Exists(Work) Then Directory.Delete(Work, True)
        session = New AddInSession(Work, "revised in Excel")
        For Each strSql As String In {"DELETE FROM FILEVERSION WHERE FILEID STARTING WITH 'FLX5'", "DELETE FROM CONTAINER WHERE FOLDERID STARTING WITH 'FDX5'", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID STARTING WITH 'FDX5'",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG, SECURITYID) VALUES ('FDX5000001', 'Excel05 Files', NULL, 'UR0001', 'N', 'SE00000000')",
                                      "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, FOLDERHEADER, OWNERID, FOLDERDELETEFLAG) VALUES ('FDX5000002', 'Sheets', 'FDX5000001', 'UR0001', 'N')"}
            DVCommon.ModMain.objDB.cmdExecuteNonQuery(strSql)
        Next
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLX5000001', 'Budget.xlsx', 'FDX5000002', 'UR0001', 14, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Budget of 2024")})
        If addin Is Nothing Then
            app = New Excel.Application()
            addin = Microsoft.Office.Tools.AddInRuntime.Start(Of DVSBExcel07.ThisAddIn)(app)
        End If
        DVCommon.ModMain.objApplication = app
        DVCommon.ModMain.appVersion = 16
    End Sub

    ''' <summary>Presses the add-in's ribbon button of that name (its Click, as Excel raises it).</summary>
    Private Shared Sub Press(ByVal strName As String)
        Dim button As Microsoft.Office.Tools.Ribbon.RibbonButton = addin.Ribbons.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonBase)() _
            .SelectMany(Function(r) r.Tabs.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonTab)()) _
            .SelectMany(Function(t) t.Groups.Cast(Of Microsoft.Office.Tools.Ribbon.RibbonGroup)()) _
            .SelectMany(Function(g) g.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)()).First(Function(b) b.Name = strName)
        button.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each wb As Excel.Workbook In app.Workbooks.Cast(Of Excel.Workbook)().ToArray()
            DVCommon.ModMain.ArrCheckOutDocument.Remove(wb.FullName)
            wb.Close(False)
        Next
        session.Dispose()
    End Sub
End Class
