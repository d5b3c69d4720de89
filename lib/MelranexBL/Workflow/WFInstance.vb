Namespace MelranexWorkflow
    ''' <summary>
    ''' A running workflow (WFINSTANCEMASTER). Each pass through a step is a process
    ''' (WFINSTANCEDDETAILS); PROCESSID and CURRENTSTEP name the one the instance is at now. The
    ''' names shown to users (workflow, documents, initiator) come from WFINSTANCEMASTER_LOG,
    ''' which keeps them even when the workflow or the files are later renamed or removed.
    ''' </summary>
    Public Class WFInstance
        Implements IDisposable

        Public Property InstanceID As Integer
        Public Property WFID As Integer
        Public Property ProcessID As Integer
        Public Property CurrentStep As String = ""
        Public Property CurrentStepName As String = ""
        ''' <summary>The documents the workflow runs on, comma-separated file IDs.</summary>
        Public Property DocIDs As String = ""
        ''' <summary>The documents' names, separated by "♠" in the order of <see cref="DocIDs"/>.</summary>
        Public Property DocNames_Log As String = ""
        Public Property WFname_Log As String = ""
        Public Property InitiatedBy_Log As String = ""
        Public Property InitiateDate As Date?
        Public Property Comments As String = ""
        Public Property TriggerType As WFTriggerType
        Public Property InstanceDetails As New List(Of WFinstanceDetails)
        Public Property CancellationType As WFCompletion_Cancel_Type
        Public Property CancelledBy As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal InstanceID As Integer)
            Me.InstanceID = InstanceID
            Dim dt As DataTable = BLData.Table("SELECT WFIM.*, WFS.STEPNAME FROM WFINSTANCEMASTER WFIM LEFT JOIN WFSTEPS WFS ON WFS.STEPID=WFIM.CURRENTSTEP WHERE WFIM.INSTANCEID=@INSTANCEID", "@INSTANCEID", InstanceID)
            If dt.Rows.Count = 0 Then Return
            Dim r As DataRow = dt.Rows(0)
            WFID = Int(r, "WFID")
            ProcessID = Int(r, "PROCESSID")
            CurrentStep = Str(r, "CURRENTSTEP")
            CurrentStepName = Str(r, "STEPNAME")
            DocIDs = Str(r, "DOCIDS")
            InitiateDate = DateOf(r, "INITIATEDATE")
            Comments = Str(r, "COMMENTS")
            TriggerType = CType(Int(r, "TRIGGERTYPE"), WFTriggerType)
            Dim log As DataTable = BLData.Table("SELECT WFNAME, DOCNAMES, INITIATEDBY FROM WFINSTANCEMASTER_LOG WHERE INSTANCEID=@INSTANCEID", "@INSTANCEID", InstanceID)
            If log.Rows.Count > 0 Then
                WFname_Log = Str(log.Rows(0), "WFNAME")
                DocNames_Log = Str(log.Rows(0), "DOCNAMES")
                InitiatedBy_Log = Str(log.Rows(0), "INITIATEDBY")
            End If
            For Each d As DataRow In BLData.Table("SELECT * FROM WFINSTANCEDDETAILS WHERE INSTANCEID=@INSTANCEID ORDER BY PROCESSID", "@INSTANCEID", InstanceID).Rows
                InstanceDetails.Add(New WFinstanceDetails(d))
            Next
        End Sub

        ''' <summary>Cancels the instance (<see cref="InstanceID"/>) for <see cref="CancelledBy"/>,
        ''' with <see cref="CancellationType"/> and <see cref="Comments"/> as the reason.</summary>
        Public Sub CancelledWorkflow()
            BLData.Execute("UPDATE WFINSTANCEMASTER SET CANCELLED=1, CANCELLEDBY=@CANCELLEDBY, CANCELLATIONTYPE=@CANCELLATIONTYPE, CANCELCOMMENTS=@CANCELCOMMENTS, CANCELLEDDATE=@CANCELLEDDATE, INSTANCELOCK=0, INSTANCELOCKBY=NULL WHERE INSTANCEID=@INSTANCEID",
                           "@CANCELLEDBY", CancelledBy, "@CANCELLATIONTYPE", CInt(CancellationType), "@CANCELCOMMENTS", Comments, "@CANCELLEDDATE", Date.Now, "@INSTANCEID", InstanceID)
        End Sub

        ''' <summary>The name of the workflow an instance runs ("" when there is none).</summary>
        Public Function GetWorkflowNameByInstace(ByVal InstanceID As Object) As String
            If InstanceID Is Nothing OrElse IsDBNull(InstanceID) OrElse Not IsNumeric(InstanceID) Then Return ""
            Dim name As Object = BLData.Scalar("SELECT W.WFNAME FROM WFINSTANCEMASTER I JOIN WFMASTER W ON W.WFID=I.WFID WHERE I.INSTANCEID=@INSTANCEID", "@INSTANCEID", CInt(InstanceID))
            Return If(name Is Nothing OrElse IsDBNull(name), "", CStr(name))
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            InstanceDetails.Clear()
        End Sub
    End Class

    ''' <summary>One pass of an instance through a step (WFINSTANCEDDETAILS) and the actions the
    ''' participants took in it.</summary>
    Public Class WFinstanceDetails
        Implements IDisposable

        Public Property ProcessID As Integer
        Public Property InstanceID As Integer
        ''' <summary>The process this one came from; 0 for the first step.</summary>
        Public Property PrevProcessID As Integer
        ''' <summary>Who the step was assigned to, comma-separated prefixed IDs.</summary>
        Public Property NextParticipant As String = ""
        Public Property DueDate As Date?
        Public Property UserActions As New List(Of WFUserActions)

        Public Sub New()
        End Sub

        Friend Sub New(ByVal r As DataRow)
            ProcessID = Int(r, "PROCESSID")
            InstanceID = Int(r, "INSTANCEID")
            PrevProcessID = Int(r, "PREVPROCESSID")
            NextParticipant = Str(r, "PARTICIPANTS")
            DueDate = DateOf(r, "DUEDATE")
            For Each a As DataRow In BLData.Table("SELECT A.*, U.USERNAME, U.FULLNAME FROM WFUSERACTIONS A LEFT JOIN USERMASTER U ON U.USERID=A.ACTIONBY WHERE A.PROCESSID=@PROCESSID ORDER BY A.USERACTIONID", "@PROCESSID", ProcessID).Rows
                UserActions.Add(New WFUserActions(a))
            Next
        End Sub

        ''' <summary>Replaces who a process is assigned to.</summary>
        Public Sub UpdateCurrentParticipants(ByVal ProcessID As Integer, ByVal ParticipantIDs As String, ByVal ParticipantNames As String)
            BLData.Execute("UPDATE WFINSTANCEDDETAILS SET PARTICIPANTS=@PARTICIPANTS, PARTICIPANTNAMES=@PARTICIPANTNAMES WHERE PROCESSID=@PROCESSID",
                           "@PARTICIPANTS", ParticipantIDs, "@PARTICIPANTNAMES", ParticipantNames, "@PROCESSID", ProcessID)
        End Sub

        ''' <summary>Moves a process's due date; the next overdue alert counts from it.</summary>
        Public Sub UpdateDueDate(ByVal ProcessID As Integer, ByVal DueDate As Date)
            BLData.Execute("UPDATE WFINSTANCEDDETAILS SET DUEDATE=@DUEDATE, NEXTDUEDATE=@NEXTDUEDATE, OVERDUESENT=0, REMINDERSENT=0 WHERE PROCESSID=@PROCESSID",
                           "@DUEDATE", DueDate, "@NEXTDUEDATE", DueDate, "@PROCESSID", ProcessID)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            UserActions.Clear()
        End Sub
    End Class
End Namespace
