' Runs against the test database DVSBTEST that db/setup.sh creates (password DB_PASSWORD, default masterkey).
Public Class DBOperationTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    ' The connection strings as the programs build them (003 Module1.ConnectDatabase, 015 OnStart).
    Shared ReadOnly SqlConn As String = "Data Source=localhost;Initial Catalog=DVSBTEST;MultipleActiveResultSets=True;User ID=DVSBSA;password =" & Pwd
    Shared ReadOnly FbConn As String = "Server=localhost;Database=DVSBTEST;User=SYSDBA;Password=" & Pwd

    <Fact>
    Public Sub PlainQueryFindsTheAdministratorAndMissingRowsGiveMinusOne()
        Dim objDB As DBOperation.clsDBOperation = New DBOperation.clsSQLDBOperation(SqlConn)
        Assert.True(objDB.blnConOpen)
        Assert.Equal("UR0001", CStr(objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='UR0001' AND GROUPID='GR0001'", False)))
        Assert.Equal("-1", CStr(objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='UR9999'", False)))
        Assert.Null(objDB.cmdExecuteScalar("SELECT USERID FROM USERGROUP WHERE USERID='UR9999'", True))
        objDB.closeConnection()
        Dim fb As New DBOperation.clsDBOperation(FbConn)
        Assert.Equal("admin", fb.cmdDataTable("select username from usermaster where Delflag = '1'").Rows(0)(0))
        fb.Dispose()
    End Sub

    <Fact>
    Public Sub BitColumnsComeBackAsBooleanAsFromSqlServer()
        Dim objDB As New DBOperation.clsSQLDBOperation(SqlConn)
        Assert.Equal(True, objDB.cmdDataTable("SELECT USERID, ACTIVE FROM USERMASTER WHERE USERID='UR0001'").Rows(0)("ACTIVE"))
        Assert.Equal(False, objDB.cmdExecuteScalar("SELECT READONLYGROUP FROM GROUPMASTER WHERE GROUPID='GR0001'", False))
        ' The Firebird class keeps Firebird's SMALLINT.
        Assert.Equal(CShort(1), New DBOperation.clsDBOperation(FbConn).cmdExecuteScalar("SELECT ACTIVE FROM USERMASTER WHERE USERID='UR0001'", False))
    End Sub

    <Fact>
    Public Sub FailedConnectIsKeptNotThrown()
        Dim objDB As New DBOperation.clsDBOperation("Server=localhost;Database=NOSUCHDB;User=SYSDBA;Password=" & Pwd)
        Assert.False(objDB.blnConOpen)
        Assert.NotNull(objDB.firebirdException)
    End Sub

    <Fact>
    Public Sub StoredProcedureTakesNamedParametersWithSqlDbTypes()
        Dim objDB As New DBOperation.clsSQLDBOperation(SqlConn)
        ' The order differs from the procedure's: SQL Server binds by name.
        Dim names As New ArrayList From {"TAGPARAM", "TAGVAL", "TAGNAME"}
        Dim values As New ArrayList From {"p", "True", "TESTTAG"}
        Dim directions As New ArrayList From {1, 1, 1}
        Dim types As New ArrayList From {SqlDbType.VarChar, SqlDbType.NVarChar, SqlDbType.VarChar}
        Dim sizes As New ArrayList From {1, 4, 7}
        objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", names, values, directions, New ArrayList, types, sizes)
        ' Three-list form, as frmCOISettings calls it: a NULL TAGPARAM keeps the stored one.
        objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", New ArrayList From {"TAGNAME", "TAGVAL", "TAGPARAM"}, New ArrayList From {"TESTTAG", "False", DBNull.Value})
        Dim dt As DataTable = objDB.cmdDataTable("SELECT TAGVAL, TAGPARAM FROM SERVERSETTINGS WHERE TAGNAME='TESTTAG'")
        Assert.Equal("False", dt.Rows(0)("TAGVAL"))
        Assert.Equal("p", dt.Rows(0)("TAGPARAM"))
        objDB.cmdExecuteNonQuery("DELETE SERVERSETTINGS WHERE TAGNAME='TESTTAG'")
        Assert.Equal("0", CStr(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM SERVERSETTINGS WHERE TAGNAME='TESTTAG'", False)))
    End Sub

    <Fact>
    Public Sub ParameterisedInsertTakesSqlDbTypeLists()
        Dim objDB As New DBOperation.clsSQLDBOperation(SqlConn)
        ' As frmCreateShare saves a share link.
        objDB.cmdExecuteNonQuery("INSERT INTO SHARELINK(TOKENID,FFID,USERID,SETPWD,PWD,EXPIREDT) VALUES(@TOKENID,@FFID,@USERID,@SETPWD,@PWD,@EXPIREDT)",
            New ArrayList From {"TOKENID", "FFID", "USERID", "SETPWD", "PWD", "EXPIREDT"},
            New ArrayList From {"TESTTOKEN", "FL00000001", "UR0001", True, DBNull.Value, New Date(2031, 2, 3)},
            New ArrayList From {SqlDbType.Char, SqlDbType.Char, SqlDbType.Char, SqlDbType.Bit, SqlDbType.NVarChar, SqlDbType.DateTime},
            New ArrayList From {25, 15, 6, 1, 150, 8})
        Assert.Equal("02/03/2031", CStr(objDB.cmdExecuteScalar("SELECT CONVERT(VARCHAR, EXPIREDT, 101) FROM SHARELINK WHERE TOKENID='TESTTOKEN' AND SETPWD='True' AND PWD IS NULL", False)))
        objDB.cmdExecuteNonQuery("DELETE FROM SHARELINK WHERE TOKENID='TESTTOKEN'", Nothing, Nothing, Nothing, Nothing)
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoChange()
        Dim objDB As New DBOperation.clsSQLDBOperation(SqlConn)
        objDB.BeginTran()
        Assert.True(objDB.blnTran)
        objDB.cmdExecuteNonQuery("UPDATE USERMASTER SET FULLNAME='Changed' WHERE USERID='UR0001'", Nothing, Nothing, Nothing, Nothing)
        Assert.Equal("Changed", objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='UR0001'", False))
        objDB.RollbackTran()
        Assert.False(objDB.blnTran)
        Assert.Equal("Administrator", objDB.cmdExecuteScalar("SELECT FULLNAME FROM USERMASTER WHERE USERID='UR0001'", False))
    End Sub

    ' One row per T-SQL construct the stand-in adapts, checked by the value that comes back.
    <Theory>
    <InlineData("SELECT TOP 1 USERID FROM USERMASTER ORDER BY USERID", "UR0001")>
    <InlineData("SELECT UPPER(N'admin')", "ADMIN")>
    <InlineData("SELECT [USERNAME] FROM dbo.[USERMASTER] WHERE USERID='UR0001'", "admin")>
    <InlineData("SELECT ISNULL(EMAIL,'none') FROM USERMASTER WHERE USERID='UR0001'", "none")>
    <InlineData("SELECT LEN('ab  ')", "2")>
    <InlineData("SELECT CONVERT(VARCHAR, CAST('03-15-2024 13:45:00' AS DATETIME), 101)", "03/15/2024")>
    <InlineData("SELECT 'User ' + USERNAME + ' [' + USERID + ']' FROM USERMASTER WHERE USERID='UR0001'", "User admin [UR0001]")>
    <InlineData("SELECT CASE WHEN DATEADD(Day, 2, GETDATE()) > GETDATE() THEN 'later' END", "later")>
    <InlineData("SELECT SUBSTRING(GROUPNAME,0,3) FROM GROUPMASTER WHERE GROUPID='GR0001'", "Ad")>
    <InlineData("SELECT COUNT(*) FROM GROUPMASTER WHERE READONLYGROUP='FALSE' AND GROUPNAME = 'ADMINISTRATORS'", "1")>
    <InlineData("SELECT USERID AS ID, 1 ORDERKEY FROM USERMASTER UNION SELECT GROUPID, 2 ORDERKEY FROM GROUPMASTER ORDER BY ORDERKEY DESC", "GR0001")>
    <InlineData("SELECT T.TIMESTAMP FROM (SELECT 'x' AS TIMESTAMP FROM USERMASTER) T", "x")>
    Public Sub TSqlConstructIsAdapted(ByVal tsql As String, ByVal expected As String)
        Dim objDB As New DBOperation.clsSQLDBOperation(SqlConn)
        Assert.Equal(expected, Convert.ToString(objDB.cmdExecuteScalar(tsql, False)))
    End Sub
End Class
