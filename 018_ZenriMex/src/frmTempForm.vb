' Gathers independent actions behind buttons: queueing task reminder emails, building an HTML body
' from email alert events, saving server alert settings, binding profile and icon data to
' controls, hosting a ProfileProperty editor filled with generated rows, and a wildcard file
' search. Most database calls go through objDB with the shared arrParam and arrValue lists, which
' pair each parameter name with a value by position. For that reason each method clears or
' replaces those lists before adding to them. Errors are mostly written with WriteLog and shown
' only when show_error is True.
Imports System.Windows.Forms
Imports System.IO
Imports System.Data.OleDb
Imports DevExpress.XtraSplashScreen
Imports ProfileProperty
Imports DevExpress.XtraGrid
Imports DVCommon

Public Class frmTempForm
    ''' <summary>
    ''' Set to True when CreateEmailAlertBody fails while building a body.
    ''' </summary>
    Dim blnRollback As Boolean
    Dim dtSMTPsetting As DataTable
    Dim RepoPict As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' btnProfprop replaces this instance with a new one docked in PanelControl6; the cancel, save
    ''' and show buttons act on whichever instance is current.
    ''' </summary>
    Dim profcont As New ProfileProperty.ProfileProperty
    Private DSUSER As New DataSet


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    Public Sub New(ByVal visible As Boolean)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' GET_PROFILE_SECTION runs before the one-file list is passed to AddFileFolder, and the dialog
    ''' opens modally only after both calls.
    ''' </summary>
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click
        frmImport = New frmAddFileFolder("FD00000001", False)
        frmImport.ShowInTaskbar = False
        Dim arrFiles As New ArrayList()
        arrFiles.Add("C:\Temp\call me.png")
        frmImport.GET_PROFILE_SECTION()
        frmImport.AddFileFolder(arrFiles, Nothing)
        frmImport.ShowDialog()
    End Sub

    Private Sub SimpleButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton1.Click

    End Sub
    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        ' Interval is in milliseconds. Text that is not numeric fails the conversion, and Timer
        ' rejects a value below 1; either error is shown and the timer is not started.
        Try
            Timer1.Interval = TextBox1.Text
            Timer1.Start()
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Queues one reminder email for a task's owner. Ids starting with "TR" or "RS" are looked up
    ''' in TaskRouting, and all others in Task; the same prefix test later picks the table whose
    ''' EMAILALERTFLG is set. An id shorter than two characters makes Substring throw, which is
    ''' logged rather than raised.
    ''' </summary>
    Private Sub AddAlert(ByVal taskid As String, ByVal tasktitle As String)
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            Dim strOwnerid As String
            If taskid.Substring(0, 2) = "TR" Or taskid.Substring(0, 2) = "RS" Then
                ' Single quotes are doubled so the id stays inside the SQL string literal.
                strOwnerid = objDB.cmdExecuteScalar("Select ownerid from taskrouting where taskid='" & taskid.Replace("'", "''") & "'", False).ToString
            Else
                strOwnerid = objDB.cmdExecuteScalar("Select ownerid from task where taskid='" & taskid.Replace("'", "''") & "'", False).ToString
            End If
            Dim strEmailTask As String
            ' Only the first character of TASKEMAILALERT is read; the owner is opted in when it is
            ' "T".
            strEmailTask = objDB.cmdExecuteScalar("Select substring(TASKEMAILALERT,1,1) from USERMASTER where USERID='" & strOwnerid.Replace("'", "''") & "'", False).ToString
            If strEmailTask = "T" Then

                arrParam.Clear()
                arrValue.Clear()
                ' Each name is added together with its value so both lists stay aligned by index
                ' for the stored procedure.
                arrParam.Add("EMAILALERTID") : arrValue.Add(Guid.NewGuid.ToString)
                arrParam.Add("EMAILFROM") : arrValue.Add("alerts@mail.example")
                ' The name is added before its value is known. If the address lookup fails, the
                ' method returns without queuing or flagging anything.
                arrParam.Add("EMAILTO")
                Dim strEmailTo As String = objDB.cmdExecuteScalar("Select email from usermaster where userid='" & strOwnerid.Replace("'", "''") & "'", False).ToString
                ' A result of "-1" is treated as no address for the owner.
                If strEmailTo <> "-1" Then
                    arrValue.Add(strEmailTo)
                Else
                    Exit Sub
                End If

                ' CC, BCC and the attachment id are passed as DBNull so the procedure receives SQL
                ' NULL.
                arrParam.Add("EMAILCC") : arrValue.Add(DBNull.Value)
                arrParam.Add("EMAILBCC") : arrValue.Add(DBNull.Value)
                ' The subject is the client title followed by "- Task Reminder"; the body is the
                ' task title unchanged.
                arrParam.Add("EMAILSUBJECT") : arrValue.Add(strDVTitleClient & "- Task Reminder")
                arrParam.Add("EMAILBODY")
                arrValue.Add(tasktitle)
                arrParam.Add("ATTACHFILEID") : arrValue.Add(DBNull.Value)
                ' The task is flagged only after this insert returns; if the insert throws, the
                ' catch skips the flag update.
                objDB.storeProcedureNonQuery("ADDEMAILALERTQUEUE", arrParam, arrValue)
                'update TaskRouting table
                If taskid.Substring(0, 2) = "TR" Or taskid.Substring(0, 2) = "RS" Then
                    ' The prefix test is repeated so the flag goes to the same table the owner id
                    ' was read from.
                    objDB.cmdExecuteNonQuery("Update TaskRouting set EMAILALERTFLG=1 where taskid='" & taskid.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                Else
                    objDB.cmdExecuteNonQuery("Update Task set EMAILALERTFLG=1 where taskid='" & taskid.Replace("'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Loads the current user's candidate tasks and queues an alert for each one whose reminder
    ''' falls on today and on the current minute. Rows with a null reminderdate are skipped before
    ''' any comparison.
    ''' </summary>
    Private Sub AddTaskReminderAlerts()
        Dim dtTasks As New DataTable
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("userid") : arrValue.Add(strUserId)
            objDB.storeProcedureDataTable("GETTASKSFOREMAILALERT", dtTasks, arrParam, arrValue, Nothing)
            With dtTasks
                For i As Integer = 0 To .Rows.Count - 1
                    If Not .Rows(i)("reminderdate") Is DBNull.Value Then
                        ' Today has a zero time part, so a reminderdate holding any other time of
                        ' day never matches. The time must equal the current minute in 24-hour
                        ' form after trimming: at 14:05, " 14:05 " matches but "2:05 PM" does not.
                        ' A call outside that minute queues nothing for the task.
                        If .Rows(i)("reminderdate") = Today And Trim(.Rows(i)("remindertime")) = Format(Now, "HH:mm") Then
                            AddAlert(.Rows(i)("taskid"), .Rows(i)("tasktitle"))

                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds an HTML fragment with one block per distinct FILEPATH: a header row with the file
    ''' name and full path, then a nested table with one row of user, time and event per matching
    ''' record. After building, the alert's stored events are deleted. For an empty table the
    ''' function returns Nothing and deletes nothing; on an error it returns "" and sets
    ''' blnRollback.
    ''' </summary>
    Private Function CreateEmailAlertBody(ByVal EmailAlertID As String, ByRef dt As Data.DataTable) As String
        Dim arrParam As New ArrayList
        Dim arrValue As New ArrayList
        Try

            If dt.Rows.Count > 0 Then
                Dim renameBody As String
                Dim defaultBody As String
                Dim closingBody As String
                Dim filepath As String
                Dim blankBody As String

                Dim filter = From r In dt Select r("FILEPATH") Distinct
                For Each fl As String In filter
                    Dim results As Object
                    ' The name is the text after the last backslash. "C:\Docs\a.txt" gives
                    ' "a.txt"; a path with no backslash gives LastIndexOf -1, so the start index
                    ' becomes 0 and the whole path is used.
                    renameBody = "<tr><td colspan=3 align=left><b>Name: </b>" & fl.Substring(fl.LastIndexOf("\") + 1) & " <br><b>Path: &nbsp;</b>" & fl & " </td></tr><tr><td><table width=100% cellspacing=0 border=1 align=Left style=""font-family: verdana; font-size: 100%;color: black""><tr bgcolor=#dddddd><td align=center>User</td><td align=center>Date & Time</td><td align=center>Event</td></tr>"

                    ' The whole table is filtered again for each path, so the work grows with
                    ' paths times rows.
                    results = From s In dt Where s.Item("FILEPATH") = fl Select s
                    If Not results Is Nothing Then
                        ' Reset for each path so event rows from the previous file are not carried
                        ' into this block.
                        blankBody = ""
                        For Each row As DataRow In results
                            blankBody = blankBody & "<tr><td>&nbsp; " & row("USERNAME") & " &nbsp;</td>" & _
                            "<td>&nbsp; " & row("EVENTTIME") & " &nbsp;</td>" & _
                            "<td>&nbsp; " & row("EVENT") & " &nbsp;</td>" & _
                                "</tr>"
                        Next
                    End If
                    closingBody = "</table> </td> </tr>"
                    defaultBody = "<tr><td></br></td></tr>"
                    ' filepath starts as Nothing, which & treats as an empty string, so the first
                    ' block needs no special case.
                    filepath = filepath & renameBody & blankBody & closingBody & defaultBody
                Next
                arrParam.Add("EMAILALERTID") : arrValue.Add(EmailAlertID)
                ' Deletion follows a completed build; if building throws, this line is not reached
                ' and the events remain.
                objDB.storeProcedureNonQuery("DELETEEMAILALERTEVENTS", arrParam, arrValue)
                CreateEmailAlertBody = filepath
            End If
        Catch ex As Exception
            blnRollback = True
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            CreateEmailAlertBody = ""
        End Try
    End Function

    Private Sub SimpleButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton3.Click
        Try

            Dim dt As New DataTable
            arrParam = New ArrayList
            arrValue = New ArrayList
            ' Fresh empty lists are assigned so the procedure is called with no parameters.
            dt = objDB.storeProcedureDataTable("GET_EMAILALERTQUEUE", arrParam, arrValue, Nothing)
            Dim count As Int32 = dt.Rows.Count

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    Private Sub HyperLinkEdit1_OpenLink(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HyperLinkEdit1.OpenLink

    End Sub

    Private Sub SimpleButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton5.Click
        LoadSMTPSettings()
    End Sub

    Private Sub LoadSMTPSettings()

    End Sub

    Private Sub btnUseDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseDefault.Click
        ' Sets the port field to 25, the standard SMTP port; the integer is converted to the text
        ' "25".
        txtPortNo.Text = 25
    End Sub
    ''' <summary>
    ''' Order is icon, icon grid, then profile lookup. A throw from loadicon stops loadProfile, and
    ''' loadProfile catches its own errors, so they never reach this handler.
    ''' </summary>
    Private Sub frmTempForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            LoadApplicationIcon(Me)
            loadicon()
            loadProfile()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Binds all PROFILE rows to lkpProfile. The list shows names sorted ascending and stores
    ''' PROFILEID as the selected value. Unlike most methods here, errors are always shown and not
    ''' logged.
    ''' </summary>
    Public Sub loadProfile()
        Dim dt As DataTable
        Try
            dt = objDB.cmdDataTable("SELECT PROFILENAME,PROFILEID FROM PROFILE")
            lkpProfile.Properties.DataSource = dt
            ' For these plain columns, DataColumn.ToString returns the column name, which the
            ' lookup column uses as its field name.
            lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Columns("PROFILEID").ToString()))
            lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Columns("PROFILENAME").ToString()))
            lkpProfile.Properties.DisplayMember = dt.Columns("PROFILENAME").ToString
            lkpProfile.Properties.ValueMember = dt.Columns("PROFILEID").ToString
            ' Columns are found by name, so the name must match the query's column exactly.
            lkpProfile.Properties.Columns("PROFILENAME").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
            lkpProfile.Properties.Columns(dt.Columns("PROFILEID").ToString).Visible = False

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub
    Private Sub loadicon()
        Dim ds As New DataSet
        Dim objImageCollection As New DevExpress.Utils.ImageCollection
        Try
            ' Every iconmaster row is loaded; PopulateColumns then builds the layout view's
            ' columns from that table's schema.
            objDB.cmdDataset("select * from iconmaster", ds, Nothing)
            GridControl1.DataSource = ds.Tables(0)
            LayoutView1.PopulateColumns(ds.Tables(0))

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ' This method is used to set the autoHeight of the Layout View control.
    Private Sub SetAutoHeight(ByVal view As DevExpress.XtraGrid.Views.Layout.LayoutView)
        ' A null view leaves the grid height as it is.
        If view Is Nothing Then
            Return
        End If

        Try

            ' Hide the scrollbar for Layout View
            view.OptionsBehavior.ScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
            ' Set the minimum card size (the height will be overridden)
            view.CardMinSize = New Size(20, 20)

            ' With CardMinSize width 20, partial cards wrap at 25 pixels.
            view.OptionsView.PartialCardWrapThreshold = view.CardMinSize.Width + 5
            ' If the view info is not a LayoutViewInfo, TryCast gives Nothing, the next line
            ' throws, and the empty catch leaves the height unchanged.
            Dim info As DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo = TryCast(view.GetViewInfo(), DevExpress.XtraGrid.Views.Layout.ViewInfo.LayoutViewInfo)

            If info.VisibleCards.Count > 0 Then
                Dim rowCount As Int16
                If info.Bounds.Width <> 0 Then
                    ' Estimates card rows by treating each card as 20 pixels plus its left and
                    ' right spacing plus 5, times the row count, divided by the view width and
                    ' rounded up. With spacing 2 and 2, 10 rows and width 145: 29 × 10 = 290, and
                    ' 290 / 145 gives 2 rows.
                    rowCount = System.Math.Ceiling((((20 +
                    info.VisibleCards(0).Spacing.Left + info.VisibleCards(0).Spacing.Right + 5) *
                    view.RowCount) / info.Bounds.Width))
                Else
                    ' A zero width would divide by zero, so one row is assumed.
                    rowCount = 1
                End If
                ' Height is card height plus top and bottom spacing, per row, plus two vertical
                ' intervals per row. For card height 40, spacing 2 and 2, 2 rows and interval 3:
                ' 44 × 2 + 3 × 4 = 100.
                Me.GridControl1.Height = ((info.VisibleCards(0).Bounds.Height + info.VisibleCards(0).Spacing.Bottom) + info.VisibleCards(0).Spacing.Top) * rowCount + view.CardVertInterval * (rowCount * 2)
            Else
                ' With no visible cards the grid shrinks to 25 pixels.
                Me.GridControl1.Height = 25
            End If
        Catch ex1 As Exception

        End Try
    End Sub
    Private Sub SimpleButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton4.Click
        SaveSMTPSettings()
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

    End Sub
    Private Function SaveSMTPSettings() As Boolean

    End Function

    ''' <summary>
    ''' Validates the form, saves SMTP settings, then writes seven server settings in a fixed order.
    ''' Each step runs only if the previous one succeeded. Each write is a separate procedure call,
    ''' so settings written before a failure stay saved.
    ''' </summary>
    Private Sub SimpleButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton6.Click
        Try


            ' The document count is required, and must be numeric, only when scheduled-backup
            ' alerts are on.
            If chkAlertSchdBkp.Checked Then
                If txtExpDocCount.Text.Trim = "" Then
                    txtExpDocCount.Focus()
                    System.Windows.Forms.MessageBox.Show("enter document count")
                    Exit Sub
                End If
                ' IsNumeric also accepts decimals and signs, so "2.5" or "-3" pass.
                If Not IsNumeric(txtExpDocCount.Text.Trim) Then
                    txtExpDocCount.Focus()
                    System.Windows.Forms.MessageBox.Show("enter numeric value")
                    Exit Sub
                End If

            End If

            ' A recipient is required only when at least one of the six alert boxes is checked;
            ' otherwise an empty address can be saved.
            If (chkAlertSchdBkp.Checked = True Or _
            chkAlertOptimize.Checked = True Or _
            chkAlertExport.Checked = True Or _
            chkAlertResetPwd.Checked = True Or _
            chkAlertServiceDown.Checked = True Or _
            chkAlertOCR.Checked = True) Then

                If txtTO.Text.Trim = "" Then
                    txtTO.Focus()
                    System.Windows.Forms.MessageBox.Show("enter email address")
                    Exit Sub
                End If
            End If

            If Not SaveSMTPSettings() Then
                System.Windows.Forms.MessageBox.Show("Error in saving STMP settings")
                Exit Sub
            End If

            If Not UpdateAlertFlag("EMAILTO", txtTO.Text, DBNull.Value) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If
            ' tagval is a String, so Checked arrives as "True" or "False".
            If Not UpdateAlertFlag("DOCEXPORT", chkAlertExport.Checked, txtExpDocCount.Text) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If

            If Not UpdateAlertFlag("OCR", chkAlertOCR.Checked, DBNull.Value) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If
            If Not UpdateAlertFlag("OPTIMIZATION", chkAlertOptimize.Checked, DBNull.Value) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If
            If Not UpdateAlertFlag("RESETPWD", chkAlertResetPwd.Checked, DBNull.Value) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If
            ' The failure-only checkbox travels as the parameter of the scheduled-backup setting.
            If Not UpdateAlertFlag("SCHDBKP", chkAlertSchdBkp.Checked, chkAlertSchdBkpFailure.Checked) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If


            If Not UpdateAlertFlag("SERVICEDOWN", chkAlertServiceDown.Checked, DBNull.Value) Then
                System.Windows.Forms.MessageBox.Show("Error in saving EmailAlert Flag")
                Exit Sub
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Writes one named setting through UPDATESERVERSETTINGS with a value and an optional
    ''' parameter. It returns True when the call completes and False after logging any exception.
    ''' Fresh lists replace the shared ones so no earlier parameters are sent.
    ''' </summary>
    Private Function UpdateAlertFlag(ByVal tagnm As String, ByVal tagval As String, ByVal tagparam As Object) As Boolean
        Try
            arrParam.Clear()
            arrValue.Clear()
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("TAGNAME") : arrValue.Add(tagnm)
            arrParam.Add("TAGVAL") : arrValue.Add(tagval)
            arrParam.Add("TAGPARAM") : arrValue.Add(tagparam)
            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", arrParam, arrValue)
            UpdateAlertFlag = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            UpdateAlertFlag = False
        End Try

    End Function

    Private Sub PanelControl1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelControl1.Paint

    End Sub

    Private Sub SimpleButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton7.Click
        Dim obgetIcon As New clsGetIcon
        ' Each click adds another image, but the picture box always shows index 0, the first image
        ' ever added.
        ImageList1.Images.Add(obgetIcon.GetDefaultIcon("C:\Sample", 0, True))
        PictureBox1.Image = ImageList1.Images(0)
    End Sub

    Private Sub SimpleButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton8.Click

    End Sub


    Private Sub SimpleButton11_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButton11.Click

    End Sub


    Private Sub XtraScrollableControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XtraScrollableControl1.Click

    End Sub

    ''' <summary>
    ''' Each click creates a new editor and adds it to PanelControl6; earlier ones remain in the
    ''' panel's Controls collection. It then builds a five-column property table and a profile
    ''' table, fills both, and hands them to the editor.
    ''' </summary>
    Private Sub btnProfprop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProfprop.Click
        profcont = New ProfileProperty.ProfileProperty
        PanelControl6.Controls.Add(profcont)
        profcont.Dock = DockStyle.Fill
        'Properties add

        Dim dtprofile As New DataTable
        Dim dtprop As New DataTable
        ' VB array bounds are upper indexes, so this array has five slots, 0 through 4, all
        ' filled.
        Dim pcol(4) As DataColumn
        pcol(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
        pcol(1) = New DataColumn("PROPERTYNAME", Type.GetType("System.String"))
        pcol(2) = New DataColumn("REQUIREDFIELD", Type.GetType("System.Boolean"))
        pcol(3) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
        pcol(4) = New DataColumn("DATATYPE", Type.GetType("System.String"))

        dtprop.Columns.AddRange(pcol)

        ' This array has three slots; only two are filled, and AddRange skips the empty one.
        Dim proffield(2) As DataColumn
        proffield(0) = New DataColumn("PROFILENAME", Type.GetType("System.String"))
        proffield(1) = New DataColumn("PROFILEID", Type.GetType("System.String"))
        dtprofile.Columns.AddRange(proffield)
        adddata(dtprofile, dtprop)
        ' "PF0001" is the id adddata gives the first generated profile.
        profcont.assigndataset(dtprofile, dtprop, True, "PF0001")
        profcont.AllowEdit = True
    End Sub
    ''' <summary>
    ''' Fills five property rows, PR0001 to PR0005, and four profile rows, PF0001 to PF0004. Ids
    ''' come from "PR000" or "PF000" followed by the counter, so they keep four digits only while
    ''' the counter stays below 10.
    ''' </summary>
    Private Sub adddata(ByRef dtprof As DataTable, ByRef dtprop As DataTable)
        Dim intNo As Int16 = 1
        While (intNo <= 5)
            Dim row As DataRow = dtprop.NewRow
            row("PROPERTYID") = "PR000" & intNo
            row("PROPERTYNAME") = "Property-" & intNo
            ' The text "False" is converted to the Boolean column type when it is stored.
            row("REQUIREDFIELD") = "False"
            row("PROPERTYVALUE") = "Propertyvalue " & intNo
            row("DATATYPE") = "TEXT"
            dtprop.Rows.Add(row)
            intNo = intNo + 1
        End While
        ' AcceptChanges marks the rows unchanged, so they do not count as pending additions.
        dtprop.AcceptChanges()

        Dim intNo2 As Int16 = 1

        While (intNo2 <= 4)
            Dim row As DataRow = dtprof.NewRow
            row("PROFILEID") = "PF000" & intNo2
            row("PROFILENAME") = "Profile Name " & intNo2
            dtprof.Rows.Add(row)
            intNo2 = intNo2 + 1
        End While

        dtprof.AcceptChanges()

    End Sub
    Private Sub SimpleButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton13.Click
        ' Until btnProfprop has been clicked, profcont is not on the form and has nothing to cancel.
        profcont.Cancel_prop()
    End Sub

    Private Sub SimpleButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton12.Click
        ' Until btnProfprop has been clicked, profcont has no object, so nothing is saved.
        profcont.save_Property(False)
    End Sub

    Private Sub btnRedSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedSize.Click
        ' Each click narrows the panel by 10 pixels and keeps its height.
        PanelControl6.Size = New Size(PanelControl6.Size.Width - 10, PanelControl6.Size.Height)
    End Sub

    Private Sub SimpleButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton14.Click
        ' Until btnProfprop has been clicked, profcont is not on the form, so this shows nothing.
        profcont.Show_lkpProfile = True
    End Sub
    Private Sub chkAlertResetPwd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlertResetPwd.CheckedChanged

    End Sub
    ''' <summary>
    ''' Sets up the search lookup. The column names must match the FILE table from FOLDERSEARCH:
    ''' FNAME is shown and FFID is the value; the text editor is hidden.
    ''' </summary>
    Private Sub FillResult()
        Try
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("FNAME"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("FPATH"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("FFID"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("SEID"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("OWNERID"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("CKOUT"))
            LkpSearch.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("ICONID"))
            LkpSearch.Properties.DisplayMember = "FNAME"
            LkpSearch.Properties.ValueMember = "FFID"
            LkpSearch.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Catch ex As Exception
            MessageBox.Show(ex.ToString)

        End Try

    End Sub
    Private Sub LkpSearch_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LkpSearch.EditValueChanged
        ' No search runs until three characters are typed; a cleared value counts as empty. The
        ' length is taken before trimming, so leading spaces count toward the three.
        If Convert.ToString(LkpSearch.EditValue).Length >= 3 Then
            Dim Str As String
            ' Turns the typed text into a SQL LIKE pattern. "*.*" means everything ("%"), text
            ' with * has each * replaced by %, and other text is wrapped in % for a contains
            ' match. Afterward each ? becomes _. "rep?rt" gives "%rep_rt%", and "*.pdf" gives
            ' "%.pdf".
            Select Case LkpSearch.EditValue.ToString
                Case "*.*"
                    Str = "%"
                Case Else
                    If LkpSearch.EditValue.ToString.Contains("*") Then
                        Str = LkpSearch.EditValue.ToString.Trim.Replace("*", "%")
                    Else
                        Str = "%" & LkpSearch.EditValue.ToString.Trim & "%"
                    End If

            End Select
            Dim replacewith As String = "_"
            Str = Replace(Str, "?", replacewith)
            FillTreeSearch(Str)
            ' Lets the form process pending messages after the lookup is refilled.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Runs FOLDERSEARCH for a pattern and the current user, then binds the file rows to LkpSearch.
    ''' Returned security rows are merged into the shared dsSecurityRight, and a list right and lock
    ''' state are worked out for each file.
    ''' </summary>
    Private Sub FillTreeSearch(ByVal strsearchtxt As String)
        Dim arrParam As New ArrayList
        Dim arrValue As New ArrayList
        Dim arrorder As New ArrayList
        Dim arrFldIndex As New ArrayList
        Dim arrField As New ArrayList
        Dim dsFileList As DataSet
        Dim intRow As Integer
        Dim dtFilteredSecurity As DataTable

        Dim arrSEID As New ArrayList
        Try
            Dim strSearch As String
            strSearch = strsearchtxt


            ' The five lists run in parallel per parameter: name, value, field index, SQL type and
            ' size. The pattern's size is its own length, and the user id is Char(6).
            arrParam.Add("SRCHQUERY") : arrValue.Add(strSearch) : arrFldIndex.Add(1) : arrField.Add(System.Data.SqlDbType.NVarChar) : arrorder.Add(strSearch.Length)
            arrParam.Add("UID") : arrValue.Add(strUserId) : arrFldIndex.Add(1) : arrField.Add(System.Data.SqlDbType.Char) : arrorder.Add(6)
            dsFileList = objDB.storeProcedureDataset("FOLDERSEARCH", arrParam, arrValue, Nothing, arrFldIndex, arrField, arrorder)
            ' With fewer than two result tables, the lookup keeps its previous data source.
            If dsFileList Is Nothing OrElse dsFileList.Tables.Count < 2 Then
                Exit Sub
            End If
            dtFilteredSecurity = New DataTable()
            If dsFileList.Tables.Count > 0 Then

                ' Table roles are chosen by whether the FFID column is present, not by position.
                If dsFileList.Tables(0).Columns.Contains("FFID") Then
                    dsFileList.Tables(0).TableName = "FILE"
                Else
                    dsFileList.Tables(0).TableName = "SECURITY"
                End If

                If dsFileList.Tables.Count > 1 Then
                    If dsFileList.Tables(1).Columns.Contains("FFID") Then
                        dsFileList.Tables(1).TableName = "FILE"
                    Else
                        dsFileList.Tables(1).TableName = "SECURITY"
                    End If
                End If

                dtFilteredSecurity = dsFileList.Tables("SECURITY")
            End If
            LkpSearch.Properties.DataSource = dsFileList.Tables("FILE")
            ' On the first call the shared dataset is created from this result.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet()
                dsSecurityRight.Merge(dtFilteredSecurity)
            End If

            ' Existing rows with the same SECURITYID and USERID are deleted and committed, then
            ' the new rows are merged in, so each pair keeps its latest values. On the first call
            ' this removes and re-adds the rows just merged.
            For cnt As Integer = 0 To dtFilteredSecurity.Rows.Count - 1
                Dim drn() As DataRow = dsSecurityRight.Tables(0).Select("SECURITYID='" & dtFilteredSecurity.Rows(cnt).Item("SECURITYID") & " ' AND USERID='" & dtFilteredSecurity.Rows(cnt).Item("USERID") & "'")
                If drn.Length > 0 Then
                    drn(0).Delete()
                End If
            Next
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(dtFilteredSecurity)

            Dim lockIdx As Integer

            For intRow = 0 To dsFileList.Tables("FILE").Rows.Count - 1
                ' arrSEID holds security ids that have already passed the list check, so each
                ' passing id is checked once per search. Files that fail are skipped, and a failed
                ' id is checked again for the next file with that id.
                If Not arrSEID.Contains(dsFileList.Tables("FILE").Rows(intRow).Item("SEID")) Then
                    Dim drSecurity() As DataRow = dtFilteredSecurity.Select("SECURITYID='" & dsFileList.Tables("FILE").Rows(intRow).Item("SEID") & "'")
                    If Not FileFolderRight(dsFileList.Tables("FILE").Rows(intRow).Item("SEID"), dsFileList.Tables("FILE").Rows(intRow).Item("OWNERID"), MainModule.RIGHT.LIST, Nothing, drSecurity) Then Continue For
                    arrSEID.Add(dsFileList.Tables("FILE").Rows(intRow).Item("SEID"))
                End If

                ' Lock index 0 means not checked out, 1 means checked out by the current user, and
                ' 2 means checked out by someone else.
                If dsFileList.Tables("FILE").Rows(intRow).Item("CKOUT") Is DBNull.Value Then
                    lockIdx = 0
                ElseIf strUserId = dsFileList.Tables("FILE").Rows(intRow).Item("CKOUT") Then
                    lockIdx = 1
                Else
                    lockIdx = 2
                End If
                ' The icon key is "AUM" followed by the row's ICONID.
                GetIconIDX("AUM" & dsFileList.Tables("FILE").Rows(intRow).Item("ICONID"), lockIdx, 0, False)
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub LkpSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LkpSearch.KeyPress

    End Sub

    Private Sub LkpSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LkpSearch.TextChanged


    End Sub

    ''' <summary>
    ''' Loads the files of the profile selected in lkpProfile and binds them to the grid, hiding 21
    ''' system columns. An empty result leaves the grid's previous data in place.
    ''' </summary>
    Private Sub SimpleButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton15.Click
        Try
            arrParam.Clear()
            arrValue.Clear()
            ' The shared lists are cleared rather than replaced, so they must already exist when
            ' this runs.
            arrParam.Add("PFID") : arrValue.Add(lkpProfile.EditValue)

            Dim dt As New DataTable
            dt = objDB.storeProcedureDataTable("VIEWSPROFILE", arrParam, arrValue, Nothing)
            If Not dt.Rows.Count = 0 Then
                gdView.DataSource = dt
                gvView.Columns("FILEID").Visible = False
                gvView.Columns("FILEDESC").Visible = False
                gvView.Columns("FILECREATEDDATE").Visible = False
                gvView.Columns("FILEACCESSEDDATE").Visible = False
                gvView.Columns("SECURITYID").Visible = False
                gvView.Columns("AUDITID").Visible = False
                gvView.Columns("OWNERID").Visible = False
                gvView.Columns("CHECKOUTBY").Visible = False
                gvView.Columns("THUMBNAIL").Visible = False
                gvView.Columns("NOTES").Visible = False
                gvView.Columns("LINKTO").Visible = False
                gvView.Columns("FLAGIMAGEID").Visible = False
                gvView.Columns("SECTIONID").Visible = False
                gvView.Columns("SECCOLOR").Visible = False
                gvView.Columns("VERSIONNOTE").Visible = False
                gvView.Columns("PROFID").Visible = False
                gvView.Columns("OCR_FLAG").Visible = False
                gvView.Columns("DOCUMENTTYPE").Visible = False
                gvView.Columns("TOKENID").Visible = False
                gvView.Columns("WFINSTANCEID").Visible = False
                gvView.Columns("DIGISIGN").Visible = False
            End If
            ' Cleared afterward so PFID is not carried into the next caller that uses the shared
            ' lists.
            arrParam.Clear()
            arrValue.Clear()
        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try


    End Sub
End Class
