Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography.Pkcs
Imports DevExpress.XtraEditors

' The in-house controls and libraries of lib/ (second half) in a host form, on the test database
' DVSBTEST that db/setup.sh creates (password DB_PASSWORD, default masterkey; DB_NAME picks another).
Public Class InHouseLibsTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Conn As String = "Data Source=localhost;Initial Catalog=" & If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST") & ";User ID=DVSBSA;password =" & Pwd

    Private Shared Sub Sql(ByVal ParamArray statements() As String)
        Using db As New DBOperation.clsSQLDBOperation(Conn)
            For Each s As String In statements
                db.cmdExecuteNonQuery(s)
            Next
        End Using
    End Sub

    Private Shared Function Scalar(ByVal s As String) As Object
        Using db As New DBOperation.clsSQLDBOperation(Conn)
            Return db.cmdExecuteScalar(s)
        End Using
    End Function

    ' The controls of a kind inside a control, in the order they were added.
    Private Shared Function Inner(Of T As Control)(ByVal ctl As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each c As Control In ctl.Controls
            If TypeOf c Is T Then found.Add(CType(c, T))
            found.AddRange(Inner(Of T)(c))
        Next
        Return found
    End Function

    Private Shared Function GridTable(ByVal ctl As Control, Optional ByVal index As Integer = 0) As DataTable
        Return CType(Inner(Of DevExpress.XtraGrid.GridControl)(ctl)(index).DataSource, DataTable)
    End Function

    Private Shared Sub Click(ByVal ctl As Control, ByVal strText As String)
        Inner(Of SimpleButton)(ctl).First(Function(b) b.Text = strText).PerformClick()
    End Sub

    Private Shared Function Shown(Of T As Control)(ByVal ctl As T) As T
        Dim frm As New Form
        frm.Controls.Add(ctl)
        frm.Show()
        Return ctl
    End Function

    ' A workflow (one step, one action) run on two files; user UR0B01 approved it.
    Private Shared Sub MakeWorkflowRun()
        Sql("DELETE FROM WFUSERACTIONS WHERE PROCESSID=9801", "DELETE FROM WFINSTANCEDDETAILS WHERE PROCESSID=9801",
            "DELETE FROM WFINSTANCEMASTER WHERE INSTANCEID=9801", "DELETE FROM WFSTEPTRANSITIONS WHERE TRANSID='TRB1'",
            "DELETE FROM WFSTEPS WHERE STEPID='STB1'", "DELETE FROM WFMASTER WHERE WFID=9801", "DELETE FROM USERMASTER WHERE USERID='UR0B01'",
            "INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME) VALUES ('UR0B01', 'ub1', 'Bea One')",
            "INSERT INTO WFMASTER (WFID, WFNAME, MANAGERS) VALUES (9801, 'Approve invoice', 'UR0001,UR0B01')",
            "INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, DUEDAYS) VALUES ('STB1', 9801, 'Check', 2)",
            "INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME) VALUES ('TRB1', 'STB1', 'Approve')",
            "INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, DOCIDS, INITIATEDBY, INITIATEDATE) VALUES (9801, 9801, 'FLB0000001,FLB0000002', 'UR0001', CURRENT_TIMESTAMP)",
            "INSERT INTO WFINSTANCEDDETAILS (PROCESSID, INSTANCEID, STEPID) VALUES (9801, 9801, 'STB1')",
            "INSERT INTO WFUSERACTIONS (PROCESSID, ACTIONBY, TRANSID, COMMENTS, ACTIONDATE) VALUES (9801, 'UR0B01', 'TRB1', 'fine', CURRENT_TIMESTAMP)")
    End Sub

    <Fact>
    Public Sub WFHistory_ListsWhatAUserDidAndTheRunsOfADocument()
        MakeWorkflowRun()
        Dim hist = Shown(New dvWFHistory.dvWFHistory With {.ConnectionString = Conn, .ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Users, .UserID = "UR0B01"})
        Dim dr As DataRow = hist.History.Rows(0)
        Assert.Equal({"Approve invoice", "Check", "Approve", "Bea One", "fine"}, {dr("WORKFLOW"), dr("STEP"), dr("ACTION"), dr("ACTIONBY"), dr("COMMENTS")})
        hist.LogViewMode = dvWFHistory.ViewMode.Summary_User
        Assert.Equal({"In progress", "1"}, {hist.History.Rows(0)("STATUS").ToString, hist.History.Rows(0)("ACTIONS").ToString})
        hist.UserID = ""
        hist.ControlHistoryFor = dvWFHistory.dvWFHistory.HistoryFor.Workflow
        hist.FileID = "FLB0000002"
        Assert.Equal(1, hist.History.Rows.Count)
        hist.FileID = "FLB0000003"
        Assert.Equal(0, hist.History.Rows.Count)
    End Sub

    <Fact>
    Public Sub Workflow_ListsTheDefinitionsTheirStepsAndWhomTheyAreManagedBy()
        MakeWorkflowRun()
        Dim ctl = Shown(New dvWorkflow.ctlWorkflow With {.ConnectionString = Conn, .UserID = "UR0B01", .ControlUseAt = dvWorkflow.mainmodule.UseAt.Melranex})
        ctl.FillWorkFlow()
        Dim wf As DataRow = ctl.Workflows.Select("WFID=9801")(0)
        Assert.Equal(1, CInt(wf("STEPS")))
        Assert.True(CBool(wf("MANAGER")))
    End Sub

    <Fact>
    Public Sub UserDefaults_SavesAChangedDefaultIntoTheSettings()
        Dim strOld As String = Scalar("SELECT USERSETTING_XML FROM SETTING WHERE SR_NO=1").ToString
        Try
            Dim ctl = Shown(New dvUserDefaults.dvUserDefaults With {.ConnectionString = Conn})
            ctl.InitiateUserDefault()
            Dim dt As DataTable = GridTable(ctl)
            Assert.Equal("True", dt.Select("CODE=301 AND KEY='Workflow'")(0)("VALUE"))
            dt.Select("CODE=301 AND KEY='Workflow'")(0)("VALUE") = "False"
            dt.Select("CODE=14")(0)("VALUE") = "C:\Temp\"
            ctl.SaveDefaults()
            Dim strXml As String = Scalar("SELECT USERSETTING_XML FROM SETTING WHERE SR_NO=1").ToString
            Assert.Contains("<ITEM KEY=""Workflow"">False</ITEM>", strXml)
            Assert.Contains("<TAG CODE=""14"">C:\Temp\</TAG>", strXml)
        Finally
            Using db As New DBOperation.clsSQLDBOperation(Conn)
                db.cmdExecuteNonQuery("UPDATE SETTING SET USERSETTING_XML=@X WHERE SR_NO=1", New ArrayList From {"X"}, New ArrayList From {strOld})
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub SiteURL_AddsAnAddressAndMakesItTheDefault()
        Sql("DELETE FROM SITEURL")
        Dim ctl = Shown(New dvSiteURL.dvSiteURL With {.ConnectionString = Conn})
        ctl.InitiateUserControl()
        Dim txt As TextEdit = Inner(Of TextEdit)(ctl)(0)
        txt.Text = "https://docs.example.test/"
        Click(ctl, "Add")
        Dim lst As ListBoxControl = Inner(Of ListBoxControl)(ctl)(0)
        Assert.Equal({"https://docs.example.test"}, lst.Items.Cast(Of String).ToArray)
        lst.SelectedIndex = 0
        Click(ctl, "Set Default")
        Assert.Equal("https://docs.example.test", Scalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'").ToString)
        Sql("UPDATE SERVERSETTINGS SET TAGVAL='' WHERE TAGNAME='WEBHOST'")
    End Sub

    <Fact>
    Public Sub FilenameTemplateListing_MakesTheNameFromTheProfileValues()
        Sql("DELETE FROM PROFILEPROPMAPPING WHERE MAPID=9802", "INSERT INTO PROFILEPROPMAPPING (MAPID, PROFILEID, MAPPEDTO, FORMAT) VALUES (9802, 'PFB1', 'FLNAME', 'PRB1_<<FILENAME>>')")
        Dim dtProp As New DataTable
        dtProp.Columns.Add("PROPERTYID") : dtProp.Columns.Add("PROPERTYVALUE")
        dtProp.Rows.Add("PRB1", "Acme/Ltd")
        Dim ctl = Shown(New dvFilenameTemplateListing.dvFilenameTemplateListing With {.ConnectionString = Conn, .ProfileID = "PFB1", .dtProp = dtProp, .OriginalFileName = "C:\in\scan.pdf"})
        Assert.Equal("AcmeLtd_scan.pdf", ctl.Names.Rows(0)("NEWNAME"))
    End Sub

    <Fact>
    Public Sub DocID_GivesTheFormatNoneOrInvalid()
        Dim ctl = Shown(New dvDocID.dvDocID With {.ConString = Conn})
        ctl.GETGLOBAL_LOCALCOUNTER("FD99999999")
        Assert.Equal("<<BLANK>>", ctl.DocID)
        Inner(Of CheckEdit)(ctl)(0).Checked = True
        Dim txt As TextEdit = Inner(Of TextEdit)(ctl).First(Function(t) Not TypeOf t Is SpinEdit)
        txt.Text = "INV-"
        Assert.Equal({"INV-<<GLOBAL:5>>", ""}, {ctl.DocID, ctl.StartingAt})
        Inner(Of RadioGroup)(ctl)(0).SelectedIndex = 1
        Assert.Equal({"INV-<<LOCAL:5>>", "1"}, {ctl.DocID, ctl.StartingAt})
        txt.Text = "IN/V"
        Assert.Equal("<<FALSE>>", ctl.DocID)
    End Sub

    <Fact>
    Public Sub Archive_AddsAPolicyAndListsTheFilesDue()
        Sql("DELETE FROM ARCHIVEDELETEPOLICY", "DELETE FROM CONTAINER WHERE FILEID IN ('FLB0000011','FLB0000012')", "DELETE FROM FOLDERSTRUCTURE WHERE FOLDERID='FDB0000001'",
            "INSERT INTO FOLDERSTRUCTURE (FOLDERID, FOLDERNAME, OWNERID, SECURITYID) VALUES ('FDB0000001', 'Old letters', 'UR0001', 'SE00000000')",
            "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILECREATEDDATE) VALUES ('FLB0000011', 'old.pdf', 'FDB0000001', '2001-01-01 10:00:00')",
            "INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, FILECREATEDDATE) VALUES ('FLB0000012', 'new.pdf', 'FDB0000001', CURRENT_TIMESTAMP)")
        Dim ctl = Shown(New dvArchieveDeletePolicy.ctlArchive With {.ConnectionString = Conn, .ControlUseAt = dvArchieveDeletePolicy.mainModule.UseAt.Server})
        ctl.FillArchive()
        Inner(Of LookUpEdit)(ctl)(0).EditValue = "FDB0000001"
        Click(ctl, "Add")
        Assert.Equal({"Old letters", "Archive", "365"}, {GridTable(ctl).Rows(0)("FOLDER").ToString, GridTable(ctl).Rows(0)("ACTION").ToString, GridTable(ctl).Rows(0)("AFTERDAYS").ToString})
        Assert.Equal({"old.pdf"}, GridTable(ctl, 1).Rows.Cast(Of DataRow).Select(Function(r) r("FILENAME").ToString).ToArray)
    End Sub

    <Fact>
    Public Sub FileTemplates_ListsThoseTheUserMayUseAndRaisesTheirEvents()
        Sql("DELETE FROM FILETEMPLATEMASTER WHERE TEMPLATEID IN ('FTB0000001','FTB0000002')",
            "INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, ALLOWEDIT, VISIBILITY, OWNERID) VALUES ('FTB0000001', 'Letter', 'T', 0, 'UR0B01')",
            "INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, ALLOWEDIT, VISIBILITY, OWNERID) VALUES ('FTB0000002', 'Private memo', 'F', 0, 'UR0B99')")
        Dim ctl = Shown(New FileTemplatesCtrl.FileTemplatesCtrl With {.ConString = Conn, .StrUserID = "UR0B01", .ManageTemplate = True})
        Assert.Empty(GridTable(ctl).Select("TEMPLATEID='FTB0000002'"))
        Dim gv = CType(Inner(Of DevExpress.XtraGrid.GridControl)(ctl)(0).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        gv.FocusedRowHandle = GridTable(ctl).Rows.IndexOf(GridTable(ctl).Select("TEMPLATEID='FTB0000001'")(0))
        Dim opened As String = Nothing, deleted As FileTemplatesCtrl.FileTemplatesCtrl.DeleteArg = Nothing
        AddHandler ctl.OpenDocumentClicked, Sub(e) opened = e.TemplateId
        AddHandler ctl.DeleteButtonClicked, Sub(e) deleted = e
        Click(ctl, "Open")
        Click(ctl, "Delete")
        Assert.Equal("FTB0000001", opened)
        Assert.Equal({"FTB0000001", "T", "UR0B01", "False"}, {deleted.TemplateId, deleted.AllowedIt, deleted.OwnerId, deleted.Visibility.ToString})
    End Sub

    <Fact>
    Public Sub IndexRelations_KeepsTheRelationInTheExternalLookups()
        Dim dtProp As New DataTable
        dtProp.Columns.Add("PROPERTYID") : dtProp.Columns.Add("PROPERTY NAME")
        dtProp.Rows.Add("PRB1", "Customer") : dtProp.Rows.Add("PRB2", "Contact")
        Dim dtExt As New DataTable
        For Each c As String In {"ID", "PROFILEID", "PROPERTYIDS", "DEPENDENTON", "QUERY", "INDEXTYPE", "INDEXRELATION"}
            dtExt.Columns.Add(c)
        Next
        Dim ctl = Shown(New IndexRelations.IndexRelations With {.Profileid = "PFB1", .dtProp = dtProp, .dt_ExternalTable = dtExt})
        Dim saved As Boolean
        AddHandler ctl.Save_button_clicked, Sub(s, e) saved = True
        Dim lookups = Inner(Of LookUpEdit)(ctl)
        lookups(0).EditValue = "PRB2"
        lookups(1).EditValue = "PRB1"
        Click(ctl, "Save")
        Assert.True(saved)
        Assert.Equal({"PRB2", "PRB1", "True"}, {dtExt.Rows(0)("PROPERTYIDS").ToString, dtExt.Rows(0)("DEPENDENTON").ToString, dtExt.Rows(0)("INDEXRELATION").ToString})
        Assert.Contains("FP1.PROPERTYVALUE='{PRB1}' AND FP2.PROPERTYID='PRB2' AND F.PROFID='PFB1'", dtExt.Rows(0)("QUERY").ToString)
    End Sub

    ' A throw-away certificate "CN=Test Signer" with its key, password "secret".
    Const TestPfx As String = "MIIF/QIBAzCCBccGCSqGSIb3DQEHAaCCBbgEggW0MIIFsDCCAq8GCSqGSIb3DQEHBqCCAqAwggKcAgEAMIIClQYJKoZIhvcNAQcBMBwGCiqGSIb3DQEMAQMwDgQIvCCZKfF1CY0CAggAgIICaNPSubGgiD7YyYkms+T9W/U5+bh/jkJ2ZaUycDxt/OETAIwFTb630c9KgQdvsM2OwK2W/MQTDxlKEV4aIdMGXsZVZXD+sFQ3O6tmERaQmwXXAqzJ+NLfqd/m2rPWRCWWaLZPegF6XVYFEMEZVzg3AwBFzwfTpE/DV3dlIQ0aOXoyejhS57R3BZPzagH95Yejn9pmCAc9OUS3VIrKh0/H/kf11ypQ1v1OrNx890JoX97LNQs9fnv6Ik+NqK4Du24edkQcgqIxE0W/2PLdwKpraeaHMXcGJUwuf0132ajK1wUdVg0vsYryoBlAHjSqpHULu7nNymTjmVwbpTDsH6fQh9hrHLv3Z9mMENCEwBdsjVxHRdbBiQrGMyt4xxz+fO2V6AOSTiMeM8rlLZLjuwb6daHYsLQNZdU6rZylntRDvSjweV40aKSObAT9BYpn8fULmJ8AuaMPfaMAKwnlgdHG/0m+Pq0SSm1ysvshuXUEi4f1VZwRS6dMff7mJ0KnUOWbjIfGBoYBVKKuXmPR2xcbi95U/aW+elQ3k8hrdHYgrfqX/3cJ139C2iEgWiRR5O3OeQBWKpZdn+V6WBjd812c3K5JgXbSJdsITQ/brzY0MmFU+8vVNBpYNJh9kNolvLWg1QH5w3KHw/QhLLoSoXfw+pPDZbVhWMhmuiqkhAvOq3JiFol5jYWIYaEdx4XqKcayM77vIi4ZSWWUfZPQOIT9A7Ah3+mQskyWMi6vxpxF4YPWRN2uHqbPWdzo9hM16OGdNVjIPwX9giJTdhcL4CGVs+8I97bc07qG/gpzQqr3McoZnK+NYwuMd/cwggL5BgkqhkiG9w0BBwGgggLqBIIC5jCCAuIwggLeBgsqhkiG9w0BDAoBAqCCAqYwggKiMBwGCiqGSIb3DQEMAQMwDgQI5YK15ox0qwcCAggABIICgK3jSEOr/9TCrYqjcz3eHSMBpBtqQ2Gt8DoSXdV3f+5/HjgL53Ek7AvZW4FN12bCU6uaEwfFq2knZUQT5+d4Pc4n5FQwgUUIlO5xhfgGy5+rav5lQYn+BaCiJj79nbTs7qzKkir7Sg6pdEsPhu7lj8Hc/CbyuR9V6Q0WbaOeVm4dKVuh8CgicEdWRBVVbJiY4Vb9Pzl7l6AOdIVxeTK3tLKWtPbIR5yvZTS+Fxyorxp72ex4rapfKAGDv0cbnA3YwVggikokJ9Kscf4x8ABkiTsovmlATq2G4j6CBJIxwUtSyxYG3Mhzg8n6cvi/kXQDaTNpJ8Ine4Sw/iQhsum1pdfKOHX+vHAM/pHsftyt7e5OTrzA2QoRJOrgZh86zF0o7s52JcCs3HvMsr2B48YP5tYZefUKVX725etVKDep2PG2p5Z4+ll1WtBa97tSXzliGYCebJscVJhZxvcEg+4/cMynne++yDykRjlU9LY4maF04np0gLQdgzBz5ETdb5/Piueke49HWZucAAJz3Ie3A/XPN8f5i0G7wNxcgpJujb+zCkD8QO2Z24lDfHnMR7BKouNuWUWkMiTTiI3tA2u8Qsl4LO8I53N+dxfG6JGraRB1n1aeqTsbuN6uxnQqkcn+WpoNgJ1iabRwGmUeSi0cOkjeiasA243/P/KAk7panGMI3+Nxff2JOXpz7Ce2QM6G4g6rMUiVHBmoKp3dnMvNFpo3TnVWpFs7dNA0c12W88iECh0MJOP07s/x6F/sLCA6M2Q7EfNWt320qJ9uB+baoAWaVrEImCEXjtM6taQuuFeYjGQJju6Zf/ojfetHOJvYjguyVh1m6Cz6dVwWQvJtAyExJTAjBgkqhkiG9w0BCRUxFgQUZdKxYDKV8GCAFJMWwFzc5+CULWEwLTAhMAkGBSsOAwIaBQAEFHVyU+4xlWGPXJGUP/tKHPLVDbEsBAiFulDiFBSB1w=="

    <Fact>
    Public Sub PDFSign_SignsAPdfSoTheSignatureChecks()
        Dim doc As New PdfSharp.Pdf.PdfDocument
        doc.AddPage() : doc.AddPage()
        Dim ms As New MemoryStream
        doc.Save(ms, False)
        Dim sign As New PDFSignDll.PFXSign.PDFSign
        sign.LoadPDFDocument(ms.ToArray)
        sign.DigitalSignatureCertificate = sign.LoadCertificate(Convert.FromBase64String(TestPfx), "secret")
        sign.VisibleSignature = True
        sign.SignaturePage = sign.DocumentProperties.NumberOfPages
        sign.SignatureText = "Test Signer"
        Dim signed As Byte() = sign.ApplyDigitalSignature()
        ' The CMS signature over the two byte ranges /ByteRange names checks against the certificate.
        Dim s As String = Text.Encoding.GetEncoding(28591).GetString(signed)
        Dim br = Text.RegularExpressions.Regex.Match(s, "/ByteRange\s*\[\s*(\d+)\s+(\d+)\s+(\d+)\s+(\d+)").Groups.Cast(Of Text.RegularExpressions.Group).Skip(1).Select(Function(g) CInt(g.Value)).ToArray
        Dim hex As String = s.Substring(br(0) + br(1) + 1, br(2) - br(1) - br(0) - 2)
        Dim cms As New SignedCms(New ContentInfo(signed.Skip(br(0)).Take(br(1)).Concat(signed.Skip(br(2)).Take(br(3))).ToArray), True)
        cms.Decode(Enumerable.Range(0, hex.Length \ 2).Select(Function(i) Convert.ToByte(hex.Substring(i * 2, 2), 16)).ToArray)
        cms.CheckSignature(True)
        Assert.Equal("CN=Test Signer", cms.SignerInfos(0).Certificate.Subject)
        Assert.Equal(2, sign.DocumentProperties.NumberOfPages)
    End Sub

    <Fact>
    Public Sub IndexFilter_ReadsTheTextOfDocuments()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "ifl" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strDir)
        Dim strDocx As String = Path.Combine(strDir, "a.docx"), strRtf As String = Path.Combine(strDir, "a.rtf")
        Using zip As ZipArchive = ZipFile.Open(strDocx, ZipArchiveMode.Create)
            Using w As New StreamWriter(zip.CreateEntry("word/document.xml").Open())
                w.Write("<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body><w:p><w:r><w:t>Hello </w:t></w:r><w:r><w:t>invoice</w:t></w:r></w:p></w:body></w:document>")
            End Using
        End Using
        File.WriteAllText(strRtf, "{\rtf1\ansi{\fonttbl{\f0 Arial;}}\f0 Caf\'e9 total\par next}")
        Assert.True(Index_Filter.Parser.IsParseable(strDocx))
        Assert.False(Index_Filter.Parser.IsParseable(Path.Combine(strDir, "a.bin")))
        Assert.Equal("Hello invoice", Index_Filter.Parser.Parse(strDocx).Trim)
        Assert.Equal("Café total" & Environment.NewLine & "next", Index_Filter.Parser.Parse(strRtf))
        Directory.Delete(strDir, True)
    End Sub

    <Fact>
    Public Sub StaticListEdit_AddsAndRemovesTheValuesOfAListProperty()
        Sql("DELETE FROM PROPERTYVALUE WHERE PROPERTYID='PRB9'", "DELETE FROM PROPERTIES WHERE PROPERTYID='PRB9'",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB9', 'Region', 'Static')",
            "INSERT INTO PROPERTYVALUE (PID, PROPERTYID, PROPERTYVALUE) VALUES (1, 'PRB9', 'North')")
        Dim changes As Integer
        Dim ctl As New StaticListEditControl.ctrlStaticListEdit With {.ConString = Conn, .StaticIndexMode = StaticListEditControl.ctrlStaticListEdit.IndexMode.IndexValue, .strIndex = "PRB9"}
        AddHandler ctl.StaticValue_Changed, Sub() changes += 1
        Shown(ctl)
        Inner(Of TextEdit)(ctl).Last.Text = "South"
        Click(ctl, "Add")
        Dim lst As ListBoxControl = Inner(Of ListBoxControl)(ctl)(0)
        Assert.Equal({"North", "South"}, lst.Items.Cast(Of String).ToArray)
        lst.SelectedIndex = 0
        Click(ctl, "Remove")
        Assert.Equal("South", Scalar("SELECT LIST(PROPERTYVALUE) FROM PROPERTYVALUE WHERE PROPERTYID='PRB9'").ToString)
        Assert.Equal(2, changes)
    End Sub

    <Fact>
    Public Sub EmailTemplate_AddsATemplateThenChangesIt()
        Sql("DELETE FROM ET_EMAILTEMPLATE_MASTER WHERE NAME IN ('Reminder B', 'Reminder B2')")
        Dim closedBy As Object = Nothing
        Dim ctl As New EmailTemplates.EmailTemplate With {.ConString = Conn, .EditNewMode = EmailTemplates.EmailTemplate.Mode.AddNew, .USERID = "UR0001"}
        AddHandler ctl.FormClose, Sub(sender) closedBy = sender
        Shown(ctl)
        Dim texts = Inner(Of TextEdit)(ctl)
        texts(0).Text = "Reminder B" : texts(2).Text = "a@example.test; b@example.test" : texts(4).Text = "Due soon"
        Click(ctl, "Save")
        Assert.Equal("btnSave", CType(closedBy, SimpleButton).Name)
        Dim strId As String = Scalar("SELECT ID FROM ET_EMAILTEMPLATE_MASTER WHERE NAME='Reminder B'").ToString
        Dim edit = Shown(New EmailTemplates.EmailTemplate With {.ConString = Conn, .EditNewMode = EmailTemplates.EmailTemplate.Mode.EditNew, .emailTempid = strId})
        Assert.Equal("Due soon", Inner(Of TextEdit)(edit)(4).Text)
        Inner(Of TextEdit)(edit)(0).Text = "Reminder B2"
        Assert.True(edit.SaveTemplate())
        Assert.Equal("Reminder B2|a@example.test; b@example.test", Scalar("SELECT NAME || '|' || ""TO"" FROM ET_EMAILTEMPLATE_MASTER WHERE ID='" & strId & "'").ToString)
    End Sub

    <Fact>
    Public Sub AICapture_KeepsThePromptsOfAProfile()
        Sql("DELETE FROM AICAPTURESETTINGS WHERE PROFILEID='PFB2'", "DELETE FROM PROFILEPROPERTIES WHERE PROFILEID='PFB2'", "DELETE FROM PROPERTIES WHERE PROPERTYID IN ('PRB5','PRB6')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB5', 'Invoice no', 'Text')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB6', 'Total', 'Text')",
            "INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PFB2', 'PRB5', 1)",
            "INSERT INTO PROFILEPROPERTIES (PROFILEID, PROPERTYID, SEQUENCE) VALUES ('PFB2', 'PRB6', 2)")
        Dim ctl = Shown(New AICapture.AICapture With {.ConnectionString = Conn})
        Dim clicked As Boolean
        AddHandler ctl.AICaptureClicked, Sub() clicked = True
        Click(ctl, "AI Capture...")
        Assert.True(clicked)
        Dim dt As DataTable = ctl.LoadPrompts("PFB2")
        dt.Rows(1)("PROMPT") = "The invoice total"
        ctl.SavePrompts("PFB2", dt)
        Assert.Equal({"", "The invoice total"}, ctl.LoadPrompts("PFB2").Rows.Cast(Of DataRow).Select(Function(r) r("PROMPT").ToString).ToArray)
    End Sub

    <Fact>
    Public Sub AIServiceLog_ListsTheCallsOfTheLastDaysWithTheirTokens()
        Sql("DELETE FROM AI_TRANSACTLOG", "INSERT INTO AI_TRANSACTLOG (USERID, FILENAME, TRANSDATE, TOTALTOKENS, STATUS) VALUES ('UR0001', 'a.pdf', CURRENT_TIMESTAMP, 120, 'Done')",
            "INSERT INTO AI_TRANSACTLOG (USERID, FILENAME, TRANSDATE, TOTALTOKENS, STATUS) VALUES ('UR0001', 'b.pdf', CURRENT_TIMESTAMP, 30, 'Done')",
            "INSERT INTO AI_TRANSACTLOG (USERID, FILENAME, TRANSDATE, TOTALTOKENS, STATUS) VALUES ('UR0001', 'old.pdf', '2001-01-01 10:00:00', 999, 'Done')")
        Dim ctl = Shown(New AIServiceLog.AIServiceLog With {.ConnectionString = Conn})
        ctl.InitialiseControl()
        Assert.Equal(2, ctl.Log.Rows.Count)
        Assert.Equal("Tokens: 150", Inner(Of LabelControl)(ctl).Last.Text)
    End Sub

    <Fact>
    Public Sub CustomFields_ShowsARecordsValuesAndKeepsThoseTypedForAFile()
        Sql("DELETE FROM CUSTOMFIELDVALUES WHERE ITEMID='FLB0000021'", "DELETE FROM CUSTOMFIELDS WHERE CFID IN ('CFB1','CFB2')",
            "INSERT INTO CUSTOMFIELDS (CFID, CFNAME, DATATYPE, SEQUENCE) VALUES ('CFB1', 'Box', 'Text', 1)",
            "INSERT INTO CUSTOMFIELDS (CFID, CFNAME, DATATYPE, SEQUENCE) VALUES ('CFB2', 'Shelf', 'Text', 2)",
            "INSERT INTO CUSTOMFIELDVALUES (ITEMID, CFID, CFVALUE) VALUES ('FLB0000021', 'CFB2', 'S-4')")
        Dim ctl = Shown(New CustomFieldsControl.CustomFieldsControl)
        ctl.CF_Connection("UR0001", Conn)
        ctl.createDSFl_CF()
        ctl.GetLookupData("FLB0000021", False, False)
        Dim dt As DataTable = GridTable(ctl)
        Assert.Equal("S-4", dt.Select("CFID='CFB2'")(0)("CFVALUE"))
        dt.Select("CFID='CFB1'")(0)("CFVALUE") = "B-7"
        ctl.setFiledetailspCFdata("scan.pdf")
        ctl.ClearCFValues()
        Assert.True(IsDBNull(GridTable(ctl).Select("CFID='CFB2'")(0)("CFVALUE")))
        ctl.GetLookupData("scan.pdf", False, True)
        Assert.Equal({"B-7", "S-4"}, GridTable(ctl).Rows.Cast(Of DataRow).Select(Function(r) r("CFVALUE").ToString).ToArray)
    End Sub

    <Fact>
    Public Sub AICapturePrompt_AsksTheServiceForAProfilesValuesAndLogsTheCall()
        Sql("DELETE FROM AICAPTURESETTINGS WHERE PROFILEID='PFB3'", "DELETE FROM PROPERTIES WHERE PROPERTYID='PRB7'", "DELETE FROM AI_TRANSACTLOG",
            "DELETE FROM SERVERSETTINGS WHERE TAGNAME IN ('AIAPIURL', 'AIAPIMODEL', 'AIAPIKEY')",
            "INSERT INTO PROPERTIES (PROPERTYID, PROPERTYNAME, DATATYPE) VALUES ('PRB7', 'Invoice no', 'Text')",
            "INSERT INTO AICAPTURESETTINGS (PROFILEID, PROPERTYID, PROMPT) VALUES ('PFB3', 'PRB7', 'The invoice number')")
        Dim capture As New AICapturePrompt.AICapturePrompt(Conn, "UR0001")
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "inv" & Guid.NewGuid.ToString("N") & ".txt")
        File.WriteAllText(strFile, "Invoice INV-42 from Acme")
        Assert.Throws(Of MelranexBL.AICaptureException)(Function() capture.RunProfileIndexCapture("PFB3", "Invoices", New ArrayList From {strFile}, "UR0001"))
        ' A local service answering as an OpenAI-style chat completions address does.
        Dim port As Integer = FreePort()
        Dim asked As String = Nothing
        Using listener As New Net.HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Dim serve = Threading.Tasks.Task.Run(Sub()
                                                    Dim ctx = listener.GetContext()
                                                    asked = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                                                    Dim body = Text.Encoding.UTF8.GetBytes("{""choices"":[{""message"":{""role"":""assistant"",""content"":""{\""PRB7\"": \""INV-42\""}""}}],""usage"":{""total_tokens"":57}}")
                                                    ctx.Response.OutputStream.Write(body, 0, body.Length)
                                                    ctx.Response.Close()
                                                End Sub)
            Sql("INSERT INTO SERVERSETTINGS (TAGNAME, TAGVAL) VALUES ('AIAPIURL', 'http://127.0.0.1:" & port & "/v1')")
            Dim result = capture.RunProfileIndexCapture("PFB3", "Invoices", New ArrayList From {strFile}, "UR0001")
            serve.Wait()
            Assert.Contains("The invoice number", asked)
            Assert.Contains("INV-42 from Acme", asked)
            Assert.Equal({"PRB7", "INV-42"}, {result(strFile).Tables("VALUES").Rows(0)("PROPERTYID").ToString, result(strFile).Tables("VALUES").Rows(0)("PROPERTYVALUE").ToString})
            Assert.Equal("57", Scalar("SELECT TOTALTOKENS FROM AI_TRANSACTLOG WHERE AILID=" & CInt(result(strFile).Tables("META").Rows(0)("AILID"))).ToString)
        End Using
        Sql("DELETE FROM SERVERSETTINGS WHERE TAGNAME='AIAPIURL'")
        File.Delete(strFile)
    End Sub

    Private Shared Function FreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        FreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
    End Function

End Class
