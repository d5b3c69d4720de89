Imports MelranexBL
Imports MelranexBL.MelranexUserSettings
Imports MelranexBL.MelranexWorkflow

' Runs against the test database DVSBTEST that db/setup.sh creates (DB_NAME and DB_PASSWORD
' override the database and password), through the connection string the client hands the layer.
Public Class MelranexBLTests
    Shared ReadOnly Pwd As String = If(Environment.GetEnvironmentVariable("DB_PASSWORD"), "masterkey")
    Shared ReadOnly Db As String = If(Environment.GetEnvironmentVariable("DB_NAME"), "DVSBTEST")

    Public Sub New()
        mainmodule.ConnectionString = "Data Source=localhost;Initial Catalog=" & Db & ";User ID=DVSBSA;password =" & Pwd
    End Sub

    Private Shared Sub Sql(ByVal text As String)
        Dim objDB As New DBOperation.clsSQLDBOperation(mainmodule.ConnectionString)
        objDB.cmdExecuteNonQuery(text)
        objDB.Dispose()
    End Sub

    Private Shared Sub NewUser(ByVal id As String)
        Sql("DELETE FROM USERMASTER WHERE USERID='" & id & "'")
        Sql("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME) VALUES ('" & id & "', 'u" & id & "', 'User " & id & "')")
    End Sub

    <Fact>
    Public Sub UserSettingIsWrittenAndReadBack()
        NewUser("UR0091")
        Dim objUserDefaults As New UserSettings("UR0091", UserSettings.UseAt.BL)
        objUserDefaults.SetTagCodeValue(UserSettings.UserProperty.CHECKOUTPATH, "C:\Checkout\")
        objUserDefaults.SetTagCodeValue(140, "800,600")
        Dim reread As New UserSettings("UR0091", UserSettings.UseAt.BL)
        Assert.Equal("C:\Checkout\", reread.GetTagCodeValue(UserSettings.UserProperty.CHECKOUTPATH, Nothing))
        Assert.Equal("800,600", reread.GetTagCodeValue("UR0091", 140, Nothing))
        ' UP_DefaultCheckOutdir names the same setting; a tag never set gives the default passed.
        Assert.Equal("C:\Checkout\", reread.GetTagCodeValue(UserSettings.UserProperty.UP_DefaultCheckOutdir))
        Assert.Equal("Y", reread.GetTagCodeValue("13", "Y"))
    End Sub

    <Fact>
    Public Sub NewUserStartsFromTheInstallDefaults()
        NewUser("UR0092")
        Dim fav As Hashtable = New UserSettings("UR0092", UserSettings.UseAt.BL).GetTagCodeValue(UserSettings.UserProperty.SYS_FAV_ITEMS, Nothing)
        Assert.Equal(True, fav("Documents"))
        Assert.Equal(4, fav.Count)
    End Sub

    ' A two-step workflow on file FL00000091: "Review" (ST91A, first completion or everyone)
    ' leads to "Approve" (ST91B), whose "Done" ends the run. The instance is started as a trigger
    ' starts it: the run row and its first pass, assigned to UR0091 and UR0092.
    Private Shared Sub StartWorkflow(ByVal reviewWhen As TransOccursWhen)
        For Each t As String In {"WFUSERACTIONS WHERE PROCESSID IN (SELECT PROCESSID FROM WFINSTANCEDDETAILS WHERE INSTANCEID=91)", "WFINSTANCEDDETAILS WHERE INSTANCEID=91",
                                  "WFINSTANCEMASTER WHERE INSTANCEID=91", "WFSTEPTRANSITIONS WHERE STEPID LIKE 'ST91%'", "WFSTEPS WHERE WFID=91", "WFMASTER WHERE WFID=91"}
            Sql("DELETE FROM " & t)
        Next
        Sql("INSERT INTO WFMASTER (WFID, WFNAME, AVAILABLEPROFILES) VALUES (91, 'Approval', 'PR00000001')")
        Sql("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST91A', 91, 'Review', 'UR0091,UR0092', 0)")
        Sql("INSERT INTO WFSTEPS (STEPID, WFID, STEPNAME, PARTICIPANTS, DUEDAYS) VALUES ('ST91B', 91, 'Approve', 'UR0001', 2)")
        Sql("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN) VALUES ('TR91A', 'ST91A', 'Reviewed', 'ST91B', " & CInt(reviewWhen) & ")")
        Sql("INSERT INTO WFSTEPTRANSITIONS (TRANSID, STEPID, ACTIONNAME, MOVESTOSTEP, TRANSOCCURSWHEN) VALUES ('TR91B', 'ST91B', 'Done', '', 1)")
        Sql("INSERT INTO WFINSTANCEDDETAILS (INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE) VALUES (91, 'ST91A', 0, 'UR0091,UR0092', CURRENT_TIMESTAMP)")
        Sql("INSERT INTO WFINSTANCEMASTER (INSTANCEID, WFID, CURRENTSTEP, DOCIDS, INITIATEDBY, INITIATEDATE, PROCESSID) " &
            "SELECT 91, 91, 'ST91A', 'FL00000091', 'UR0001', CURRENT_TIMESTAMP, MAX(PROCESSID) FROM WFINSTANCEDDETAILS WHERE INSTANCEID=91")
    End Sub

    Private Shared Function Act(ByVal inst As WFInstance, ByVal userID As String, ByVal transID As String) As Boolean
        Dim wfAct As New WFUserActions With {.ProcessID = inst.ProcessID, .ActionBy = userID, .TransID = transID, .Comments = "ok", .AttachDocsID = ""}
        Return wfAct.SaveUserAction(WFAssignType.Next, inst.InstanceID, WFCompletion_Cancel_Type.PartCompletion, inst.CurrentStep,
                                    inst.InstanceDetails.Find(Function(m) m.ProcessID = inst.ProcessID).NextParticipant, "")
    End Function

    <Fact>
    Public Sub WorkflowInstanceMovesToTheNextStep()
        StartWorkflow(TransOccursWhen.OnFirstCompletion)
        Dim inst As New WFInstance(91)
        Assert.Equal("ST91A", inst.CurrentStep)
        Dim firstProcess As Integer = inst.ProcessID
        Assert.True(Act(inst, "UR0091", "TR91A"))

        inst = New WFInstance(91)
        Assert.Equal("ST91B", inst.CurrentStep)
        Assert.Equal("Approve", inst.CurrentStepName)
        Dim current As WFinstanceDetails = inst.InstanceDetails.Find(Function(m) m.ProcessID = inst.ProcessID)
        Assert.Equal(firstProcess, current.PrevProcessID)
        Assert.Equal("UR0001", current.NextParticipant)
        Assert.Equal(Date.Today.AddDays(2), current.DueDate.Value.Date)
        Assert.Equal("UR0091", inst.InstanceDetails.Find(Function(m) m.ProcessID = firstProcess).UserActions.Single().ActionBy)
        Assert.True(New WFUserActions().IsActionTaken(firstProcess, 91))
    End Sub

    <Fact>
    Public Sub StepOnCompletionWaitsForEveryParticipantAndTheLastStepEndsTheRun()
        StartWorkflow(TransOccursWhen.OnCompletion)
        Act(New WFInstance(91), "UR0091", "TR91A")
        Assert.Equal("ST91A", New WFInstance(91).CurrentStep)
        Act(New WFInstance(91), "UR0092", "TR91A")
        Dim inst As New WFInstance(91)
        Assert.Equal("ST91B", inst.CurrentStep)
        Act(inst, "UR0001", "TR91B")
        Assert.True(New WFUserActions().IsActionTaken(inst.ProcessID, 91))
        Dim objDB As New DBOperation.clsSQLDBOperation(mainmodule.ConnectionString)
        Assert.Equal(True, objDB.cmdExecuteScalar("SELECT COMPLETED FROM WFINSTANCEMASTER WHERE INSTANCEID=91"))
        objDB.Dispose()
    End Sub

    Private Shared Sub NewSignRequest()
        For Each t As String In {"SIGNREQUEST_HISTORY", "SIGNREQUEST_FILEINFO", "SIGNREQHISTORY_FILEINFO", "SIGNREQHISTORY_EVENTLOG"}
            Sql("DELETE FROM " & t & " WHERE TOKENID='TK91'")
        Next
        Sql("INSERT INTO SIGNREQUEST_HISTORY (TOKENID, USERID, USERNAME, CREATEDDATE, STATUS, REQPSWD, EXPIRY) VALUES ('TK91', 'UR0001', 'admin', CURRENT_TIMESTAMP, '1', 0, 0)")
        Sql("INSERT INTO SIGNREQUEST_FILEINFO (TOKENID, FILEID) VALUES ('TK91', 'FL00000091')")
        Sql("INSERT INTO SIGNREQHISTORY_FILEINFO (TOKENID, FILEID, FILENAMEPATH) VALUES ('TK91', 'FL00000091', 'Cabinet\Contracts\lease.pdf')")
    End Sub

    <Fact>
    Public Sub SignRequestExpiryIsChanged()
        NewSignRequest()
        Dim tmpsign As New SignRequestMaster With {.TokenID = "TK91", .Expiry = True, .ExpiryDate = New Date(2031, 5, 1, 23, 59, 59), .ReqPswd = True, .Password = "s3cret"}
        tmpsign.UpdatePass_Expiry("TK91")

        Dim objsignreq As New SignRequestMaster
        Assert.True(objsignreq.GetAllDetailsSignRequest("TK91", 0))
        Assert.True(objsignreq.Expiry)
        Assert.Equal(New Date(2031, 5, 1, 23, 59, 59), objsignreq.ExpiryDate.Value)
        Assert.Equal("s3cret", objsignreq.Password)
        Assert.Equal("lease.pdf", objsignreq.SignFileInfo.Single().FileName)
        Assert.False(New SignRequestMaster().GetAllDetailsSignRequest("TK00", 0))
    End Sub

    <Fact>
    Public Sub CancelledSignRequestLeavesItsFilesFree()
        NewSignRequest()
        Call New SignRequestMaster().CancelRequest("TK91", "UR0001")
        Dim objsignreq As New SignRequestMaster
        objsignreq.GetAllDetailsSignRequest("TK91", 0)
        Assert.Equal("3", objsignreq.STATUS)
        Assert.Equal("Cancelled", objsignreq.SignReqHistoryEventlog.Single().Activity)
        Dim objDB As New DBOperation.clsSQLDBOperation(mainmodule.ConnectionString)
        Assert.Equal("-1", CStr(objDB.cmdExecuteScalar("SELECT TOKENID FROM SIGNREQUEST_FILEINFO WHERE FILEID='FL00000091'")))
        objDB.Dispose()
    End Sub
End Class
