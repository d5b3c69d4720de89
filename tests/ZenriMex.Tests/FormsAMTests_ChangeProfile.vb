Imports Xunit

' frmChangeProfile: files given an auto-filing profile take its index values from the mapped old
' ones and move to its location (base cabinet \ the value of the mapped index); the base cabinet
' the profile names is gone, so it is made again under the mapping's name.
Public Class FormsAMTests_ChangeProfile
    <Fact>
    Public Sub MappedValuesAreKeptAndTheFilesAreFiledByThem()
        Start()
        MainWindow()
        Dim h As IntPtr = ZenriMex.MainModule.objMain.Handle
        Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        Dim strSrc As String = NewCabinet(Unique("Contracts"))
        Dim strBaseName As String = Unique("Filed")
        Dim strBase As String = "FD" & k & "0"
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRA" & k & "', 'Vendor', 'Text')")
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB" & k & "', 'Supplier', 'Text')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFA" & k & "', 'Plain')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFB" & k & "', 'Filing')")
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PFA" & k & "', 'PRA" & k & "', 1)")
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFB" & k & "', 'PRB" & k & "', 1, 1)")
        Exec("DELETE FROM PROFILEPROPMAPPING WHERE MAPPEDTO IN ('BASLOC', 'DYNLOC')")
        Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME) SELECT COALESCE(MAX(MAPID), 0) + 1, 'PFB" & k & "', 'BASLOC', '" & strBase & "', '" & strBaseName & "' FROM PROFILEPROPMAPPING")
        Exec("INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT, FORMATNAME) SELECT MAX(MAPID) + 1, 'PFB" & k & "', 'DYNLOC', 'PRB" & k & "', '[Supplier]' FROM PROFILEPROPMAPPING")
        For Each f In {"1|a.pdf|Acme", "2|b.pdf|Bolt Ltd"}
            Dim p() As String = f.Split("|"c)
            Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILESIZE, OWNERID, PROFID, FILEDELETEFLAG) VALUES ('FL" & k & p(0) & "', @N, '" & strSrc & "', 5, 'UR0001', 'PFA" & k & "', 'N')", "N", p(1))
            Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL" & k & p(0) & "', 'PRA" & k & "', @V)", "V", p(2))
        Next
        Dim dt As New DataTable
        dt.Columns.Add("FILEID")
        dt.Rows.Add("FL" & k & "1")
        dt.Rows.Add("FL" & k & "2")
        Using frm As New ZenriMex.frmChangeProfile("FL" & k & "1", dt)
            frm.Show()
            Assert.Equal("Plain", frm.lblSourceProfileName.Text)
            frm.gvMappingProfile.SetRowCellValue(0, "DestinationPropertyName", "PRB" & k)
            frm.btnOK.PerformClick()
        End Using
        Assert.Equal("PFB" & k, Scalar("SELECT TRIM(PROFID) FROM CONTAINER WHERE FILEID = 'FL" & k & "1'"))
        Assert.Equal("Acme", Scalar("SELECT PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID = 'FL" & k & "1' AND PROPERTYID = 'PRB" & k & "'"))
        Assert.Equal(strBaseName & "\Acme\a.pdf", Scalar("SELECT NAMEPATH('FL" & k & "1', 'X') FROM RDB$DATABASE"))
        Assert.Equal(strBaseName & "\Bolt Ltd\b.pdf", Scalar("SELECT NAMEPATH('FL" & k & "2', 'X') FROM RDB$DATABASE"))
    End Sub
End Class
