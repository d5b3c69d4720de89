Namespace MelranexWorkflow
    ''' <summary>
    ''' A user's workflow alert options (WFUSEROPTIONS): the events he is alerted to, how (e-mail,
    ''' notification) and how often, the reminder before a step falls due, and the delegation of
    ''' his steps. A user without a row has the table's defaults.
    ''' </summary>
    Public Class WFUserOptions
        Public Property UserID As String = ""
        Public Property NewTaskToMe As Boolean = True
        Public Property TaskOverdueToMe As Boolean = True
        Public Property WFAssignedToMeCancelled As Boolean = True
        Public Property WFInitiatedCompleted As Boolean = True
        Public Property WFInitiatedAllEvents As Boolean
        Public Property WFManageCompleted As Boolean
        Public Property WFManageAllEvents As Boolean
        Public Property UseEmailAlert As Boolean = True
        Public Property UseNotification As Boolean = True
        ''' <summary>0 (Immediate) or the schedule, 1-based as the frequency list shows it.</summary>
        Public Property FrequencyType As Integer
        Public Property FrequencyDay As Integer
        Public Property FrequencyTime As String = ""
        Public Property EnableReminder As Boolean
        Public Property RemindBefore As Integer = 1
        Public Property ReminderTime As String = ""
        Public Property DelegatedTo As String = ""
        ''' <summary>The delegation's dates as text (Nothing when none).</summary>
        Public Property DlgFromDate As String
        Public Property DlgToDate As String

        Public Sub New(ByVal strUserID As String)
            UserID = strUserID
            Dim dt As DataTable = BLData.Table("SELECT * FROM WFUSEROPTIONS WHERE USERID=@USERID", "@USERID", strUserID)
            If dt.Rows.Count = 0 Then Exit Sub
            Dim r As DataRow = dt.Rows(0)
            NewTaskToMe = Bool(r, "NEWTASKTOME")
            TaskOverdueToMe = Bool(r, "TASKOVERDUETOME")
            WFAssignedToMeCancelled = Bool(r, "WFASSIGNEDTOMECANCELLED")
            WFInitiatedCompleted = Bool(r, "WFINITIATEDCOMPLETED")
            WFInitiatedAllEvents = Bool(r, "WFINITIATEDALLEVENTS")
            WFManageCompleted = Bool(r, "WFMANAGECOMPLETED")
            WFManageAllEvents = Bool(r, "WFMANAGEALLEVENTS")
            UseEmailAlert = Bool(r, "USEEMAILALERT")
            UseNotification = Bool(r, "USENOTIFICATION")
            FrequencyType = Int(r, "FREQUENCYTYPE")
            FrequencyDay = Int(r, "FREQUENCYDAY")
            FrequencyTime = Str(r, "FREQUENCYTIME")
            EnableReminder = Bool(r, "ENABLEREMINDER")
            RemindBefore = Int(r, "REMINDBEFORE")
            ReminderTime = Str(r, "REMINDERTIME")
            DelegatedTo = Str(r, "DELEGATEDTO")
            Dim d As Date? = DateOf(r, "DLGFROMDATE")
            DlgFromDate = If(d.HasValue, d.Value.ToShortDateString(), Nothing)
            d = DateOf(r, "DLGTODATE")
            DlgToDate = If(d.HasValue, d.Value.ToShortDateString(), Nothing)
        End Sub

        ''' <summary>Stores the options.</summary>
        Public Sub Save()
            Dim fromDate As Object = Nothing, toDate As Object = Nothing
            Dim d As Date
            If Date.TryParse(DlgFromDate, d) Then fromDate = d
            If Date.TryParse(DlgToDate, d) Then toDate = d
            BLData.Execute("DELETE FROM WFUSEROPTIONS WHERE USERID=@USERID", "@USERID", UserID)
            BLData.Execute("INSERT INTO WFUSEROPTIONS (USERID, NEWTASKTOME, TASKOVERDUETOME, WFASSIGNEDTOMECANCELLED, WFINITIATEDCOMPLETED, WFINITIATEDALLEVENTS, " &
                           "WFMANAGECOMPLETED, WFMANAGEALLEVENTS, USEEMAILALERT, USENOTIFICATION, FREQUENCYTYPE, FREQUENCYDAY, FREQUENCYTIME, ENABLEREMINDER, " &
                           "REMINDBEFORE, REMINDERTIME, DELEGATEDTO, DLGFROMDATE, DLGTODATE) VALUES (@USERID, @A, @B, @C, @D, @E, @F, @G, @H, @I, @FT, @FD, @FTIME, " &
                           "@ER, @RB, @RT, @DLG, @DF, @DT)",
                           "@USERID", UserID, "@A", NewTaskToMe, "@B", TaskOverdueToMe, "@C", WFAssignedToMeCancelled, "@D", WFInitiatedCompleted,
                           "@E", WFInitiatedAllEvents, "@F", WFManageCompleted, "@G", WFManageAllEvents, "@H", UseEmailAlert, "@I", UseNotification,
                           "@FT", FrequencyType, "@FD", FrequencyDay, "@FTIME", FrequencyTime, "@ER", EnableReminder, "@RB", RemindBefore,
                           "@RT", ReminderTime, "@DLG", If(String.IsNullOrEmpty(DelegatedTo), Nothing, DelegatedTo), "@DF", fromDate, "@DT", toDate)
        End Sub
    End Class
End Namespace
