' A confirmation dialog for deleting files, folders or a drawer. The constructor stores a mode
' string, lists of file/folder IDs and names, a show-again flag and a message key. On Load, the
' mode (or, for other modes, the message key) picks the label text and button layout. On Yes, the
' handler runs the deletion that matches the mode, returns DialogResult.Yes and closes. On No, it
' returns DialogResult.No and sets the shared blnNobtn flag. Each handler logs its exceptions and
' shows them only when show_error is True.
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmYesNo
    ''' <summary>
    ''' Both Load and the Yes handler upper-case this with Cl_En before matching, so mode case does
    ''' not matter; the parameterless constructor leaves it Nothing, and those handlers then go
    ''' straight to their Catch.
    ''' </summary>
    Dim strFormMode As String
    Dim arrFileFolderID As ArrayList
    Dim arrFileFolderNm As ArrayList
    Dim blnShowAgain As Boolean
    Dim strMsg As String

    ''' <summary>
    ''' DRAWER, SINGLE and the CR, C and R message keys read only element 0 of the lists, while
    ''' MULTIPLE passes both whole lists on.
    ''' </summary>
    Sub New(ByVal strMode As String, Optional ByVal arrFileFolderID As ArrayList = Nothing, Optional ByVal arrFileFolderNm As ArrayList = Nothing, Optional ByVal blnShowAgain As Boolean = False, Optional ByVal msg As String = "")
        Me.strFormMode = strMode
        Me.arrFileFolderID = arrFileFolderID
        Me.arrFileFolderNm = arrFileFolderNm
        Me.blnShowAgain = blnShowAgain
        strMsg = msg
        InitializeComponent()
    End Sub
    Sub New()
        InitializeComponent()
    End Sub
    Private Sub btnYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnYes.Click
        Try
            ' Cleared first so that a Yes after an earlier No resets the shared flag.
            blnNobtn = False
            Select Case strFormMode.ToUpper(Cl_En)
                Case "DRAWER"
                    Dim objDeleteEntity As New clsDeleteFileFolders
                    objDeleteEntity.DeleteDrawer(arrFileFolderID(0))
                Case "SINGLE"
                    Dim objWait As Form = Nothing
                    Dim objDeleteFileFolder As clsDeleteFileFolders
                    ' The wait dialog is owned by this form; hiding frmDelYesNo and calling
                    ' DoEvents lets the screen repaint before the blocking delete runs.
                    objWait = New DevExpress.Utils.WaitDialogForm("", My.Resources.Deleting_FilesFolders & ControlChars.NewLine & My.Resources.App_PleaseWait, New Size(250, 80), Me)
                    Try
                        objWait.Owner = Me
                        frmDelYesNo.Visible = False
                        System.Windows.Forms.Application.DoEvents()
                        objDeleteFileFolder = New clsDeleteFileFolders
                        ' For a name ending in .lnk, only the CONTAINER row with that FILEID is
                        ' removed, with single quotes doubled inside the literal (O'B becomes
                        ' 'O''B'); the row is then marked "T" and blnDeleteFailed is cleared. Any
                        ' other name goes through clsDeleteFileFolders.Delete.
                        If IO.Path.GetExtension(arrFileFolderNm(0)).ToUpper(Cl) = ".LNK" Then
                            objDB.cmdExecuteNonQuery("DELETE FROM CONTAINER WHERE FILEID='" & Replace(CStr(arrFileFolderID(0)), "'", "''") & "'", Nothing, Nothing, Nothing, Nothing)
                            htSelectedRow(arrFileFolderID(0)) = "T"
                            blnDeleteFailed = False
                        Else
                            objDeleteFileFolder.Delete(arrFileFolderID(0))
                        End If
                        objMain.Activate()
                        objWait.Close()
                        objDeleteFileFolder = Nothing
                    Catch
                        objWait.Close()
                        frmDelYesNo.Visible = True
                        Throw
                    End Try
                Case "MULTIPLE"
                    DeleteFileFolder(arrFileFolderID, arrFileFolderNm, blnShowAgain)
            End Select

            ' Reached only when no exception occurred; TASK, CLEARTEMP and unknown modes do
            ' nothing here but still return Yes.
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    Private Sub btnNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNo.Click
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.No
            Me.Close()
            blnNobtn = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub frmYesNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient + " - " + Me.Text
            Dim image As System.Drawing.Bitmap = System.Drawing.SystemIcons.Question.ToBitmap()
            image.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = image
            ' Known modes get their own layout; any other mode falls to the message-key switch.
            Select Case strFormMode.ToUpper(Cl_En)
                Case "DRAWER"
                    lblMessage.Text = Message("A33")
                    lblMessage.Text = lblMessage.Text + ControlChars.NewLine + ControlChars.NewLine + Message("A34")

                    btnYes.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    ' Centres the pair around the panel's midpoint with a 5-pixel gap on each
                    ' side; for example, a panel width of 300 and a button width of 75 give Yes at
                    ' 150-75-5=70 and No at 70+75+5=150.
                    btnYes.Left = (PanelControl2.Width / 2) - btnYes.Width - 5
                    btnNo.Left = btnYes.Left + btnYes.Width + 5

                Case "TASK"
                    lblMessage.Text = Message("A100")
                    lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
                Case "CLEARTEMP"
                    lblMessage.Text = Message("A390")
                    btnYes.Text = My.Resources.Option_ClearTem_Msg
                    btnYes.Size = New Size(200, 21)
                    btnNo.Text = My.Resources.ButtonCaptionCancel
                    ' The widened form and fixed positions fit the 200-pixel Yes button beside
                    ' Cancel.
                    Me.Width = 400
                    btnNo.Location = New Point(268, 5)
                    btnYes.Location = New Point(53, 5)
                Case Else
                    Select Case strMsg
                        Case "CR"
                            ' Wraps the first name in single quotes before the message text, so
                            ' the name list must have at least one element.
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A42")
                        Case "C"
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A40")
                        Case "R"
                            lblMessage.Text = "'" & arrFileFolderNm(0).ToString & "' " & Message("A41")
                        Case "FCR"
                            lblMessage.Text = Message("A48")
                        Case "WFL"
                            lblMessage.Text = Message("W8")
                        Case "WFD"
                            lblMessage.Text = Message("W10")
                        Case "DR"
                            lblMessage.Text = Message("A33")
                            lblMessage.Text = lblMessage.Text + ControlChars.NewLine + ControlChars.NewLine + Message("A34")

                            btnYes.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                            btnYes.Left = (PanelControl2.Width / 2) - btnYes.Width - 5
                            btnNo.Left = btnYes.Left + btnYes.Width + 5
                            ' Returning here skips the alignment below, so DR keeps the designer's
                            ' label alignment.
                            Exit Sub
                        Case "FILE"
                            lblMessage.Text = Message("A45")
                            lblMessage.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
                        Case Else
                            lblMessage.Text = Message("A173")
                    End Select
                    ' Every other message key gets left-aligned, vertically centred text.
                    lblMessage.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                    lblMessage.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
            End Select

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
