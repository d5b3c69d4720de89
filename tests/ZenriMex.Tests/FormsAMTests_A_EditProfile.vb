Imports Xunit

' frmEditProfile as the main window's profile button opens it (the file's id): it shows the file's
' index values; OK with a required value emptied is refused (A73), the dialog stays open and the
' stored values stay; OK with it filled stores the values typed (FILEPROPERTIES) and closes.
Public Class FormsAMTests_A_EditProfile
    <Fact>
    Public Sub OkStoresTheValuesButNotWithoutARequiredOne()
        Start()
        MainWindow()
        Dim k As String = Guid.NewGuid.ToString("N").Substring(0, 7).ToUpperInvariant
        Dim strCab As String = NewCabinet(Unique("Orders"))
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRC" & k & "', 'Customer', 'Text')")
        Exec("INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRR" & k & "', 'Reference', 'Text')")
        Exec("INSERT INTO PROFILE (PROFILEID, PROFILENAME) VALUES ('PFO" & k & "', 'Order')")
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFO" & k & "', 'PRC" & k & "', 1, 1)")
        Exec("INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE, REQUIREDFIELD) VALUES ('PFO" & k & "', 'PRR" & k & "', 2, 0)")
        Exec("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, PROFID, FILEDELETEFLAG) VALUES ('FL" & k & "1', 'order.pdf', @F, 'UR0001', 'PFO" & k & "', 'N')", "F", strCab)
        Exec("INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FL" & k & "1', 'PRC" & k & "', 'Acme')")
        Dim stored = Function() Scalar("SELECT LIST(TRIM(PROPERTYID) || '=' || PROPERTYVALUE, ';') FROM (SELECT PROPERTYID, PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID = 'FL" & k & "1' ORDER BY PROPERTYID)")
        Using frm As New ZenriMex.frmEditProfile("FL" & k & "1")
            frm.Show()
            Dim objProfProp As Object = frm.Controls.Find("ProfProp", True)(0)
            Dim dtProp As DataTable = objProfProp.dtProp
            Dim value = Function(strId As String) dtProp.Select("PROPERTYID = '" & strId & k & "'")(0)
            Assert.Equal("Acme", value("PRC")("PROPERTYVALUE").ToString)

            value("PRC")("PROPERTYVALUE") = ""
            value("PRR")("PROPERTYVALUE") = "PO-77"
            frm.btnOK.PerformClick()
            Assert.Equal({ZenriMex.MainModule.Message("A73")}, Messages)
            Assert.Equal(DialogResult.None, frm.DialogResult)
            Assert.Equal("PRC" & k & "=Acme", stored())

            value("PRC")("PROPERTYVALUE") = "Globex"
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("PRC" & k & "=Globex;PRR" & k & "=PO-77", stored())
    End Sub
End Class
