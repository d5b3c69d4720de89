Namespace MelranexWorkflow
    ''' <summary>A step of a workflow definition (WFSTEPS) with its transitions.</summary>
    Public Class WFSteps
        Implements IDisposable

        Public Property STEPNAME As String = ""
        Public Property STEPINSTRUCTIONS As String = ""
        ''' <summary>Reference documents of the step, comma-separated file IDs.</summary>
        Public Property REFDOCIDS As String = ""
        ''' <summary>The step's participants, comma-separated prefixed IDs (UR user, GR group, ...).</summary>
        Public Property Participants As String = ""
        Public Property PREVENTDELEGATE As Boolean
        Public Property ALLOWEDITPARTICIPANTS As Boolean
        ''' <summary>Days from assignment to the due date; 0 means no due date.</summary>
        Friend Property DUEDAYS As Integer
        Public Property STEPTRANSITIONS As New List(Of WFStepTransitions)

        Public Sub New(ByVal StepID As String)
            Dim dt As DataTable = BLData.Table("SELECT * FROM WFSTEPS WHERE STEPID=@STEPID", "@STEPID", StepID)
            If dt.Rows.Count = 0 Then Return
            Dim r As DataRow = dt.Rows(0)
            STEPNAME = Str(r, "STEPNAME")
            STEPINSTRUCTIONS = Str(r, "STEPINSTRUCTIONS")
            REFDOCIDS = Str(r, "REFDOCIDS")
            Participants = Str(r, "PARTICIPANTS")
            PREVENTDELEGATE = Bool(r, "PREVENTDELEGATE")
            ALLOWEDITPARTICIPANTS = Bool(r, "ALLOWEDITPARTICIPANTS")
            DUEDAYS = Int(r, "DUEDAYS")
            For Each t As DataRow In BLData.Table("SELECT * FROM WFSTEPTRANSITIONS WHERE STEPID=@STEPID ORDER BY ORDERNO", "@STEPID", StepID).Rows
                STEPTRANSITIONS.Add(New WFStepTransitions(t))
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            STEPTRANSITIONS.Clear()
        End Sub
    End Class

    ''' <summary>A way out of a step (WFSTEPTRANSITIONS): the action the user picks and the step it
    ''' moves to ("" ends the workflow).</summary>
    Public Class WFStepTransitions
        Public Property TRANSID As String = ""
        Public Property ACTIONNAME As String = ""
        Public Property MOVESTOSTEP As String = ""
        Public Property ORDERNO As Integer
        Public Property TRANSOCCURSWHEN As TransOccursWhen
        Public Property DIGITALLYSIGN As Boolean
        Public Property REQPASSWORD As Boolean
        Public Property PREVENTATTACHDOC As Boolean
        Public Property ASSIGNTOPREVPARTICIPANT As Boolean
        Public Property SIGNATUREVISIBILITY As Boolean
        Public Property SIGNATURELOCATION As Integer

        Friend Sub New(ByVal r As DataRow)
            TRANSID = Str(r, "TRANSID")
            ACTIONNAME = Str(r, "ACTIONNAME")
            MOVESTOSTEP = Str(r, "MOVESTOSTEP")
            ORDERNO = Int(r, "ORDERNO")
            TRANSOCCURSWHEN = CType(Int(r, "TRANSOCCURSWHEN"), TransOccursWhen)
            DIGITALLYSIGN = Bool(r, "DIGITALLYSIGN")
            REQPASSWORD = Bool(r, "REQPASSWORD")
            PREVENTATTACHDOC = Bool(r, "PREVENTATTACHDOC")
            ASSIGNTOPREVPARTICIPANT = Bool(r, "ASSIGNTOPREVPARTICIPANT")
            SIGNATUREVISIBILITY = Bool(r, "SIGNATUREVISIBILITY")
            SIGNATURELOCATION = Int(r, "SIGNATURELOCATION")
        End Sub

        ''' <summary>The transition with this ID, or Nothing.</summary>
        Friend Shared Function Load(ByVal TransID As String) As WFStepTransitions
            Dim dt As DataTable = BLData.Table("SELECT * FROM WFSTEPTRANSITIONS WHERE TRANSID=@TRANSID", "@TRANSID", TransID)
            If dt.Rows.Count = 0 Then Return Nothing
            Return New WFStepTransitions(dt.Rows(0))
        End Function
    End Class
End Namespace
