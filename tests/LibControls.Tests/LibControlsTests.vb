Imports System.IO
Imports System.Net
Imports System.Net.Sockets

' The in-house controls and libraries of lib/ in a host form, on the test database DVSBTEST that
' db/setup.sh creates (password DB_PASSWORD, default masterkey; DB_NAME picks another database).
Public Class LibControlsTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly SqlConn As String = "Data Source=localhost;Initial Catalog=" & If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST") & ";MultipleActiveResultSets=True;User ID=DVSBSA;password =" & Pwd

    Private Shared Function OpenDb() As DBOperation.clsSQLDBOperation
        Return New DBOperation.clsSQLDBOperation(SqlConn)
    End Function

    ' A profile PFT1 (Customer: text, required; Due: date) offered by folder FDT1000001, and a file in it.
    Private Shared Sub MakeProfile(ByVal db As DBOperation.clsSQLDBOperation)
        For Each strSql As String In {"DELETE FROM FILEPROPERTIES WHERE FILEID='FLT1000001'", "DELETE FROM CONTAINER WHERE FILEID='FLT1000001'",
                                      "DELETE FROM FOLDERPROFILE WHERE FOLDERID='FDT1000001'", "DELETE FROM PROFILEPROPMAPPING WHERE PROFILEID='PFT1'",
                                      "DELETE FROM PROFILEPROPERTIES WHERE PROFILEID='PFT1'", "DELETE FROM PROPERTIES WHERE PROPERTYID IN ('PRT1','PRT2')",
                                      "DELETE FROM PROFILE WHERE PROFILEID='PFT1'",
                                      "INSERT INTO PROFILE (PROFILEID, PROFILENAME, ISLIVE) VALUES ('PFT1', 'Invoices', 0)",
                                      "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRT1', 'Customer', 'Text')",
                                      "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRT2', 'Due', 'Date')",
                                      "INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, REQUIREDFIELD, SEQUENCE) VALUES ('PFT1', 'PRT1', 1, 1)",
                                      "INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, REQUIREDFIELD, SEQUENCE) VALUES ('PFT1', 'PRT2', 0, 2)",
                                      "INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT) VALUES (9901, 'PFT1', 'FLNAME', 'PRT1 <<FILENAME>>')",
                                      "INSERT INTO FOLDERPROFILE (FOLDERID, PROFILEID, DEFAULTPROFILE) VALUES ('FDT1000001', 'PFT1', 1)",
                                      "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, PROFID) VALUES ('FLT1000001', 'a.pdf', 'FDT1000001', 'PFT1')",
                                      "INSERT INTO FILEPROPERTIES (FILEID, PROPERTYID, PROPERTYVALUE) VALUES ('FLT1000001', 'PRT1', 'Old Ltd')"}
            db.cmdExecuteNonQuery(strSql)
        Next
    End Sub

    <Fact>
    Public Sub ProfileProperty_EditsAndSavesTheIndexValuesOfAFile()
        Dim db = OpenDb()
        MakeProfile(db)
        Using frm As New Form, prof As New ProfileProperty.ProfileProperty
            frm.Controls.Add(prof)
            Dim audit As String = Nothing
            AddHandler prof.AuditTrailProfileProperty, Sub(e) audit = e.fid & ":" & e.AuditLog
            ' As frmEditProfile shows and saves a file's profile.
            prof.clear_lkpProfile("UR0001", SqlConn)
            prof.GetLookupData("FLT1000001", True, False)
            prof.AllowEdit = True
            Assert.Equal("PFT1", prof.ProfileId)
            Assert.Equal("Invoices", prof.dtProp.Rows(0)("PROFILENAME"))
            Assert.Equal("Old Ltd", prof.gvProfile.GetRowCellValue(0, "PROPERTYVALUE"))
            prof.dtProp.Rows(0)("PROPERTYVALUE") = ""
            Assert.False(prof.checkrequiredField(False))
            prof.dtProp.Rows(0)("PROPERTYVALUE") = "Acme"
            prof.dtProp.Rows(1)("PROPERTYVALUE") = "2024-03-05"
            Assert.True(prof.save_Property(False))
            Assert.Equal("FLT1000001:Customer: Old Ltd -> Acme" & Environment.NewLine & "Due:  -> 03/05/2024", audit)
        End Using
        Dim dt As DataTable = db.cmdDataTable("SELECT PROPERTYID, PROPERTYVALUE FROM FILEPROPERTIES WHERE FILEID='FLT1000001' ORDER BY PROPERTYID")
        Assert.Equal("Acme", dt.Rows(0)("PROPERTYVALUE"))
        Assert.Equal("03/05/2024", dt.Rows(1)("PROPERTYVALUE"))
    End Sub

    <Fact>
    Public Sub ProfileProperty_KeepsTheValuesOfDocumentsBeingFiledAndNamesThemByTheMapping()
        MakeProfile(OpenDb())
        Using prof As New ProfileProperty.ProfileProperty
            ' As frmAddFileFolder offers the target folder's default profile and keeps each file's values.
            prof.clear_lkpProfile("UR0001", SqlConn)
            prof.createDSFl_prof()
            prof.GetLookupData("FDT1000001", False, False)
            Assert.Equal("PFT1", prof.ProfileId)
            prof.dtProp.Rows(0)("PROPERTYVALUE") = "Acme"
            prof.setFiledetailsprofiledata("C:\in\scan.pdf", "", "FDT1000001", Nothing, "d", "", ProfileProperty.ProfileProperty.OCRProf.NotDone, "n", 3, "")
            prof.dtProp.Rows(0)("PROPERTYVALUE") = "Other"
            Dim ids As String = "", vals As String = "", profid As String = ""
            prof.GetFilePropIdPropval("C:\in\scan.pdf", ids, vals, profid)
            Assert.Equal("PRT1,PRT2,", ids)
            Assert.Equal("Acme" & ChrW(9824) & ChrW(9824), vals)
            Assert.Equal("PFT1", profid)
            Assert.Equal("Acme scan.pdf", prof.SetMappedFileName("C:\in\scan.pdf", ".pdf"))
            prof.getFileDetailsprofiledata("C:\in\scan.pdf")
            Assert.Equal("Acme", prof.dtProp.Rows(0)("PROPERTYVALUE"))
            Assert.Equal(3, CInt(prof.FlagID))
        End Using
    End Sub

    <Fact>
    Public Sub SendEmail_HandsTheMailToTheSmtpServer()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim received As String = ""
        Dim server = Threading.Tasks.Task.Run(Sub()
                                                  Using client = listener.AcceptTcpClient(), stream = client.GetStream(),
                                                        reader As New StreamReader(stream), writer As New StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                                                      writer.WriteLine("220 test")
                                                      Dim line As String = reader.ReadLine()
                                                      While line IsNot Nothing
                                                          received &= line & vbLf
                                                          If line = "DATA" Then
                                                              writer.WriteLine("354 go")
                                                              Do : line = reader.ReadLine() : received &= line & vbLf : Loop Until line = "."
                                                              writer.WriteLine("250 ok")
                                                          ElseIf line = "QUIT" Then
                                                              writer.WriteLine("221 bye")
                                                              Exit While
                                                          Else
                                                              writer.WriteLine("250 ok")
                                                          End If
                                                          line = reader.ReadLine()
                                                      End While
                                                  End Using
                                              End Sub)
        Dim port As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        ' As the workflow e-mail service and the broadcast mail call it.
        Dim result As String = DVSendEmail.clsSendEmail.SendEmail("a@x.test; b@x.test", "", "", "dv@x.test", "Due", "<b>Step</b> is due", Nothing,
                                                                  "127.0.0.1", port, "", "", False, "Vault")
        server.Wait(5000)
        listener.Stop()
        Assert.Equal("", result)
        Assert.Contains("RCPT TO:<b@x.test>", received)
        Assert.Contains("<b>Step</b> is due", received)
        Assert.NotEqual("", DVSendEmail.clsSendEmail.SendEmail("a@x.test", "", "", "dv@x.test", "s", "b", Nothing, "127.0.0.1", port, "", "", False, ""))
    End Sub

    <Fact>
    Public Sub ListExport_SavesTheGridRowsAsCsv()
        Using frm As New Form, grid As New DevExpress.XtraGrid.GridControl, export As New dvListExportAs.dvListExportas
            Dim view As New DevExpress.XtraGrid.Views.Grid.GridView(grid)
            grid.MainView = view
            Dim dt As New DataTable
            dt.Columns.Add("USERNAME")
            dt.Columns.Add("EMAIL")
            dt.Rows.Add("ann", "ann@x.test")
            grid.DataSource = dt
            frm.Controls.Add(grid)
            frm.Controls.Add(export)
            export.GrdPrint = grid
            export.columnsToPrint = New ArrayList From {"USERNAME"}
            Dim strFile As String = Path.Combine(Path.GetTempPath(), "libs25a-export.csv")
            export.ExportTo(dvListExportAs.dvListExportas.ExportType.CSV, strFile)
            Dim text As String = File.ReadAllText(strFile)
            Assert.Contains("ann", text)
            Assert.DoesNotContain("ann@x.test", text)
            Assert.True(view.Columns("EMAIL").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DVUserControl_EditsAUserAndGivesTheHostTheSavedValues()
        Dim db = OpenDb()
        db.cmdExecuteNonQuery("UPDATE USERMASTER SET FULLNAME='Administrator', EMAIL='' WHERE USERID='UR0001'")
        Using frm As New Form, ctl As New DVUser.DVUserControl
            frm.Controls.Add(ctl)
            ' As FrmDVnewuser(2, "UR0001") sets it up and Save calls it.
            ctl.ConnectionString = SqlConn
            ctl.UserID = "UR0001"
            ctl.intSaveMode = 2
            ctl.ControlUseAt = DVUser.DVUserModule.UseAt.DVStandalone
            frm.Show()
            ctl.Controls(0).Controls.OfType(Of DevExpress.XtraEditors.TextEdit)().ElementAt(4).Text = "admin@x.test"
            ctl.PerformSaveClose(1)
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal("admin@x.test", ctl.Email)
            Assert.Equal("Melranex", ctl.Authentication)
            Assert.Contains("Administrators", ctl.Groups)
        End Using
        Assert.Equal("admin@x.test", db.cmdExecuteScalar("SELECT EMAIL FROM USERMASTER WHERE USERID='UR0001'"))
    End Sub

End Class
