Imports MelranexBL

' The search by index values on the test database (see MelranexBLTests for the connection).
Public Class SearchTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")

    Public Sub New()
        mainmodule.ConnectionString = "Data Source=localhost;Initial Catalog=" & Db & ";User ID=DVSBSA;password =" & Pwd
        Dim objDB As New DBOperation.clsSQLDBOperation(mainmodule.ConnectionString)
        For Each s As String In {"DELETE FROM FILEPROPERTIES WHERE FILEID LIKE 'FL000001%'", "DELETE FROM CONTAINER WHERE FILEID LIKE 'FL000001%'",
                                 "INSERT INTO CONTAINER (FILEID, FILENAME, OWNERID, PROFID) VALUES ('FL00000191', 'a.pdf', 'UR0001', 'PR00000091')",
                                 "INSERT INTO CONTAINER (FILEID, FILENAME, OWNERID, PROFID) VALUES ('FL00000192', 'b.pdf', 'UR0001', 'PR00000091')",
                                 "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL00000191', 'PP91', 'Acme')",
                                 "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL00000192', 'PP91', 'Other')",
                                 "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL00000192', 'PP92', '120')"}
            objDB.cmdExecuteNonQuery(s)
        Next
        objDB.Dispose()
    End Sub

    Private Shared Function Condition(ByVal cond As String, ByVal prop As String, ByVal criteria As String, ByVal value As String) As DataTable
        Dim dt As New DataTable
        For Each c As String In {"CONDITION", "PROFILENAME", "PROPERTYNAME", "CRITERIA", "PROPERTYVALUE", "DATATYPE"}
            dt.Columns.Add(c)
        Next
        dt.Rows.Add(cond, "PR00000091", prop, criteria, value, "")
        Return dt
    End Function

    Private Shared Function Found(ByVal s As Search) As String
        Return String.Join(",", s.SetSearchQueryFromDB().Tables("FILE").Select("", "FFID").Select(Function(r) CStr(r("FFID")).Trim()))
    End Function

    <Fact>
    Public Sub IndexValueConditionsPickTheFiles()
        Dim s As New Search With {.SPROFILE = "1", .ProfileConditions = Condition("", "PP91", "IS", "acme")}
        Assert.Equal("FL00000191", Found(s))
        ' A number compared as one; a second row joined with OR.
        Dim both As DataTable = Condition("", "PP92", ">", "100")
        both.Rows.Add("OR", "PR00000091", "PP91", "IS", "Acme", "")
        s.ProfileConditions = both
        Assert.Equal("FL00000191,FL00000192", Found(s))
        ' "Empty" finds the file without a value for the property.
        s.ProfileConditions = Condition("", "PP92", "IS", "Empty")
        Assert.Equal("FL00000191", Found(s))
    End Sub
End Class
