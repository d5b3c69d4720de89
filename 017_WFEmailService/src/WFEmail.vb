' Runs a periodic workflow maintenance pass against the database. It applies automatic transitions
' or cancellations to steps left without action, emails step-configured overdue notices and
' pre-due reminders, and sends per-user overdue and before-due alerts. It then builds and queues
' per-user activity digest emails. tmrAutoWFAction_TimerCallBack drives everything: it opens the
' objDBEmail connection that the private helpers then share, so those helpers depend on it having
' run first. Handled rows are marked through flag columns (OVERDUESENT, REMINDERSENT,
' USEROPTIONOVERDUESENT, USEROPTIONREMINDERSENT) or removed from WFACTIVITY, so later ticks do not
' select them again. Digest rows parked in WFACTIVITY become HTML through
' CreateWFActivityEmailAlertBody, which passes each row value through HtmlText.
Imports MsgReader
Imports DVCommon
Imports DVCommon.ModMain
Imports DVCommon.SMTPSettings
Imports MelranexBL
Imports MelranexBL.MelranexWorkflow
Imports MelranexBL.Melranex
Imports DVSendEmail.clsSendEmail
''' <summary>
''' Implements IDisposable so that the connection wrapper held in objDBEmail is released through
''' Dispose.
''' </summary>
Public Class WFEmail
    Implements IDisposable
#Region "Global Variables"
    ''' <summary>
    ''' Connection wrapper created anew at the start of each timer callback and read by every
    ''' private helper. The callback itself never closes it; Dispose is where it is released.
    ''' </summary>
    Dim objDBEmail As DBOperation.clsSQLDBOperation
#End Region
#Region "Workflow Functions"
    ''' <summary>
    ''' Runs three step-level passes in a fixed order (automatic transition or cancel, overdue
    ''' notices, pre-due reminders), then the three per-user helpers. Everything sits in one Try, so
    ''' an exception in any pass is logged and skips every later pass and helper call for this tick.
    ''' </summary>
    Public Sub tmrAutoWFAction_TimerCallBack()
        ' Positional parameter lists for stored procedure calls, reused across rows: entry n of
        ' the names list, the values list and the types list all describe the same parameter.
        Dim arrFieldNames As New ArrayList
        Dim arrFieldValues As New ArrayList
        Dim arrDataTypes As New ArrayList
        Try
            objDBEmail = New DBOperation.clsSQLDBOperation(connectionString)
            objDBEmail.OpenConnection()
            ' If the connection does not open, the callback returns without logging and without
            ' running any pass or helper.
            If objDBEmail.blnConOpen = False Then
                Return
            End If
            Dim dtAutoAction As DataTable
            ' Picks open step rows (instance neither completed nor cancelled) whose step has
            ' ENABLEAUTOTRANSITION 1 and AUTOTRANSFLG 0. A row qualifies once DBO.ADDDUEDAYS,
            ' given the due date, AUTOTRANSDAYS, NOACTIONDUETIME and '+', returns a time at or
            ' before GETDATE().
            dtAutoAction = objDBEmail.cmdDataTable("SELECT WFS.AUTOTRANSMODE,WFS.AUTOTRANSTO, WFID.PROCESSID,WFID.INSTANCEID,WFID.STEPID," &
                        "WFS.PARTICIPANTS,WFS.AUTOTRANSDAYS,WFS.NOACTIONDUETIME " &
                        "FROM WFINSTANCEDDETAILS WFID INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID " &
                        "INNER JOIN WFINSTANCEMASTER WFIM ON WFIM.PROCESSID=WFID.PROCESSID " &
                        "WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1)  AND WFS.AUTOTRANSFLG=0 AND WFS.ENABLEAUTOTRANSITION=1" &
                        " AND DBO.ADDDUEDAYS(WFID.DUEDATE,WFS.AUTOTRANSDAYS,WFS.NOACTIONDUETIME,'+') <= GETDATE()")

            For j As Integer = 0 To dtAutoAction.Rows.Count - 1
                ' AUTOTRANSMODE 0 moves the step along the configured AUTOTRANSTO transition; any
                ' other value cancels the whole workflow instance instead.
                If dtAutoAction.Rows(j).Item("AUTOTRANSMODE") = 0 Then
                    Dim objWFAction As New WFUserActions
                    objWFAction.ProcessID = dtAutoAction.Rows(j).Item("PROCESSID")
                    ' Both automatic transitions and automatic cancellations are recorded under
                    ' the fixed user id UR0000.
                    objWFAction.ActionBy = "UR0000"
                    objWFAction.TransID = dtAutoAction.Rows(j).Item("AUTOTRANSTO").ToString
                    ' Worked example: with AUTOTRANSDAYS 2 and NOACTIONDUETIME reading as 04:00,
                    ' the text placed into the StepNoAction resource is "2 + 04:00 HH:mm".
                    objWFAction.Comments = String.Format(My.Resources.StepNoAction, dtAutoAction.Rows(j).Item("AUTOTRANSDAYS").ToString + " + " + dtAutoAction.Rows(j).Item("NOACTIONDUETIME").ToString + " HH:mm")
                    objWFAction.AttachDocsID = Nothing
                    ' assignedto holds the PARTICIPANTS of the step that the AUTOTRANSTO
                    ' transition moves to. The transition id has its single quotes doubled before
                    ' it is embedded in the SQL.
                    Dim assignedto As String = objDBEmail.cmdExecuteScalar("SELECT PARTICIPANTS FROM WFSTEPS WHERE STEPID IN(SELECT MOVESTOSTEP FROM  WFSTEPTRANSITIONS WHERE TRANSID='" + dtAutoAction.Rows(j).Item("AUTOTRANSTO").ToString.Replace("'", "''") + "')")
                    ' completedby holds the PARTICIPANTS stored on the current instance detail row
                    ' for this process. It is passed to SaveUserAction together with assignedto.
                    Dim completedby As String = objDBEmail.cmdExecuteScalar("SELECT PARTICIPANTS FROM WFINSTANCEDDETAILS WHERE PROCESSID=" & objWFAction.ProcessID)
                    ' Records the move as a Transition with completion type No_Action, passing the
                    ' current step id. The action object is disposed straight after.
                    objWFAction.SaveUserAction(WFAssignType.Transition, dtAutoAction.Rows(j).Item("INSTANCEID"), WFCompletion_Cancel_Type.No_Action, dtAutoAction.Rows(j).Item("STEPID").ToString, completedby, assignedto)
                    objWFAction.Dispose()
                Else
                    ' Cancellation path: the instance is cancelled as a whole under UR0000 with
                    ' type No_Action. The comment uses the same "days + time HH:mm" text, filled
                    ' into the WFNoAction resource.
                    Dim objCancelWf As New WFInstance
                    objCancelWf.InstanceID = dtAutoAction.Rows(j).Item("INSTANCEID")
                    objCancelWf.CancellationType = WFCompletion_Cancel_Type.No_Action
                    objCancelWf.CancelledBy = "UR0000"
                    objCancelWf.Comments = String.Format(My.Resources.WFNoAction, dtAutoAction.Rows(j).Item("AUTOTRANSDAYS").ToString + " + " + dtAutoAction.Rows(j).Item("NOACTIONDUETIME").ToString + " HH:mm")
                    objCancelWf.CancelledWorkflow()
                    objCancelWf.Dispose()
                End If
            Next
            ' The next two passes both reuse the WFEMLTP_WFADMIN template read below.
            dtAutoAction.Dispose()

            ' The template is filled positionally. Slot 0 is the step's own message and slots 3
            ' and 4 take a colour word: red for overdue notices, gray for reminders.
            Dim EmailNotificationTemp As String = objDBEmail.cmdExecuteScalar("SELECT DBO.GETKEYTAG('WFEMLTP_WFADMIN')")
            Dim dtOverdueNotification As DataTable
            ' Picks open step rows whose step has ENABLEOVERDUENOTIFICATION 1 and whose
            ' OVERDUESENT is still 0, once the due date pushed by OVERDUEACTIONDAYS and
            ' AFTERDUETIME ('+' mode) has been reached. USEREMAIL is the recipient list produced
            ' by DBO.WF_GETUSEREMAILLIST.
            dtOverdueNotification = objDBEmail.cmdDataTable("SELECT WFIM.INSTANCEID,WFID.PROCESSID,WFS.STEPNAME," &
                         " DBO.WF_GETUSEREMAILLIST(WFS.OVERDUENOTIFYTO,WFS.WFID,WFID.PROCESSID) USEREMAIL,WFS.OVERDUESUBJECT,WFS.OVERDUEMESSAGE,WFS.OVERDUEACTIONDAYS,WFS.AFTERDUETIME " &
                         " FROM WFINSTANCEMASTER WFIM INNER JOIN WFINSTANCEDDETAILS WFID ON WFIM.PROCESSID=WFID.PROCESSID " &
                         " INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID " &
                         " WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1) " &
                         " AND WFID.OVERDUESENT=0 AND WFS.ENABLEOVERDUENOTIFICATION=1" &
                         " AND DBO.ADDDUEDAYS(WFID.DUEDATE,WFS.OVERDUEACTIONDAYS,WFS.AFTERDUETIME,'+') <= GETDATE() ")
            For j As Integer = 0 To dtOverdueNotification.Rows.Count - 1
                ' The names and values lists are emptied per row; this call passes BODY as DBNull,
                ' then INSTANCEID, PROCESSID and OPTION.
                arrFieldNames.Clear()
                arrFieldValues.Clear()
                arrFieldNames.Add("BODY")
                arrFieldValues.Add(DBNull.Value)
                arrDataTypes.Add(3)
                arrFieldNames.Add("INSTANCEID")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("INSTANCEID"))
                arrDataTypes.Add(1) 'INT
                arrFieldNames.Add("PROCESSID")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("PROCESSID"))
                arrDataTypes.Add(1) 'INT
                arrFieldNames.Add("OPTION")
                ' OPTION 1 is passed on every WF_GETADMINEMAILDATA call made in this class.
                arrFieldValues.Add(1)
                arrDataTypes.Add(1) 'INT
                Dim dtNotificationData As DataTable
                dtNotificationData = objDBEmail.storeProcedureDataTable("WF_GETADMINEMAILDATA", arrFieldNames, arrFieldValues, arrDataTypes)
                ' With no data row, no mail is sent. WF_UPDATEOVERDUEACTION below still runs for
                ' the row.
                If dtNotificationData.Rows.Count > 0 Then
                    Dim strMailBody As String
                    ' Argument order: 0 overdue message, 1 document names, 2 name path, 3 and 4
                    ' colour, 5 due date, 6 web link, 7 workflow id, 8 action comments, 9 assigned
                    ' date, 10 assignee, 11 step instructions, 12 previous step name, 13 action.
                    strMailBody = String.Format(EmailNotificationTemp, dtOverdueNotification.Rows(j).Item("OVERDUEMESSAGE").ToString, dtNotificationData.Rows(0).Item("DOCNAMES"), dtNotificationData.Rows(0).Item("NAMEPATH"), "red", "red", dtNotificationData.Rows(0).Item("DUEDATE"), dtNotificationData.Rows(0).Item("WEBLINK"), dtNotificationData.Rows(0).Item("WFID"), dtNotificationData.Rows(0).Item("ACTIONCOMMENTS"), dtNotificationData.Rows(0).Item("ASSIGNEDDATE"), dtNotificationData.Rows(0).Item("ASSIGNTO"), dtNotificationData.Rows(0).Item("STEPINSTRUCTIONS"), dtNotificationData.Rows(0).Item("PRESTEPNAME"), dtNotificationData.Rows(0).Item("ACTION"))
                    Dim strRes As String
                    ' The whole USEREMAIL string is passed as the To value, with empty CC and BCC
                    ' and no attachment. Only a non-empty SendEmail result is written to the
                    ' server log.
                    strRes = SendEmail(dtOverdueNotification.Rows(j).Item("USEREMAIL").ToString, "", "", SenderEmail, dtOverdueNotification.Rows(j).Item("OVERDUESUBJECT").ToString, strMailBody, Nothing, SMTPHost, PortNo, UserName, Pwd, EnabledSSL, SenderName)
                    If strRes <> "" Then
                        WriteLogServer(strRes)
                    End If
                End If
                dtNotificationData.Dispose()
                arrFieldNames.Clear()
                arrFieldValues.Clear()
                ' Records the notice through WF_UPDATEOVERDUEACTION with recipients, subject,
                ' message and OVERDUESENT True. The selecting query above takes only OVERDUESENT 0
                ' rows, so this call is what stops the row from repeating.
                arrFieldNames.Add("PROCESSID")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("PROCESSID"))
                arrFieldNames.Add("ADDNOTIFYUSERLIST")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("USEREMAIL").ToString)
                arrFieldNames.Add("SUBJECT")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("OVERDUESUBJECT").ToString)
                arrFieldNames.Add("MESSAGE")
                arrFieldValues.Add(dtOverdueNotification.Rows(j).Item("OVERDUEMESSAGE").ToString)
                arrFieldNames.Add("OVERDUESENT")
                arrFieldValues.Add(True)
                objDBEmail.storeProcedureNonQuery("WF_UPDATEOVERDUEACTION", arrFieldNames, arrFieldValues)
                arrFieldNames.Clear()
                arrFieldValues.Clear()
            Next
            dtOverdueNotification.Dispose()

            Dim dtReminder As DataTable
            ' Same shape as the overdue query but for reminders. It needs ENABLENOTIFICATION 1 and
            ' REMINDERSENT 0, and the due date is pulled back by REMINDBEFORE and BEFOREDUETIME
            ' ('-' mode), so the row becomes due before the deadline itself.
            dtReminder = objDBEmail.cmdDataTable("SELECT  WFIM.INSTANCEID,WFID.PROCESSID," &
                        " DBO.WF_GETUSEREMAILLIST(WFS.REMINDERTO,WFS.WFID,WFID.PROCESSID) USEREMAIL,WFS.REMINDERSUBJECT,WFS.REMINDERMESSAGE,WFS.REMINDBEFORE,WFS.BEFOREDUETIME " &
                        " FROM WFINSTANCEMASTER WFIM INNER JOIN WFINSTANCEDDETAILS WFID ON WFIM.PROCESSID=WFID.PROCESSID " &
                        " INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID " &
                        " WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1) " &
                        " AND WFID.REMINDERSENT=0 AND WFS.ENABLENOTIFICATION=1" &
                        " AND DBO.ADDDUEDAYS(WFID.DUEDATE,WFS.REMINDBEFORE,WFS.BEFOREDUETIME,'-') <= GETDATE() ")
            For j As Integer = 0 To dtReminder.Rows.Count - 1
                arrFieldNames.Clear()
                arrFieldValues.Clear()
                arrFieldNames.Add("BODY")
                arrFieldValues.Add(DBNull.Value)
                arrDataTypes.Add(3)
                arrFieldNames.Add("INSTANCEID")
                arrFieldValues.Add(dtReminder.Rows(j).Item("INSTANCEID"))
                arrDataTypes.Add(1) 'INT
                arrFieldNames.Add("PROCESSID")
                arrFieldValues.Add(dtReminder.Rows(j).Item("PROCESSID"))
                arrDataTypes.Add(1) 'INT
                arrFieldNames.Add("OPTION")
                arrFieldValues.Add(1)
                arrDataTypes.Add(1) 'INT
                Dim dtNotificationData As DataTable
                dtNotificationData = objDBEmail.storeProcedureDataTable("WF_GETADMINEMAILDATA", arrFieldNames, arrFieldValues, arrDataTypes)
                If dtNotificationData.Rows.Count > 0 Then
                    Dim strMailBody As String
                    ' Same argument order as the overdue body, with REMINDERMESSAGE in slot 0 and
                    ' gray as the colour.
                    strMailBody = String.Format(EmailNotificationTemp, dtReminder.Rows(j).Item("REMINDERMESSAGE").ToString, dtNotificationData.Rows(0).Item("DOCNAMES"), dtNotificationData.Rows(0).Item("NAMEPATH"), "gray", "gray", dtNotificationData.Rows(0).Item("DUEDATE"), dtNotificationData.Rows(0).Item("WEBLINK"), dtNotificationData.Rows(0).Item("WFID"), dtNotificationData.Rows(0).Item("ACTIONCOMMENTS"), dtNotificationData.Rows(0).Item("ASSIGNEDDATE"), dtNotificationData.Rows(0).Item("ASSIGNTO"), dtNotificationData.Rows(0).Item("STEPINSTRUCTIONS"), dtNotificationData.Rows(0).Item("PRESTEPNAME"), dtNotificationData.Rows(0).Item("ACTION"))
                    Dim strRes As String
                    strRes = SendEmail(dtReminder.Rows(j).Item("USEREMAIL").ToString, "", "", SenderEmail, dtReminder.Rows(j).Item("REMINDERSUBJECT").ToString, strMailBody, Nothing, SMTPHost, PortNo, UserName, Pwd, EnabledSSL, SenderName)
                    If strRes <> "" Then
                        WriteLogServer(strRes)
                    End If
                End If
                dtNotificationData.Dispose()
                ' REMINDERSENT is set for the process whether or not a mail went out. The reminder
                ' query above then no longer returns it.
                objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET REMINDERSENT=1 WHERE PROCESSID=" & dtReminder.Rows(j).Item("PROCESSID"))
            Next
            dtReminder.Dispose()

            ' The per-user helpers run after the step-level passes, each with its own error
            ' handling. GetWFActivityEmailAlert comes last, so WFACTIVITY rows written by
            ' OverdueWFTaskAssignedToMe in this same tick can already appear in a due digest.
            OverdueWFTaskAssignedToMe()

            WorkflowReminderBeforeDuedate()

            GetWFActivityEmailAlert()

        Catch ex As Exception
            ' Logs the full exception text; nothing after the failing statement runs in this tick.
            WriteLogServer(ex.ToString)
        Finally
            arrFieldNames = Nothing
            arrFieldValues = Nothing
            arrDataTypes = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Sends overdue alerts to each participant of an open step according to that participant's own
    ''' options, repeating every DUEREMINDERNOOFDAYS days until DUEREMINDERNOOFTIMES runs out. It
    ''' then marks the step with USEROPTIONOVERDUESENT. The helper relies on objDBEmail having been
    ''' opened by the timer callback.
    ''' </summary>
    Private Sub OverdueWFTaskAssignedToMe()
        Dim dt As New DataTable
        Dim strSubject As String
        Dim strRes As String
        Dim arrname As New ArrayList
        Dim arrvalue As New ArrayList
        Dim arrtype As New ArrayList
        Dim arrTablename As New ArrayList
        Dim arrLogname As New ArrayList
        Dim arrLogValue As New ArrayList
        Try

            ' Picks open step rows with USEROPTIONOVERDUESENT 0 whose stored NEXTDUEDATE column is
            ' already in the past. PARTICIPANTS is resolved to user ids by DBO.WF_GETUSERIDS.
            dt = objDBEmail.cmdDataTable("SELECT WFIM.INSTANCEID, WFID.PROCESSID,WFS.STEPNAME,DBO.WF_GETUSERIDS(WFS.PARTICIPANTS,WFIM.WFID,WFID.PROCESSID) PARTICIPANTS," &
                         " WFID.ASSIGNEDDATE,WFID.DUEDATE,WFS.STEPINSTRUCTIONS,WFID.DUEREMINDERNOOFDAYS,WFID.DUEREMINDERNOOFTIMES," &
                         "DATEADD(DAY,WFID.DUEREMINDERNOOFDAYS,WFID.DUEDATE) NEXTDUEDATE" &
                         " FROM WFINSTANCEMASTER WFIM INNER JOIN WFINSTANCEDDETAILS WFID ON WFIM.PROCESSID=WFID.PROCESSID " &
                         " INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID " &
                         " WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1) " &
                         " AND WFID.USEROPTIONOVERDUESENT=0 " &
                         " AND WFID.NEXTDUEDATE < GETDATE() ")
            Dim EmailNotificationTemp As String
            ' The WFEMLTP_DUE template has no message slot. Its slot 0 is the document names, so
            ' it is filled with 13 arguments, one fewer than the admin template.
            EmailNotificationTemp = objDBEmail.cmdExecuteScalar("SELECT DBO.GETKEYTAG('WFEMLTP_DUE')")
            For i As Integer = 0 To dt.Rows.Count - 1
                ' BLOCKNOTIFICATION is read from the instance's current step, not from the detail
                ' row's step. When it is set, the row is simply flagged as sent, with no mail and
                ' no countdown.
                If objDBEmail.cmdExecuteScalar("SELECT BLOCKNOTIFICATION FROM WFSTEPS WHERE STEPID=(SELECT CURRENTSTEP FROM WFINSTANCEMASTER WHERE INSTANCEID=" & dt.Rows(i).Item("INSTANCEID") & ")") Then
                    objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONOVERDUESENT= 1 WHERE PROCESSID=" & dt.Rows(i).Item("PROCESSID"))
                ElseIf dt.Rows(i).Item("PARTICIPANTS").ToString = "" Then
                    objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONOVERDUESENT= 1 WHERE PROCESSID=" & dt.Rows(i).Item("PROCESSID"))
                Else
                    Dim lastAlert As Boolean = False
                    ' Countdown example: with DUEREMINDERNOOFTIMES 3 and DUEREMINDERNOOFDAYS 2,
                    ' alerts go out at NEXTDUEDATE and again 2 and 4 days later. The value reads 1
                    ' on the third pass, which sets the final flag.
                    If dt.Rows(i).Item("DUEREMINDERNOOFTIMES") = 1 Then
                        lastAlert = True
                    End If
                    ' Participant ids are comma-separated. Empty pieces, such as the one after a
                    ' trailing comma, are skipped inside the loop.
                    Dim lstusers() As String = dt.Rows(i).Item("PARTICIPANTS").ToString.Split(",")
                    arrname.Clear()
                    arrvalue.Clear()
                    arrtype.Clear()
                    arrname.Add("BODY")
                    arrvalue.Add(DBNull.Value)
                    arrtype.Add(3)
                    arrname.Add("INSTANCEID")
                    arrvalue.Add(dt.Rows(i).Item("INSTANCEID"))
                    arrtype.Add(1) 'INT
                    arrname.Add("PROCESSID")
                    arrvalue.Add(dt.Rows(i).Item("PROCESSID"))
                    arrtype.Add(1) 'INT
                    arrname.Add("OPTION")
                    arrvalue.Add(1)
                    arrtype.Add(1) 'INT

                    Dim dtNotificationData As DataTable
                    ' Mail data is fetched once per step row and shared by every participant of
                    ' that row.
                    dtNotificationData = objDBEmail.storeProcedureDataTable("WF_GETADMINEMAILDATA", arrname, arrvalue, arrtype)
                    If dtNotificationData.Rows.Count > 0 Then
                        ' The subject is built only when data exists, and it is used only inside
                        ' this branch.
                        strSubject = String.Format(My.Resources.WFODsubject, dtNotificationData.Rows(0).Item("WFNAME").ToString, dtNotificationData.Rows(0).Item("DOCNAMES").ToString)
                        Dim strMailBody As String
                        strMailBody = String.Format(EmailNotificationTemp, dtNotificationData.Rows(0).Item("DOCNAMES"), dtNotificationData.Rows(0).Item("NAMEPATH"), "red", "red", dtNotificationData.Rows(0).Item("DUEDATE"), dtNotificationData.Rows(0).Item("WEBLINK"), dtNotificationData.Rows(0).Item("WFID"), dtNotificationData.Rows(0).Item("ACTIONCOMMENTS"), dtNotificationData.Rows(0).Item("ASSIGNEDDATE"), dtNotificationData.Rows(0).Item("ASSIGNTO"), dtNotificationData.Rows(0).Item("STEPINSTRUCTIONS"), dtNotificationData.Rows(0).Item("PRESTEPNAME"), dtNotificationData.Rows(0).Item("ACTION"))

                        For k As Integer = 0 To lstusers.Count - 1
                            If lstusers(k) <> "" Then
                                ' A participant who already has a WFUSERACTIONS row for this
                                ' process is skipped entirely, receiving neither email nor
                                ' notification.
                                If objDBEmail.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSERACTIONS WHERE ACTIONBY='" & lstusers(k).Replace("'", "''") & "' AND PROCESSID=" & dt.Rows(i).Item("PROCESSID")) > 0 Then
                                    Continue For
                                End If
                                ' The options row supplies three switches: the email-alert flag,
                                ' the in-app notification flag and FREQUENCYTYPE.
                                Dim dtuser = objDBEmail.cmdDataTable("SELECT USEEMAILALERT,USENOTIFICATION,FREQUENCYTYPE FROM WFUSEROPTIONS WHERE USERID='" & lstusers(k).Replace("'", "''") & "'")
                                If dtuser.Rows(0).Item("USEEMAILALERT") Then
                                    ' Email goes only to a user with DELFLAG '1', ACTIVE 1 and
                                    ' TASKOVERDUETOME 1. Otherwise no mail is sent, though the
                                    ' notification branch below can still fire.
                                    Dim dtuserQuery As DataTable = objDBEmail.cmdDataTable("SELECT U.USERID,U.EMAIL FROM USERMASTER U INNER JOIN WFUSEROPTIONS WFUO ON U.USERID=WFUO.USERID WHERE U.DELFLAG='1' AND U.ACTIVE=1 AND WFUO.TASKOVERDUETOME=1 AND U.USERID='" + lstusers(k).Replace("'", "''") + "'")
                                    If dtuserQuery.Rows.Count > 0 Then
                                        ' FREQUENCYTYPE 0 means the alert is mailed right away.
                                        ' Any other value stores it in WFACTIVITY for the next
                                        ' scheduled digest.
                                        If Convert.ToInt16(dtuser.Rows(0).Item("FREQUENCYTYPE")) = 0 Then
                                            strRes = SendEmail(dtuserQuery.Rows(0).Item("EMAIL").ToString, "", "", SenderEmail, strSubject, strMailBody, Nothing, SMTPHost, PortNo, UserName, Pwd, EnabledSSL, SenderName)
                                            If strRes <> "" Then
                                                WriteLogServer(strRes)
                                            End If
                                        Else

                                            Dim strQuery As String = "INSERT INTO WFACTIVITY(ALERTTYPE,ALERTUSERID,INSTANCEID,WFDOCS,CURRENTSTEP,PREVSTEP,ASSIGNTO, " +
        "DUE_CANCEL_COMPLETEDDT,INITIATEDDT,ACTIONNAME,ACTIONBY,COMMENTS) VALUES({0},'{1}',{2},'{3}','{4}','{5}','{6}','{7}','{8}','{9}','{10}','{11}')"
                                            ' Stores ALERTTYPE 2, which
                                            ' CreateWFActivityEmailAlertBody renders in its
                                            ' overdue section. STEPNAME goes to CURRENTSTEP, the
                                            ' due date to DUE_CANCEL_COMPLETEDDT and the assigned
                                            ' date to INITIATEDDT. Text values have their quotes
                                            ' doubled, while the dates are written as their
                                            ' default string form.
                                            objDBEmail.cmdExecuteNonQuery(String.Format(strQuery, 2, lstusers(k).Replace("'", "''"), dt.Rows(i).Item("INSTANCEID"),
                                                                          dtNotificationData.Rows(0).Item("DOCNAMES").ToString.Replace("'", "''"), dtNotificationData.Rows(0).Item("STEPNAME").ToString.Replace("'", "''"),
                                                                           "NULL", "NULL", dtNotificationData.Rows(0).Item("DUEDATE"),
                                                                           dtNotificationData.Rows(0).Item("ASSIGNEDDATE"), "NULL",
                                                                           "NULL", dtNotificationData.Rows(0).Item("COMMENTS").ToString.Replace("'", "''")))
                                        End If

                                    End If
                                    dtuserQuery.Dispose()
                                End If
                                ' The in-app notification is independent of the email setting;
                                ' both can go to the same user.
                                If dtuser.Rows(0).Item("USENOTIFICATION") Then
                                    ' The admin-data call for this row is already done, so the
                                    ' same lists are reused for ADDNOTIFICATION parameters.
                                    arrname.Clear()
                                    arrvalue.Clear()
                                    arrtype.Clear()
                                    arrname.Add("REFID")
                                    arrname.Add("USERID")
                                    arrname.Add("EVENTTITLE")
                                    arrname.Add("EVENTCONTENT")
                                    arrname.Add("EVENTTYPE")
                                    arrname.Add("EVENTSTATUS")
                                    arrvalue.Add(dt.Rows(i).Item("INSTANCEID"))
                                    arrvalue.Add(lstusers(k))
                                    arrvalue.Add(My.Resources.WFNT_OVERDUE)
                                    arrvalue.Add(String.Format(My.Resources.WFNB_OVERDUE, dtNotificationData.Rows(0).Item("WFNAME").ToString))
                                    arrvalue.Add("WFOVERDUE")
                                    ' Each notification is added with event type WFOVERDUE and
                                    ' status "N", referencing the instance id.
                                    arrvalue.Add("N")
                                    objDBEmail.storeProcedureNonQuery("ADDNOTIFICATION", arrname, arrvalue)
                                End If
                            End If
                        Next
                    End If
                    dtNotificationData.Dispose()

                    ' After the last allowed alert the step is closed off. Otherwise NEXTDUEDATE
                    ' moves forward by DUEREMINDERNOOFDAYS and the remaining count drops by one,
                    ' so the row comes back once the new date passes.
                    If lastAlert Then
                        objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONOVERDUESENT= 1 WHERE PROCESSID=" & dt.Rows(i).Item("PROCESSID"))
                    Else
                        objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET NEXTDUEDATE=DATEADD(Day, DUEREMINDERNOOFDAYS, NEXTDUEDATE)," &
                                                       "DUEREMINDERNOOFTIMES=DUEREMINDERNOOFTIMES-1 WHERE PROCESSID=" & dt.Rows(i).Item("PROCESSID"))
                    End If
                End If

            Next
        Catch ex As Exception
            ' An exception here stops the remaining step rows for this tick; rows already flagged
            ' or advanced keep their updates.
            WriteLogError(ModMain.LogLocation.clsEmail, ex)
        Finally
            arrname = Nothing
            arrvalue = Nothing
            arrtype = Nothing
            arrTablename = Nothing
            arrLogname = Nothing
            arrLogValue = Nothing
            dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Sends each reminder-enabled user a before-due reminder for open tasks they take part in,
    ''' timed by that user's own REMINDBEFORE and REMINDERTIME. For steps with several participants,
    ''' WFUSER_DUEREMINDER tracks who has been mailed, and the step is marked USEROPTIONREMINDERSENT
    ''' only once every tracked participant has been reached.
    ''' </summary>
    Private Sub WorkflowReminderBeforeDuedate()
        Dim dtUsers As New DataTable
        Dim dtb As Integer
        Dim drt As String
        Dim strRes As String
        Dim arrname As New ArrayList
        Dim arrvalue As New ArrayList
        Dim arrtype As New ArrayList
        Try
            Dim EmailNotificationTemp As String = objDBEmail.cmdExecuteScalar("SELECT DBO.GETKEYTAG('WFEMLTP_DUE')")
            ' Only users with DELFLAG '1', ACTIVE 1 and ENABLEREMINDER 1 are considered.
            dtUsers = objDBEmail.cmdDataTable("SELECT U.USERID,U.EMAIL,WFUO.REMINDBEFORE,WFUO.REMINDERTIME FROM USERMASTER U INNER JOIN WFUSEROPTIONS WFUO ON U.USERID=WFUO.USERID WHERE U.DELFLAG='1' AND U.ACTIVE=1 AND WFUO.ENABLEREMINDER=1")
            For i As Integer = 0 To dtUsers.Rows.Count - 1
                ' Each user's own day and time offsets are embedded in the task query below; the
                ' time text has its quotes doubled.
                dtb = Convert.ToInt32(dtUsers.Rows(i).Item("REMINDBEFORE"))
                drt = dtUsers.Rows(i).Item("REMINDERTIME").ToString
                Dim dtTasks As DataTable
                ' Picks open task rows with USEROPTIONREMINDERSENT 0 whose resolved participant
                ' list contains this user id as a substring (LIKE '%id%'). A row qualifies once
                ' the due date, moved back by the user's offsets in '-' mode, has been reached.
                dtTasks = objDBEmail.cmdDataTable("SELECT WFIM.INSTANCEID,WFID.PROCESSID,DBO.WF_GETUSERIDS(WFS.PARTICIPANTS,WFIM.WFID,WFID.PROCESSID) PARTICIPANTS " &
                         " FROM WFINSTANCEMASTER WFIM INNER JOIN WFINSTANCEDDETAILS WFID ON WFIM.PROCESSID=WFID.PROCESSID " &
                         " INNER JOIN WFSTEPS WFS ON WFS.STEPID=WFID.STEPID " &
                         " WHERE(WFIM.COMPLETED <> 1 AND WFIM.CANCELLED <> 1) AND WFID.USEROPTIONREMINDERSENT=0  " &
                         " AND DBO.WF_GETUSERIDS(WFS.PARTICIPANTS,WFIM.WFID,WFID.PROCESSID) LIKE '%" & dtUsers.Rows(i).Item("USERID").ToString.Replace("'", "''") & "%'" &
                         " AND DBO.ADDDUEDAYS(WFID.DUEDATE," & dtb & ",'" & drt.Replace("'", "''") & "','-') <= GETDATE() ")
                For j As Integer = 0 To dtTasks.Rows.Count - 1
                    ' A blocked current step marks the row as reminded without sending anything.
                    If objDBEmail.cmdExecuteScalar("SELECT BLOCKNOTIFICATION FROM WFSTEPS WHERE STEPID=(SELECT CURRENTSTEP FROM WFINSTANCEMASTER WHERE INSTANCEID=" & dtTasks.Rows(j).Item("INSTANCEID") & ")") Then
                        objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONREMINDERSENT= 1 WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID"))
                    Else

                        ' The names and values lists are emptied here before the parameters are
                        ' added again.
                        arrname.Clear()
                        arrvalue.Clear()
                        arrname.Add("BODY")
                        arrvalue.Add(DBNull.Value)
                        arrtype.Add(3)
                        arrname.Add("INSTANCEID")
                        arrvalue.Add(dtTasks.Rows(j).Item("INSTANCEID"))
                        arrtype.Add(1) 'INT
                        arrname.Add("PROCESSID")
                        arrvalue.Add(dtTasks.Rows(j).Item("PROCESSID"))
                        arrtype.Add(1) 'INT
                        arrname.Add("OPTION")
                        arrvalue.Add(1)
                        arrtype.Add(1) 'INT
                        Dim strSubject As String
                        Dim dtNotificationData As DataTable
                        dtNotificationData = objDBEmail.storeProcedureDataTable("WF_GETADMINEMAILDATA", arrname, arrvalue, arrtype)
                        If dtNotificationData.Rows.Count > 0 Then
                            strSubject = String.Format(My.Resources.WFODsubject, dtNotificationData.Rows(0).Item("WFNAME").ToString, dtNotificationData.Rows(0).Item("DOCNAMES").ToString)
                            Dim strMailBody As String
                            strMailBody = String.Format(EmailNotificationTemp, dtNotificationData.Rows(0).Item("DOCNAMES"), dtNotificationData.Rows(0).Item("NAMEPATH"), "gray", "gray", dtNotificationData.Rows(0).Item("DUEDATE"), dtNotificationData.Rows(0).Item("WEBLINK"), dtNotificationData.Rows(0).Item("WFID"), dtNotificationData.Rows(0).Item("ACTIONCOMMENTS"), dtNotificationData.Rows(0).Item("ASSIGNEDDATE"), dtNotificationData.Rows(0).Item("ASSIGNTO"), dtNotificationData.Rows(0).Item("STEPINSTRUCTIONS"), dtNotificationData.Rows(0).Item("PRESTEPNAME"), dtNotificationData.Rows(0).Item("ACTION"))
                            ' With exactly one participant the current user is mailed and the step
                            ' is flagged at once, with no tracking rows.
                            Dim lstusers As List(Of String) = dtTasks.Rows(j).Item("PARTICIPANTS").ToString.Split(",").ToList
                            If lstusers.Count = 1 Then
                                strRes = SendEmail(dtUsers.Rows(i).Item("EMAIL").ToString, "", "", SenderEmail, strSubject, strMailBody, Nothing, SMTPHost, PortNo, UserName, Pwd, EnabledSSL, SenderName)
                                If strRes <> "" Then
                                    WriteLogServer(strRes)
                                End If
                                objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONREMINDERSENT= 1 WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID"))
                            Else
                                ' Tracking rows are seeded only the first time any participant
                                ' reaches this step; later users find them already present.
                                If objDBEmail.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSER_DUEREMINDER WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID")) > 0 Then

                                Else
                                    ' Seeds one row per participant who is active, not deleted and
                                    ' has reminders enabled. Participants without reminders get no
                                    ' row, so they do not hold back completion.
                                    For Each l As String In lstusers
                                        If objDBEmail.cmdExecuteScalar("SELECT COUNT(U.USERID) FROM USERMASTER U INNER JOIN " +
                                                                       "WFUSEROPTIONS WFUO ON U.USERID=WFUO.USERID WHERE U.DELFLAG='1' AND U.ACTIVE=1 AND WFUO.ENABLEREMINDER=1 AND U.USERID='" + l.Replace("'", "''") + "'") > 0 Then
                                            objDBEmail.cmdExecuteNonQuery("INSERT INTO WFUSER_DUEREMINDER(PROCESSID,USERID,EMAILSENT) VALUES (" & dtTasks.Rows(j).Item("PROCESSID") & ",'" & l.Replace("'", "''") & "',0 )")
                                        End If
                                    Next
                                End If
                                ' Worked example: participants A and B both have reminders
                                ' enabled. A's turn seeds two rows, mails A and marks A sent. One
                                ' row is still pending, so the step stays open. When B's turn
                                ' comes, B is mailed, nothing is pending, and the rows are deleted
                                ' and the step flagged.
                                If objDBEmail.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSER_DUEREMINDER WHERE EMAILSENT= 0 AND PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID") & " AND USERID='" & dtUsers.Rows(i).Item("USERID").ToString.Replace("'", "''") & "'") > 0 Then
                                    strRes = SendEmail(dtUsers.Rows(i).Item("EMAIL").ToString, "", "", SenderEmail, strSubject, strMailBody, Nothing, SMTPHost, PortNo, UserName, Pwd, EnabledSSL, SenderName)
                                    If strRes <> "" Then
                                        WriteLogServer(strRes)
                                    End If
                                    objDBEmail.cmdExecuteNonQuery("UPDATE WFUSER_DUEREMINDER SET EMAILSENT= 1 WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID") & " AND USERID='" & dtUsers.Rows(i).Item("USERID").ToString.Replace("'", "''") & "'")
                                End If
                                ' Once no unsent tracking row remains, they are removed and the
                                ' step flag is set so the task query skips it from then on.
                                If objDBEmail.cmdExecuteScalar("SELECT COUNT(*) FROM WFUSER_DUEREMINDER WHERE EMAILSENT= 0 AND PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID")) = 0 Then
                                    objDBEmail.cmdExecuteNonQuery("DELETE FROM WFUSER_DUEREMINDER WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID"))
                                    objDBEmail.cmdExecuteNonQuery("UPDATE WFINSTANCEDDETAILS SET USEROPTIONREMINDERSENT= 1 WHERE PROCESSID=" & dtTasks.Rows(j).Item("PROCESSID"))
                                End If
                            End If

                        End If
                        ' The notification data table is disposed for every non-blocked task row,
                        ' whether or not it returned data.
                        dtNotificationData.Dispose()
                    End If
                Next
                dtTasks.Dispose()
            Next
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.clsEmail, ex)
        Finally
            arrname = Nothing
            arrvalue = Nothing
            arrtype = Nothing
            dtUsers.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Builds and queues a digest email for each user whose scheduled digest time has arrived, from
    ''' that user's WFACTIVITY rows. It queues mail through ADDEMAILALERTQUEUE rather than sending
    ''' it directly. It also sets the shared hostname link format that
    ''' CreateWFActivityEmailAlertBody reads.
    ''' </summary>
    Private Sub GetWFActivityEmailAlert()
        Dim arrname As New ArrayList
        Dim arrvalue As New ArrayList
        Dim dtUsers As New DataTable
        Try
            dtUsers.Clear()
            ' Picks active, non-deleted users with a non-zero FREQUENCYTYPE whose options DUEDATE
            ' has arrived. UNAME falls back to USERNAME when FULLNAME is NULL or empty.
            dtUsers = objDBEmail.cmdDataTable("SELECT WFO.USERID,WFO.FREQUENCYTYPE,WFO.FREQUENCYDAY,WFO.FREQUENCYTIME,CASE WHEN U.FULLNAME IS NULL THEN U.USERNAME WHEN U.FULLNAME='' THEN U.USERNAME " +
                                              "ELSE U.FULLNAME END UNAME,U.EMAIL FROM WFUSEROPTIONS WFO INNER JOIN USERMASTER U ON U.USERID=WFO.USERID WHERE WFO.FREQUENCYTYPE<>0 AND U.DELFLAG='1' AND U.ACTIVE=1 AND " +
                                              " WFO.DUEDATE<=GETDATE()")
            If dtUsers.Rows.Count > 0 Then
                ' A WEBHOST value of "-1" or empty becomes an empty host, which makes the links
                ' relative.
                hostname = objDBEmail.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='WEBHOST'")
                If hostname = "-1" Or hostname = "" Or hostname Is String.Empty Then
                    hostname = ""
                End If
                ' Example: for instance 42 the link becomes the host followed by
                ' /Main.aspx?WFINSID=42, or just /Main.aspx?WFINSID=42 without a host.
                hostname = hostname & "/Main.aspx?WFINSID={0}"
                For i As Integer = 0 To dtUsers.Rows.Count - 1
                    arrname.Clear()
                    arrvalue.Clear()
                    ' UPDATEWFACTIVITYSETTINGS is called with the user's frequency values before
                    ' checking for alerts, so it runs even for users with nothing to report. Its
                    ' errors are swallowed so that one user does not stop the loop.
                    Try
                        arrname.Add("USERID")
                        arrvalue.Add(dtUsers.Rows(i).Item("USERID").ToString)
                        arrname.Add("FREQTYPE")
                        arrvalue.Add(dtUsers.Rows(i).Item("FREQUENCYTYPE"))
                        arrname.Add("FREQDAYNUMBER")
                        arrvalue.Add(dtUsers.Rows(i).Item("FREQUENCYDAY"))
                        arrname.Add("FREQTIME")
                        arrvalue.Add(dtUsers.Rows(i).Item("FREQUENCYTIME").ToString)
                        objDBEmail.storeProcedureNonQuery("UPDATEWFACTIVITYSETTINGS", arrname, arrvalue)
                    Catch ex As Exception

                    End Try

                    Dim dtWFAlert As New DataTable
                    ' DISTINCT collapses identical activity rows, so an alert written twice
                    ' appears only once in the digest.
                    dtWFAlert = objDBEmail.cmdDataTable("SELECT DISTINCT ALERTTYPE,ALERTUSERID,INSTANCEID,WFDOCS,CURRENTSTEP,PREVSTEP," +
            "ASSIGNTO,DUE_CANCEL_COMPLETEDDT,INITIATEDDT,ACTIONNAME,ACTIONBY,COMMENTS FROM WFACTIVITY WHERE ALERTUSERID='" + dtUsers.Rows(i).Item("USERID").ToString.Replace("'", "''") + "'")

                    ' A user with no activity rows gets no mail, and nothing is deleted for them.
                    If dtWFAlert.Rows.Count = 0 Then
                        Continue For
                    End If
                    arrname.Clear()
                    arrvalue.Clear()
                    Dim EmailBody As String = ""
                    arrname.Add("EMAILALERTID")
                    ' Each queued mail gets a fresh GUID as its alert id; CC, BCC and the
                    ' attachment id are queued as DBNull.
                    arrvalue.Add(Guid.NewGuid.ToString)
                    arrname.Add("EMAILFROM")
                    arrvalue.Add(SenderEmail)
                    arrname.Add("EMAILTO")
                    arrvalue.Add(dtUsers.Rows(i).Item("EMAIL").ToString)
                    arrname.Add("EMAILCC")
                    arrvalue.Add(DBNull.Value)
                    arrname.Add("EMAILBCC")
                    arrvalue.Add(DBNull.Value)
                    arrname.Add("EMAILSUBJECT")
                    arrvalue.Add(My.Resources.WFActivitySubject)
                    Dim strActivityBody As String = ""
                    ' FREQUENCYTYPE 1 describes a schedule by time only, and 2 by weekday and
                    ' time. Any other value leaves the schedule sentence empty.
                    If Convert.ToInt16(dtUsers.Rows(i).Item("FREQUENCYTYPE")) = 1 Then
                        strActivityBody = String.Format(My.Resources.WFActivitybody, String.Format(My.Resources.AlertType1, Convert.ToDateTime(dtUsers.Rows(i).Item("FREQUENCYTIME")).ToShortTimeString))
                    ElseIf Convert.ToInt16(dtUsers.Rows(i).Item("FREQUENCYTYPE")) = 2 Then
                        Dim strWeekDay As String = ""
                        ' FREQUENCYDAY 0 to 6 maps to the resources day1 to day7. A value outside
                        ' that range leaves the weekday text empty.
                        Select Case Convert.ToInt16(dtUsers.Rows(i).Item("FREQUENCYDAY"))
                            Case 0
                                strWeekDay = My.Resources.day1
                            Case 1
                                strWeekDay = My.Resources.day2
                            Case 2
                                strWeekDay = My.Resources.day3
                            Case 3
                                strWeekDay = My.Resources.day4
                            Case 4
                                strWeekDay = My.Resources.day5
                            Case 5
                                strWeekDay = My.Resources.day6
                            Case 6
                                strWeekDay = My.Resources.day7
                        End Select
                        strActivityBody = String.Format(My.Resources.WFActivitybody, String.Format(My.Resources.AlertType2, strWeekDay, Convert.ToDateTime(dtUsers.Rows(i).Item("FREQUENCYTIME")).ToShortTimeString))
                    End If
                    Dim strBodyHeader As String
                    ' The greeting uses the HTML-encoded display name; the schedule sentence is
                    ' inserted unencoded.
                    strBodyHeader = "<html><body> <table width='800px' cellspacing=0 border=0 align=Left style=""font-family: Calibri;color: black"" ><tr><td " +
                    "align=left>" + HtmlText(dtUsers.Rows(i).Item("UNAME")) + ",</td></tr><tr><td align=left " +
                    "height=10px></td></tr><tr><td align=left>" + strActivityBody + "</td></tr><tr><td align=left height=10px></td></tr>"
                    Dim strBodyFooter As String
                    strBodyFooter = "<tr height=10><td></td></tr>  <tr ><td><p <span style=""font-style:italic;color:gray;"">" + My.Resources.WFActivityFooter + "</span></p></td></tr></table></body></html>"
                    ' An empty body (no rows of types 1 to 6, or a failure while building) skips
                    ' queuing and leaves the user's WFACTIVITY rows in place.
                    Dim strAlertBody As String = CreateWFActivityEmailAlertBody(dtUsers.Rows(i).Item("USERID").ToString, dtWFAlert)
                    If strAlertBody <> "" Then
                        EmailBody = strBodyHeader & strAlertBody & strBodyFooter
                    Else
                        Continue For
                    End If
                    arrname.Add("EMAILBODY")
                    arrvalue.Add(EmailBody)
                    arrname.Add("ATTACHFILEID")
                    arrvalue.Add(DBNull.Value)
                    ' The activity rows are deleted only after the queue call returns. If queuing
                    ' throws, the outer Catch ends the loop and the rows survive.
                    objDBEmail.storeProcedureNonQuery("ADDEMAILALERTQUEUE", arrname, arrvalue)
                    objDBEmail.cmdExecuteNonQuery("DELETE FROM WFACTIVITY WHERE ALERTUSERID='" + dtUsers.Rows(i).Item("USERID").ToString.Replace("'", "''") + "'")
                Next
            End If
            dtUsers.Dispose()
        Catch ex As Exception
            ' Logs the exception text. Users not yet processed wait for a later call.
            WriteLogServer(ex.ToString)
        Finally
            arrname = Nothing
            arrvalue = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Turns a user's activity rows into HTML table sections, one per ALERTTYPE 1 to 6, always in
    ''' that order. A type with no rows adds nothing. Each alert yields a data row plus a comments
    ''' row. Links come from the shared hostname format set by GetWFActivityEmailAlert, so this
    ''' function must run after that value is set.
    ''' </summary>
    Private Function CreateWFActivityEmailAlertBody(AlertUserID As String, ByRef dt As DataTable) As String
        Try
            ' Spacer row appended after each section that has content.
            Dim strEmailTr As String = "<tr height=10>"
            Dim strAlertDtls As String = ""
            Dim rows As EnumerableRowCollection(Of DataRow)
            '' For Document's Workflow
            rows = From r In dt Where Convert.ToInt16(r.Item("ALERTTYPE")) = 1 Select r
            If rows.Count > 0 Then
                ' Each section adds a heading row, then opens a nested table, then adds a shaded
                ' header row of column captions.
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity1 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='120'>" & My.Resources.capCurrentStep & "</td><td width='145'>" & My.Resources.capDue & "</td><td width='120'>" & My.Resources.capPrevStep & "</td><td width='120'>" & My.Resources.capAction & "</td><td width='80'>" & My.Resources.capActionBy & "</td></tr>"

                Dim strSubBody As String
                ' Slot 0 is the instance link, and 1 to 6 are the documents, current step, due
                ' date, previous step, action name and action by. Slot 7 is the comments, shown in
                ' the second row.
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td>{3}</td><td >{4}</td><td >{5}</td><td>{6}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td colspan=5><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{7}</td></tr>"
                '' strDocInbox, ColCurrStep, ColDue, strPrevStep, ColActionName, ColActionby, ColComments
                For Each row As DataRow In rows
                    ' Every value except the instance id is passed through HtmlText, so markup
                    ' characters stored in the database appear as text.
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("PREVSTEP")), HtmlText(row.Item("ACTIONNAME")), HtmlText(row.Item("ACTIONBY")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If
            ''For overdue tasks
            rows = From p In dt Where Convert.ToInt16(p.Item("ALERTTYPE")) = 2 Select p
            If rows.Count > 0 Then
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity2 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='120'>" & My.Resources.capStep & "</td><td width='145'>" & My.Resources.capDue & "</td><td width='145'>" & My.Resources.capInitiatedOn & "</td></tr>"

                Dim strSubBody As String
                ' The overdue section shows the due date in red and reads INITIATEDDT, which
                ' OverdueWFTaskAssignedToMe fills with the assigned date.
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td style=""color:red"">{3}</td><td >{4}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td colspan=5><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{5}</td></tr>"
                '' strDocInbox, CurrStep(Step where his user is kept on the WF Instance), strDue, InitiatedOn
                For Each row As DataRow In rows
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("INITIATEDDT")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If

            '' Workflows Cancelled 
            rows = From p In dt Where Convert.ToInt16(p.Item("ALERTTYPE")) = 3 Select p
            If rows.Count > 0 Then
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity3 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='145'>" & My.Resources.capCancelOn & "</td><td width='120'>" & My.Resources.capStep & "</td><td width='120'>" & My.Resources.capCancelby & "</td></tr>"

                Dim strSubBody As String
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td>{3}</td><td >{4}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td colspan=5><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{5}</td></tr>"
                '' strDocCancel, cancelOn, CAncelled Step, CancelledBy, comments
                For Each row As DataRow In rows
                    ' The cancelled section places the date column before the step, unlike the
                    ' overdue section; ACTIONBY is shown as the canceller.
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("ACTIONBY")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If

            ''WF Completed
            rows = From p In dt Where Convert.ToInt16(p.Item("ALERTTYPE")) = 4 Select p
            If rows.Count > 0 Then
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity4 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='145'>" & My.Resources.capCompletedOn & "</td><td width='120'>" & My.Resources.capStep & "</td><td width='120'>" & My.Resources.capCompletedBy & "</td></tr>"

                Dim strSubBody As String
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td>{3}</td><td >{4}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td colspan=5><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{5}</td></tr>"
                '' WFDocName, Completedon, Completed Step, Completed By, Comments
                For Each row As DataRow In rows
                    ' The completed section uses the same column layout as the cancelled one, with
                    ' ACTIONBY shown as the completer.
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("ACTIONBY")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If

            ''WF Action
            rows = From p In dt Where Convert.ToInt16(p.Item("ALERTTYPE")) = 5 Select p
            If rows.Count > 0 Then
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity5 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='115'>" & My.Resources.capCurrentStep & "</td><td width='145'>" & My.Resources.capInitiatedOn & "</td><td width='115'>" & My.Resources.capPrevStep & "</td><td width='120'>" & My.Resources.capAction & "</td><td width='145'>" & My.Resources.capActionOn & "</td></tr>"

                Dim strSubBody As String
                ' The action section has nine slots. ACTIONBY moves to the second row beside the
                ' comments, and DUE_CANCEL_COMPLETEDDT is shown as the action time.
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td>{3}</td><td >{4}</td><td >{5}</td><td>{6}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td ><span style=""font-style:italic;"">" & My.Resources.capActionBy & ": </span>{7}</td><td colspan=7><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{8}</td></tr>"
                '' strDocInbox, ColCurrStep, InitiatedOn, stpprev, colAction(name and key attribute), on(duedate), by(who action), Comments
                For Each row As DataRow In rows
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("INITIATEDDT")), HtmlText(row.Item("PREVSTEP")), HtmlText(row.Item("ACTIONNAME")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("ACTIONBY")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If

            ''WF Allocation
            rows = From p In dt Where Convert.ToInt16(p.Item("ALERTTYPE")) = 6 Select p
            If rows.Count > 0 Then
                strAlertDtls = strAlertDtls & "<tr><td align=left style=""color:#4273e6;font-style:italic;font-weight:bold;border-bottom-style:solid;border-width:2px;border-color:gray;"">" & My.Resources.WFActivity6 & "</td></tr>"
                strAlertDtls = strAlertDtls & "<tr><td style=""padding-left:7""> <table width=100% cellspacing=0 border=0 align=Left style=""font-family: Calibri; font-size:14;color: black;border-collapse: collapse;"">"
                strAlertDtls = strAlertDtls & "<tr  style=""font-weight:bold;background-color:#dddddd""><td width='200'>" & My.Resources.capWFDocs & "</td><td width='120'>" & My.Resources.capStep & "</td><td width='145'>" & My.Resources.capAssignTo & "</td><td width='145'>" & My.Resources.capDue & "</td><td width='120'>" & My.Resources.capInitiatedBy & "</td></tr>"

                Dim strSubBody As String
                strSubBody = "<tr style=""vertical-align:top;""><td><a href='{0}'>{1}</a></td><td >{2}</td><td>{3}</td><td >{4}</td><td >{5}</td></tr><tr style=""border-bottom-style:solid;border-width:1px;border-color:#cccccc;""><td colspan=5><span style=""font-style:italic;"">" & My.Resources.capComments & ": </span>{6}</td></tr>"
                '' strDocInbox, ColCurrStep, ColAssignTo,  ColDue, by completedby
                For Each row As DataRow In rows
                    ' The allocation section adds ASSIGNTO and shows ACTIONBY under the
                    ' initiated-by caption.
                    strAlertDtls = strAlertDtls & String.Format(strSubBody, String.Format(hostname, row.Item("INSTANCEID")), HtmlText(row.Item("WFDOCS")), HtmlText(row.Item("CURRENTSTEP")), HtmlText(row.Item("ASSIGNTO")), HtmlText(row.Item("DUE_CANCEL_COMPLETEDDT")), HtmlText(row.Item("ACTIONBY")), HtmlText(row.Item("COMMENTS")))
                Next
                strAlertDtls = strAlertDtls & "</table></td></tr>"
                strAlertDtls = strAlertDtls & strEmailTr
            End If
            ' Returns an empty string when dt has no rows of types 1 to 6. The caller treats this
            ' as nothing to send.
            Return strAlertDtls
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            ' Any failure is logged and an empty string is returned, so the caller skips queuing
            ' and keeps the activity rows.
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Convert.ToString turns Nothing and DBNull into an empty string before encoding, so missing
    ''' values render as blank cells.
    ''' </summary>
    Private Shared Function HtmlText(value As Object) As String
        Return System.Net.WebUtility.HtmlEncode(Convert.ToString(value))
    End Function
#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Guards Dispose so objDBEmail is released at most once.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only a call from Dispose() with disposing True releases the connection wrapper. The flag
        ' below is set either way.
        If Not Me.disposedValue Then
            If disposing Then
                If objDBEmail IsNot Nothing Then
                    objDBEmail.Dispose()
                End If
                objDBEmail = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime that no finalizer needs to run for this object once it has been
        ' disposed.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
