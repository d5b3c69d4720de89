Namespace MelranexWorkflow
    ''' <summary>
    ''' What a participant did in a step (WFUSERACTIONS): the transition chosen, comments and
    ''' attached documents. Saving an action moves the instance on once the step is complete.
    ''' </summary>
    Public Class WFUserActions
        Implements IDisposable

        Public Property UserActionID As Integer
        Public Property ProcessID As Integer
        Public Property ActionBy As String = ""
        ''' <summary>The acting user's login name.</summary>
        Public Property ActionBy_Log As String = ""
        Public Property UserFullname As String = ""
        Public Property ActionDate As Date?
        Public Property TransID As String = ""
        Public Property Comments As String = ""
        ''' <summary>Attached documents, comma-separated file IDs.</summary>
        Public Property AttachDocsID As String = ""
        ''' <summary>The attached documents' names, "♠"-separated in the order of the IDs.</summary>
        Public Property AttachDocsName_Log As String = ""

        Public Sub New()
        End Sub

        Friend Sub New(ByVal r As DataRow)
            UserActionID = Int(r, "USERACTIONID")
            ProcessID = Int(r, "PROCESSID")
            ActionBy = Str(r, "ACTIONBY")
            ActionBy_Log = Str(r, "USERNAME")
            UserFullname = Str(r, "FULLNAME")
            ActionDate = DateOf(r, "ACTIONDATE")
            TransID = Str(r, "TRANSID")
            Comments = Str(r, "COMMENTS")
            AttachDocsID = Str(r, "ATTACHDOCSID")
            AttachDocsName_Log = Str(r, "ATTACHDOCSNAME")
        End Sub

        ''' <summary>True when the process can take no more actions: the instance has moved past it,
        ''' is finished or cancelled, or does not exist.</summary>
        Public Function IsActionTaken(ByVal ProcessID As Integer, ByVal InstanceID As Integer) As Boolean
            Dim dt As DataTable = BLData.Table("SELECT PROCESSID, COMPLETED, CANCELLED FROM WFINSTANCEMASTER WHERE INSTANCEID=@INSTANCEID", "@INSTANCEID", InstanceID)
            If dt.Rows.Count = 0 Then Return True
            Dim r As DataRow = dt.Rows(0)
            Return Bool(r, "COMPLETED") OrElse Bool(r, "CANCELLED") OrElse Int(r, "PROCESSID") <> ProcessID
        End Function

        ''' <summary>Hands a user's part of a process to another user: the delegate takes the
        ''' delegating user's place among the participants, or joins them when the task reached the
        ''' user through a group.</summary>
        Public Function DelegateTaskTo(ByVal ProcessID As Integer, ByVal FromUserID As String, ByVal ToUserID As String) As Boolean
            Dim strParticipants As String = Convert.ToString(BLData.Scalar("SELECT PARTICIPANTS FROM WFINSTANCEDDETAILS WHERE PROCESSID=@PROCESSID", "@PROCESSID", ProcessID))
            Dim lst As List(Of String) = strParticipants.Split(","c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToList()
            Dim idx As Integer = lst.IndexOf(FromUserID)
            If idx >= 0 Then lst(idx) = ToUserID Else lst.Add(ToUserID)
            Return BLData.Execute("UPDATE WFINSTANCEDDETAILS SET PARTICIPANTS=@PARTICIPANTS WHERE PROCESSID=@PROCESSID",
                                  "@PARTICIPANTS", String.Join(",", lst.Distinct()), "@PROCESSID", ProcessID) > 0
        End Function

        ''' <summary>
        ''' Records this action (<see cref="ProcessID"/>, <see cref="ActionBy"/>, <see cref="TransID"/>,
        ''' <see cref="Comments"/>, <see cref="AttachDocsID"/>) and moves the instance on when the step
        ''' is complete. A transition that fires on completion waits until every user named among
        ''' CurrentParticipants has acted (a group or role counts once anyone acts); the other kinds,
        ''' and AssignType Transition, complete the step at once. The instance then goes to the
        ''' transition's next step, assigned to NextParticipants (or the step's own participants), or
        ''' is finished when the transition leads nowhere.
        ''' </summary>
        Public Function SaveUserAction(ByVal AssignType As WFAssignType, ByVal InstanceID As Integer, ByVal CompletionType As WFCompletion_Cancel_Type,
                                       ByVal CurrentStepID As String, ByVal CurrentParticipants As String, ByVal NextParticipants As String) As Boolean
            Dim dtNow As Date = Date.Now
            BLData.Execute("INSERT INTO WFUSERACTIONS(PROCESSID, ACTIONBY, TRANSID, COMMENTS, ATTACHDOCSID, ATTACHDOCSNAME, ACTIONDATE) VALUES(@PROCESSID, @ACTIONBY, @TRANSID, @COMMENTS, @ATTACHDOCSID, @ATTACHDOCSNAME, @ACTIONDATE)",
                           "@PROCESSID", ProcessID, "@ACTIONBY", ActionBy, "@TRANSID", TransID, "@COMMENTS", Comments,
                           "@ATTACHDOCSID", AttachDocsID, "@ATTACHDOCSNAME", DocumentNames(AttachDocsID), "@ACTIONDATE", dtNow)

            Dim objTrans As WFStepTransitions = WFStepTransitions.Load(TransID)
            If objTrans Is Nothing Then Return True
            If AssignType = WFAssignType.Next AndAlso objTrans.TRANSOCCURSWHEN = TransOccursWhen.OnCompletion AndAlso Not AllHaveActed(CurrentParticipants) Then Return True

            BLData.Execute("UPDATE WFINSTANCEDDETAILS SET COMPLETED=1, COMPLETEDDATE=@COMPLETEDDATE, COMPLETIONTYPE=@COMPLETIONTYPE WHERE PROCESSID=@PROCESSID",
                           "@COMPLETEDDATE", dtNow, "@COMPLETIONTYPE", CInt(CompletionType), "@PROCESSID", ProcessID)
            If objTrans.MOVESTOSTEP = "" Then
                BLData.Execute("UPDATE WFINSTANCEMASTER SET COMPLETED=1, COMPLETEDDATE=@COMPLETEDDATE, INSTANCELOCK=0, INSTANCELOCKBY=NULL WHERE INSTANCEID=@INSTANCEID",
                               "@COMPLETEDDATE", dtNow, "@INSTANCEID", InstanceID)
                Return True
            End If

            Dim objNext As New WFSteps(objTrans.MOVESTOSTEP)
            Dim strParticipants As String = If(String.IsNullOrEmpty(NextParticipants), objNext.Participants, NextParticipants)
            Dim dueDate As Object = If(objNext.DUEDAYS > 0, CObj(dtNow.AddDays(objNext.DUEDAYS)), Nothing)
            BLData.Execute("INSERT INTO WFINSTANCEDDETAILS(INSTANCEID, STEPID, PREVPROCESSID, PARTICIPANTS, ASSIGNEDDATE, DUEDATE, NEXTDUEDATE) VALUES(@INSTANCEID, @STEPID, @PREVPROCESSID, @PARTICIPANTS, @ASSIGNEDDATE, @DUEDATE, @NEXTDUEDATE)",
                           "@INSTANCEID", InstanceID, "@STEPID", objTrans.MOVESTOSTEP, "@PREVPROCESSID", ProcessID, "@PARTICIPANTS", strParticipants,
                           "@ASSIGNEDDATE", dtNow, "@DUEDATE", dueDate, "@NEXTDUEDATE", dueDate)
            Dim newProcess As Integer = Convert.ToInt32(BLData.Scalar("SELECT MAX(PROCESSID) FROM WFINSTANCEDDETAILS WHERE INSTANCEID=@INSTANCEID", "@INSTANCEID", InstanceID))
            BLData.Execute("UPDATE WFINSTANCEMASTER SET PROCESSID=@PROCESSID, CURRENTSTEP=@CURRENTSTEP, INSTANCELOCK=0, INSTANCELOCKBY=NULL WHERE INSTANCEID=@INSTANCEID",
                           "@PROCESSID", newProcess, "@CURRENTSTEP", objTrans.MOVESTOSTEP, "@INSTANCEID", InstanceID)
            objNext.Dispose()
            Return True
        End Function

        Private Function AllHaveActed(ByVal CurrentParticipants As String) As Boolean
            Dim acted As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each r As DataRow In BLData.Table("SELECT ACTIONBY FROM WFUSERACTIONS WHERE PROCESSID=@PROCESSID", "@PROCESSID", ProcessID).Rows
                acted.Add(Str(r, "ACTIONBY"))
            Next
            For Each p As String In If(CurrentParticipants, "").Split(","c)
                p = p.Trim()
                If p.StartsWith("UR", StringComparison.OrdinalIgnoreCase) AndAlso Not acted.Contains(p) Then Return False
            Next
            Return True
        End Function

        ''' <summary>The names of comma-separated file IDs, "♠"-separated.</summary>
        Friend Shared Function DocumentNames(ByVal FileIDs As String) As String
            Dim names As New List(Of String)
            For Each id As String In If(FileIDs, "").Split(","c)
                If id.Trim() = "" Then Continue For
                names.Add(Convert.ToString(BLData.Scalar("SELECT FILENAME FROM CONTAINER WHERE FILEID=@FILEID", "@FILEID", id.Trim())))
            Next
            Return String.Join("♠", names)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
