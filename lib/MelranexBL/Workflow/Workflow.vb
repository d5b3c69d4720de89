Namespace MelranexWorkflow
    ''' <summary>Workflow definitions (WFMASTER) and the questions asked about them.</summary>
    Public Class Workflow
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Sub New(ByVal WFID As Integer)
        End Sub

        ''' <summary>The workflows a document of this profile can be started on: WFID and WFNAME, both
        ''' text so a caller can put a blank row first.</summary>
        Public Function GetAvailableWorkflow(ByVal ProfileID As String, ByVal UserID As String) As DataTable
            Dim dt As New DataTable("WORKFLOW")
            dt.Columns.Add("WFID", GetType(String))
            dt.Columns.Add("WFNAME", GetType(String))
            For Each r As DataRow In BLData.Table("SELECT WFID, WFNAME, AVAILABLEPROFILES FROM WFMASTER ORDER BY WFNAME").Rows
                If Str(r, "AVAILABLEPROFILES").Split(","c).Any(Function(p) p.Trim() <> "" AndAlso String.Equals(p.Trim(), ProfileID, StringComparison.OrdinalIgnoreCase)) Then
                    dt.Rows.Add(Str(r, "WFID"), Str(r, "WFNAME"))
                End If
            Next
            Return dt
        End Function

        ''' <summary>Every workflow (WFID, WFNAME).</summary>
        Public Function GetWorkflowData(ByVal Format As DataFillFormat) As DataTable
            Return BLData.Table("SELECT WFID, WFNAME FROM WFMASTER ORDER BY WFNAME")
        End Function

        ''' <summary>The runs a document took part in, newest first: INSTANCEID and WFINSTANCE, the
        ''' workflow's name with the start date, e.g. "Approval [Jan  5 2024 10:30AM]".</summary>
        Public Function GetWorkflowByFileID(ByVal FileID As String) As DataTable
            Dim dt As New DataTable("WORKFLOW")
            dt.Columns.Add("WFINSTANCE", GetType(String))
            dt.Columns.Add("INSTANCEID", GetType(Integer))
            For Each r As DataRow In BLData.Table("SELECT INSTANCEID, WFNAME, INITIATEDATE, DOCIDS FROM WFINSTANCEMASTER_LOG ORDER BY INITIATEDATE DESC").Rows
                If Str(r, "DOCIDS").Split(","c).Any(Function(d) String.Equals(d.Trim(), FileID, StringComparison.OrdinalIgnoreCase)) Then
                    Dim d As Date? = DateOf(r, "INITIATEDATE")
                    dt.Rows.Add(Str(r, "WFNAME") & " [" & If(d.HasValue, d.Value.ToString("MMM d yyyy h:mmtt", Globalization.CultureInfo.InvariantCulture), "") & "]", Int(r, "INSTANCEID"))
                End If
            Next
            Return dt
        End Function

        ''' <summary>
        ''' A document was signed digitally: in each open instance that runs on it, a transition of
        ''' the current step that asks for a digital signature is taken as the signer's action.
        ''' </summary>
        Public Sub ActionWhenDocumentDigitallySigned(ByVal DocID As String, ByVal UserID As String)
            For Each r As DataRow In BLData.Table("SELECT INSTANCEID, PROCESSID, CURRENTSTEP, DOCIDS FROM WFINSTANCEMASTER WHERE COMPLETED=0 AND CANCELLED=0").Rows
                If Not Str(r, "DOCIDS").Split(","c).Any(Function(d) String.Equals(d.Trim(), DocID, StringComparison.OrdinalIgnoreCase)) Then Continue For
                Dim objStep As New WFSteps(Str(r, "CURRENTSTEP"))
                Dim objTrans As WFStepTransitions = objStep.STEPTRANSITIONS.Find(Function(t) t.DIGITALLYSIGN)
                If objTrans IsNot Nothing Then
                    Dim participants As String = Convert.ToString(BLData.Scalar("SELECT PARTICIPANTS FROM WFINSTANCEDDETAILS WHERE PROCESSID=@PROCESSID", "@PROCESSID", Int(r, "PROCESSID")))
                    Dim objAction As New WFUserActions With {.ProcessID = Int(r, "PROCESSID"), .ActionBy = UserID, .TransID = objTrans.TRANSID}
                    objAction.SaveUserAction(WFAssignType.Next, Int(r, "INSTANCEID"), WFCompletion_Cancel_Type.PartCompletion, objStep.STEPNAME, participants, "")
                End If
                objStep.Dispose()
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
