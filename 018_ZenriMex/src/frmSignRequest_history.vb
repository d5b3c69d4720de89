' Shows the stored history of one signing request, identified by a token id, and lets the user
' change its expiry and password settings. The Load handler fills objsignreq from the business
' layer, then builds the file tokens, the path map used for tooltips and the event-log grid from
' it. Token clicks record the selected file for the popup menu, and the tooltip looks up the path
' for the token under the mouse. btnOK compares the controls with the values loaded into
' objsignreq and writes through a fresh SignRequestMaster only when something differs.
#Region "Imports"
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ViewInfo
Imports DVCommon.ModMain
Imports MelranexBL
#End Region
Public Class frmSignRequest_history
#Region "global Variables"
    Dim strtokenid As String
    Dim IFLAG As Integer
    ''' <summary>
    ''' Holds the most recently created file token; each token built in Load replaces it.
    ''' </summary>
    Private WithEvents toke As TokenEditToken
    ''' <summary>
    ''' Maps each file id to the path text shown in that file token's tooltip; filled once per
    ''' distinct id in Load.
    ''' </summary>
    Dim arrpath As New Hashtable
    ''' <summary>
    ''' Value of the last clicked token, used by the Open Location menu item; stays empty until a
    ''' token is clicked.
    ''' </summary>
    Dim selectedtoken As String = ""
    ''' <summary>
    ''' The request as loaded; btnOK compares the edited controls against these original values.
    ''' </summary>
    Dim objsignreq As New SignRequestMaster
#End Region
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The token id picks the request to load, and the flag is passed on to the loader and decides
    ''' in Load whether expiry and password can be edited.
    ''' </summary>
    Public Sub New(ByVal token As String, ByVal FLAG As Integer)
        InitializeComponent()
        strtokenid = token
        IFLAG = FLAG
    End Sub
    Private Sub frmSignRequest_history_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' A flag of 1 opens the form read-only for expiry and password: the values are still
            ' shown but the controls are disabled.
            If IFLAG = 1 Then
                chkExpiry.Enabled = False
                dtExpiry.Enabled = False

                chkPassword.Enabled = False
                txtpswd.Enabled = False


            End If
            objsignreq.TokenID = strtokenid
            ' If the details cannot be loaded, the form closes before any label, token or grid is
            ' filled.
            If objsignreq.GetAllDetailsSignRequest(strtokenid, CShort(IFLAG)) = False Then
                Me.Close()
                Exit Sub
            End If
            lblToken.Text = strtokenid

            If objsignreq.ReqPswd = True Then
                chkPassword.Checked = True
                txtpswd.Text = objsignreq.Password
            Else
                chkPassword.Checked = False
                txtpswd.Text = ""
            End If
            lblsender.Text = objsignreq.UserName
            tknfilename.Properties.Tokens.Clear()
            Dim arr As New ArrayList()
            If objsignreq.Expiry = True Then
                chkExpiry.Checked = True
                ' ExpiryDate is nullable and is read only when the Expiry flag is set, so requests
                ' without an expiry never touch its Value.
                dtExpiry.DateTime = objsignreq.ExpiryDate.Value
            Else
                chkExpiry.Checked = False
            End If
            lblcreated_date.Text = CStr(objsignreq.CreatedDate.Value)

            ' Status codes "0" to "3" map to display text; any other code leaves the label text
            ' unchanged. The raw code is still kept in Tag.
            If objsignreq.STATUS = "0" Then
                lblStatus.Text = "Not Started"
            ElseIf objsignreq.STATUS = "1" Then
                lblStatus.Text = "In Process"
            ElseIf objsignreq.STATUS = "2" Then
                lblStatus.Text = "Completed"
            ElseIf objsignreq.STATUS = "3" Then
                lblStatus.Text = "Cancelled"
            End If
            lblStatus.Tag = objsignreq.STATUS
            For Each Fileinfo As SignRequest_FileInfo In objsignreq.SignFileInfo

                If Fileinfo IsNot Nothing Then
                    If Fileinfo.FileID IsNot Nothing Then
                        ' A file can appear more than once in SignFileInfo. The check stops a
                        ' second token for the same id and also prevents Hashtable.Add from
                        ' throwing on a duplicate key in arrpath.
                        If Not arr.Contains(Fileinfo.FileID) Then


                            ' The token shows the file name and carries the file id as its value,
                            ' which is the key used in arrpath and for the tooltip.
                            toke = New TokenEditToken(Fileinfo.FileName, Fileinfo.FileID)

                            tknfilename.Properties.Tokens.Add(toke)
                            ' EditValue collects the ids as a comma-separated list: the first id
                            ' starts it and later ones are appended, so ids 7 then 9 give "7,9".
                            If tknfilename.HasTokens = False Then
                                tknfilename.EditValue = toke.Value.ToString
                            Else
                                tknfilename.EditValue = tknfilename.EditValue & "," & toke.Value.ToString()
                            End If
                            arr.Add(Fileinfo.FileID)
                            ' Stores the second segment of GetPath's result split on '>'. A result
                            ' with no '>' throws here, and the outer Catch then ends loading for
                            ' the remaining files and the grid.
                            arrpath.Add(Fileinfo.FileID, GetPath(Fileinfo.FileID, "N").Split(">"c)(1))
                        End If
                    End If
                End If
            Next
            Dim tbl1 As DataTable = createtable_signeventlog(objsignreq)
            gdEventLog.DataSource = tbl1
            ' A VisibleIndex of -1 hides FILEID and FILENAME. The rest display in the order
            ' Timestamp, Activity, Signer, IP Address, Device.
            gvEventLog.Columns("FILEID").VisibleIndex = -1
            gvEventLog.Columns("ACTIVITYDATE").VisibleIndex = 0
            gvEventLog.Columns("ACTIVITY").VisibleIndex = 1
            gvEventLog.Columns("FILENAME").VisibleIndex = -1
            gvEventLog.Columns("RECIPIENTNAME").VisibleIndex = 2
            gvEventLog.Columns("IPADRESS").VisibleIndex = 3
            gvEventLog.Columns("DEVICE").VisibleIndex = 4

            gvEventLog.Columns("ACTIVITYDATE").Caption = "Timestamp"
            gvEventLog.Columns("ACTIVITY").Caption = "Activity"
            gvEventLog.Columns("FILENAME").Caption = "Filename"
            gvEventLog.Columns("RECIPIENTNAME").Caption = "Signer"
            gvEventLog.Columns("IPADRESS").Caption = "IP Address"
            gvEventLog.Columns("DEVICE").Caption = "Device"

        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the request's event-log entries into an untyped table, so every column holds the
    ''' entries' values as added. Null entries are skipped, and a missing log gives an empty table
    ''' that still has all seven columns the grid setup expects.
    ''' </summary>
    Private Function createtable_signeventlog(ByVal objsignreq As SignRequestMaster) As DataTable
        Try
            Dim tblsignrecipient As New DataTable
            tblsignrecipient.Columns.Add("FILEID")
            tblsignrecipient.Columns.Add("FILENAME")
            tblsignrecipient.Columns.Add("ACTIVITYDATE")
            tblsignrecipient.Columns.Add("IPADRESS")
            tblsignrecipient.Columns.Add("DEVICE")
            tblsignrecipient.Columns.Add("ACTIVITY")
            tblsignrecipient.Columns.Add("RECIPIENTNAME")
            If objsignreq.SignReqHistoryEventlog Is Nothing = False Then
                For i As Integer = 0 To objsignreq.SignReqHistoryEventlog.Count - 1 Step 1
                    If objsignreq.SignReqHistoryEventlog(i) Is Nothing = False Then
                        Dim drnew As DataRow
                        drnew = tblsignrecipient.NewRow()
                        With objsignreq.SignReqHistoryEventlog(i)
                            drnew("FILEID") = .FileID
                            drnew("FILENAME") = .FileName
                            drnew("ACTIVITYDATE") = .ActivityDate
                            drnew("IPADRESS") = .IPAddress
                            drnew("DEVICE") = .Device
                            drnew("ACTIVITY") = .Activity
                            drnew("RECIPIENTNAME") = .RecipientName
                            tblsignrecipient.Rows.Add(drnew)
                        End With
                    End If
                Next
            End If
            Return tblsignrecipient
        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Function

    Private Function createtablesignreq_recipients(ByVal objsignreq As SignRequestMaster)
        Try
            Dim tblsignrecipient As New DataTable
            tblsignrecipient.Columns.Add("RECIPIENTNAME")
            tblsignrecipient.Columns.Add("RECIPIENTEMAILID")
            tblsignrecipient.Columns.Add("STATUS")
            tblsignrecipient.Columns.Add("SENTON")
            tblsignrecipient.Columns.Add("LASTACTIVITYDATE")
            For i As Integer = 0 To objsignreq.SignRecipient.Count - 1 Step 1
                If objsignreq.SignRecipient(i) Is Nothing = False Then
                    Dim drnew As DataRow
                    drnew = tblsignrecipient.NewRow()
                    With objsignreq.SignRecipient(i)
                        drnew("RECIPIENTNAME") = .RecipientName
                        drnew("RECIPIENTEMAILID") = .RecipientEmailID
                        drnew("STATUS") = .Status
                        drnew("SENTON") = .SentOn
                        drnew("LASTACTIVITYDATE") = .LastActivityDate
                        tblsignrecipient.Rows.Add(drnew)
                    End With

                End If
            Next
            Return tblsignrecipient
        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Function
    ''' <summary>
    ''' Setting Checked in Load raises this only when the value changes. After that, the date
    ''' editor's visibility follows the checkbox.
    ''' </summary>
    Private Sub chkExpiry_CheckedChangedd(sender As Object, e As EventArgs) Handles chkExpiry.CheckedChanged
        Try

            If chkExpiry.Checked Then
                dtExpiry.Visible = True
            Else
                dtExpiry.Visible = False
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way for the password box as the expiry handler does for the date editor.
    ''' </summary>
    Private Sub chkPassword_CheckedChanged(sender As Object, e As EventArgs) Handles chkPassword.CheckedChanged
        Try
            If chkPassword.Checked Then
                txtpswd.Visible = True
            Else
                txtpswd.Visible = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stored path for the token under the mouse by looking it up in arrpath with the
    ''' token's file-id value. Passing the token as the tooltip object lets the tip refresh when the
    ''' mouse moves to another token.
    ''' </summary>
    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        Try
            Dim tok As TokenEdit = TryCast(e.SelectedControl, TokenEdit)
            If tok IsNot Nothing Then
                Dim info As TokenEditHitInfo = tok.CalcHitInfo(e.ControlMousePosition)
                If info.InToken Then
                    Dim path As String = arrpath.Item(info.Token.Value)
                    e.Info = New ToolTipControlInfo(info.Token, path)
                End If
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the dialog and then opens the location of the file last recorded by TokenClick.
    ''' </summary>
    Private Sub tbtnOpenLocation_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnOpenLocation.ItemClick
        Try
            Me.Close()
            OpenLocation(selectedtoken)
        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub

    Private Sub tknfilename_MouseUp(sender As Object, e As MouseEventArgs) Handles tknfilename.MouseUp
        Try

            Dim tok As TokenEdit = TryCast(sender, TokenEdit)
            If tok IsNot Nothing Then
                Dim info As TokenEditHitInfo = tok.CalcHitInfo(e.Location)
                ' The popup menu appears only on a right-click that lands on a token. A click on
                ' empty editor space does nothing.
                If info.InToken = True Then
                    If e.Button = MouseButtons.Right Then
                        PopupMenu1.ShowPopup(Cursor.Position)
                    End If
                End If
            End If

        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub

    Private Sub tknfilename_Properties_TokenClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.TokenEditTokenClickEventArgs) Handles tknfilename.Properties.TokenClick
        selectedtoken = e.Value
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            Dim boolchk As Boolean = False
            ' The expiry checks form one ElseIf chain, so the date is compared only when the
            ' expiry flag itself is unchanged. A new date counts as a change only if it is later
            ' than today, so moving the date to today or earlier saves nothing on its own.
            If objsignreq.Expiry = False And chkExpiry.Checked = True Then
                boolchk = True
            ElseIf objsignreq.Expiry = True And chkExpiry.Checked = False Then
                boolchk = True
            ElseIf dtExpiry.DateTime <> objsignreq.ExpiryDate Then
                If dtExpiry.DateTime > Now.Date Then
                    boolchk = True
                End If
            End If

            ' The password checks form a separate chain, so a password change can trigger a save
            ' even when the expiry settings are untouched.
            If chkPassword.Checked = True And objsignreq.ReqPswd = False Then
                boolchk = True
            ElseIf chkPassword.Checked = False And objsignreq.ReqPswd = True Then
                boolchk = True
            ElseIf txtpswd.EditValue <> objsignreq.Password Then
                boolchk = True
            End If

            If boolchk = True Then
                ' A fresh object carries only the edited fields and the token id. objsignreq keeps
                ' its loaded values.
                Dim tmpsign As New SignRequestMaster
                tmpsign.Expiry = chkExpiry.Checked
                tmpsign.ReqPswd = chkPassword.Checked
                tmpsign.TokenID = objsignreq.TokenID
                If chkPassword.Checked = False Then
                    ' An unchecked password is saved as an empty string, and a checked one is
                    ' saved trimmed.
                    tmpsign.Password = ""
                Else
                    tmpsign.Password = txtpswd.Text.Trim()
                End If
                If chkExpiry.Checked = False Then
                    tmpsign.ExpiryDate = Nothing
                Else
                    ' Any time of day picked in the editor is stored as 23:59:59 on the chosen
                    ' day, so the request stays valid for that whole day.
                    tmpsign.ExpiryDate = New Date(dtExpiry.DateTime.Date.Year, dtExpiry.DateTime.Date.Month, dtExpiry.DateTime.Date.Day, 23, 59, 59)
                End If
                tmpsign.UpdatePass_Expiry(objsignreq.TokenID)
            End If
            ' This is set last, so the dialog returns OK only when saving succeeds.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' Resetting to None keeps the form from closing with a result after a failed save.
            Me.DialogResult = DialogResult.None
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)
        Try
            Dim obj As New SignRequestMaster()
            obj.TokenID = objsignreq.TokenID
            obj.SignRequest_completed(obj.TokenID)

        Catch ex As Exception
            WriteLogError(LogLocation.Devexpress, ex)
        End Try
    End Sub
End Class
