Imports System.IO

Partial Public Class ExcelAddInTests
    ' The ribbon's Save with a workbook open: the import dialog's destination is picked
    ' in the vault and the workbook lands there with its bytes.
    <Fact>
    Public Sub Save_PutsTheOpenWorkbookIntoThePickedFolder()
        Dim file As String = Path.Combine(Work, "Quarterly report.xlsx")
        IO.File.WriteAllText(file, "Quarterly figures")
        app.Workbooks.Open(file)
        session.Pick = "Excel05 Files\Sheets"
        Press("btnSave")
        Dim document As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FOLDERID = 'FDX5000002' AND FILENAME = 'Quarterly report.xlsx'")
        Assert.Equal(IO.File.ReadAllBytes(file), CType(document, Byte()))
    End Sub

    ' The vault's workbook checked out through the ribbon opens in Excel;
    ' changed there and checked in as a new version, the vault keeps the old content as version 1
    ' and holds the new one.
    <Fact>
    Public Sub CheckIn_StoresTheChangedWorkbookAsANewVersion()
        session.Pick = "Excel05 Files\Sheets\Budget.xlsx"
        Press("btnCheckout")
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Assert.Equal("Budget.xlsx", workbook.Name)
        IO.File.WriteAllText(workbook.FullName, "Budget of 2024, revised")
        workbook.Save()
        Press("btnCheckin")
        Assert.Equal(0, app.Workbooks.Count)
        Dim row As DataRow = DVCommon.ModMain.objDB.cmdDataTable("SELECT VERSIONS, CHECKOUTFLG, DOCUMENT FROM CONTAINER WHERE FILEID = 'FLX5000001'").Rows(0)
        Assert.Equal(2, CInt(row("VERSIONS")))
        Assert.False(CBool(row("CHECKOUTFLG")))
        Assert.Equal("Budget of 2024, revised", Text.Encoding.UTF8.GetString(CType(row("DOCUMENT"), Byte())))
        Dim old As Object = DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = 'FLX5000001V0001'")
        Assert.Equal("Budget of 2024", Text.Encoding.UTF8.GetString(CType(old, Byte())))
    End Sub

    ' With two vault workbooks checked out, closing the one that is not
    ' active checks in that one and leaves the active one open and checked out; closing that one
    ' afterwards is checked in too. It catches a close that checks in and closes the active
    ' workbook instead, and a check-in flag left set so that the later close is not checked in.
    <Fact>
    Public Sub Close_ChecksInTheClosedWorkbookNotTheActiveOne()
        DVCommon.ModMain.objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, FILEDELETEFLAG, CHECKOUTFLG) VALUES ('FLX5000002', 'Forecast.xlsx', 'FDX5000002', 'UR0001', 16, 1, @DOC, 0, 'N', 0)",
                                                  New ArrayList From {"DOC"}, New ArrayList From {Text.Encoding.UTF8.GetBytes("Forecast of 2025")})
        session.Pick = "Excel05 Files\Sheets\Budget.xlsx"
        Press("btnCheckout")
        Dim budget As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        session.Pick = "Excel05 Files\Sheets\Forecast.xlsx"
        Press("btnCheckout")
        Dim forecast As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Assert.Equal("Forecast.xlsx", forecast.Name)
        budget.Close()
        Assert.Equal({forecast}, app.Workbooks.Cast(Of Microsoft.Office.Interop.Excel.Workbook)().ToArray())
        Dim checkedOut As Func(Of String, Boolean) = Function(strId) CBool(DVCommon.ModMain.objDB.cmdExecuteScalar("SELECT CHECKOUTFLG FROM CONTAINER WHERE FILEID = '" & strId & "'"))
        Assert.False(checkedOut("FLX5000001"))
        Assert.True(checkedOut("FLX5000002"))
        forecast.Close()
        Assert.Equal(0, app.Workbooks.Count)
        Assert.False(checkedOut("FLX5000002"))
    End Sub

    ' View with the vault's workbook picked opens a read-only copy of it in Excel.
    <Fact>
    Public Sub View_OpensTheVaultWorkbookReadOnly()
        session.Pick = "Excel05 Files\Sheets\Budget.xlsx"
        Press("btnView")
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook = app.ActiveWorkbook
        Assert.Equal("Budget.xlsx", workbook.Name)
        Assert.Equal("Budget of 2024", IO.File.ReadAllText(workbook.FullName))
        Assert.True(IO.File.GetAttributes(workbook.FullName).HasFlag(FileAttributes.ReadOnly))
    End Sub
End Class
