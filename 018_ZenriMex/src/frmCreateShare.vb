' Dialog that either creates a new share link for an item or edits the password and expiry of an
' existing one, each stored as a row of the SHARELINK table. The constructor records the mode,
' item id, host name, token and display path. Load then either generates a token not yet in
' SHARELINK, or reads the existing row and fills the controls from it. Tokens come from
' GetTokenID, which calls RandomString and RandomNumber; both draw on SecureNext over one shared
' cryptographic generator. The share button validates the inputs, then inserts or updates the row,
' records an audit event and closes the dialog with OK.
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmCreateShare
    ''' <summary>
    ''' Expected to be "NEW" or "EDIT"; any other value makes Load and the share button skip all
    ''' mode-specific work.
    ''' </summary>
    Dim mode As String
    Dim FFID As String
    Dim strHostName As String
    Dim tokenId As String
    Dim dtLink As DataTable
    Dim strNamePath As String
    ''' <summary>
    ''' Shared by every instance of the form, so all tokens from any open dialog come from one
    ''' generator.
    ''' </summary>
    Private Shared ReadOnly secureRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
    ''' <summary>
    ''' In NEW mode the tid argument is discarded, because Load overwrites tokenId with a freshly
    ''' generated one; path is only shown in lblLoc.
    ''' </summary>
    Sub New(ByVal status As String, ByVal Fid As String, ByVal hostName As String, Optional tid As String = "", Optional path As String = "")
        InitializeComponent()
        mode = status
        FFID = Fid
        strHostName = hostName
        tokenId = tid
        strNamePath = path
    End Sub
    Private Sub frmCreateShare_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            MainModule.LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient + " - " + Me.Text
            lblLoc.Text = strNamePath
            If mode = "NEW" Then
                pnlPwd.Enabled = False
                pnlDate.Enabled = False
                lnkRest.Visible = False
                dtExpire.DateTime = Date.Today
                tokenId = GetTokenID()
                ' Regenerates until no SHARELINK row has the candidate token, so a new link never
                ' reuses an existing TOKENID; single quotes are doubled before the token is placed
                ' in the SQL text.
                While objDB.cmdExecuteScalar("SELECT COUNT(TOKENID) FROM SHARELINK WHERE TOKENID='" + Replace(tokenId, "'", "''") + "'", False) <> 0
                    tokenId = GetTokenID()
                End While
                ' Adds a separator only when the host name lacks a trailing slash, so the joined
                ' link never contains a doubled slash.
                If strHostName.EndsWith("/") Then
                    txtLink.Text = strHostName + "SharedLink.aspx?TokenID=" + tokenId
                Else
                    txtLink.Text = strHostName + "/SharedLink.aspx?TokenID=" + tokenId
                End If

            ElseIf mode = "EDIT" Then
                btnShare.Text = My.Resources.Resources.ButtonCaptionSave
                txtLink.Properties.ReadOnly = True
                dtLink = New DataTable
                dtLink = objDB.cmdDataTable("SELECT * FROM SHARELINK WHERE TOKENID='" + Replace(tokenId, "'", "''") + "'")
                If dtLink.Rows.Count > 0 Then
                    If strHostName.EndsWith("/") Then
                        txtLink.Text = strHostName + "SharedLink.aspx?TokenID=" + dtLink.Rows(0)("TOKENID").ToString()
                    Else
                        txtLink.Text = strHostName + "/SharedLink.aspx?TokenID=" + dtLink.Rows(0)("TOKENID").ToString()
                    End If

                    ' SETPWD is read as a Boolean; an existing password is shown but locked until
                    ' the reset link enables the boxes.
                    If dtLink.Rows(0)("SETPWD") Then
                        pnlPwd.Enabled = True
                        txtConfPwd.Enabled = False
                        txtPwd.Enabled = False
                        lnkRest.Visible = True
                        ' Checking the box fires chkPwd_CheckedChanged, which enables the panel
                        ' and clears both boxes, so the stored password must be written only after
                        ' this line.
                        chkPwd.Checked = True
                        txtPwd.Text = dtLink.Rows(0)("PWD")
                        txtConfPwd.Text = dtLink.Rows(0)("PWD")
                    Else
                        pnlPwd.Enabled = False
                        lnkRest.Visible = False
                    End If
                    ' A null EXPIREDT means the link has no expiry; otherwise checking chkExpiry
                    ' enables the date panel through its handler.
                    If Not IsDBNull(dtLink.Rows(0)("EXPIREDT")) Then
                        chkExpiry.Checked = True
                        dtExpire.DateTime = dtLink.Rows(0)("EXPIREDT")
                    Else
                        pnlDate.Enabled = False
                    End If
                Else
                    ' With no matching row, saving is blocked, because the EDIT branch of the
                    ' share button reads dtLink.Rows(0).
                    btnShare.Enabled = False
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns an integer in [minValue, maxValue), with maxValue exclusive; an empty or reversed
    ''' range returns minValue without drawing any bytes.
    ''' </summary>
    Private Shared Function SecureNext(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
        If maxValue <= minValue Then Return minValue
        Dim bytes(3) As Byte
        secureRng.GetBytes(bytes)
        Dim value As UInteger = BitConverter.ToUInt32(bytes, 0)
        ' Four random bytes form an unsigned value, which is reduced modulo the range width. For
        ' example, SecureNext(0, 26) gives 0 to 25.
        Return minValue + CInt(value Mod CUInt(maxValue - minValue))
    End Function
    ''' <summary>
    ''' Builds size uppercase letters A to Z, as 65 plus 0 to 25 converted to a character, and
    ''' lowercases the whole string when asked.
    ''' </summary>
    Private Function RandomString(size As Integer, lowerCase As Boolean) As String
        Try
            Dim builder As New Text.StringBuilder()
            Dim ch As Char
            For i As Integer = 0 To size - 1
                ch = Convert.ToChar(65 + SecureNext(0, 26))
                builder.Append(ch)
            Next
            If lowerCase Then
                Return builder.ToString().ToLower()
            Else
                Return builder.ToString()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Function
    ''' <summary>
    ''' Concatenates 13 letters with four numbers drawn from 76–680, 126–455, 89–146 and 37–644.
    ''' Those numbers add 9 to 12 digits, so a token is 22 to 25 characters and fits the 25-length
    ''' TOKENID parameter used when saving.
    ''' </summary>
    Public Function GetTokenID() As String
        Try
            Dim OTP As New Text.StringBuilder()
            OTP.Append(RandomString(3, True))
            OTP.Append(RandomNumber(76, 681))
            OTP.Append(RandomString(2, False))
            OTP.Append(RandomNumber(126, 456))
            OTP.Append(RandomString(2, True))
            OTP.Append(RandomString(1, False))
            OTP.Append(RandomNumber(89, 147))
            OTP.Append(RandomString(2, True))
            OTP.Append(RandomString(3, True))
            OTP.Append(RandomNumber(37, 645))
            Return OTP.ToString()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
    ''' <summary>
    ''' Passes straight through to SecureNext, so max is exclusive. For example, RandomNumber(76,
    ''' 681) yields 76 to 680.
    ''' </summary>
    Public Function RandomNumber(ByVal min As Integer, ByVal max As Integer) As Integer
        Try
            Return SecureNext(min, max)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
    ''' <summary>
    ''' Validation runs in a fixed order: both password boxes non-blank, then matching, then an
    ''' expiry date not before today. The first failure shows a message and returns without saving.
    ''' </summary>
    Private Sub btnShare_Click(sender As Object, e As EventArgs) Handles btnShare.Click
        Try
            If chkPwd.Checked = True Then
                If txtPwd.Text.ToString().Trim = "" Or txtConfPwd.Text.ToString().Trim = "" Then
                    XtraMessageBox.Show(Message("A54"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' The match test compares trimmed text, but the value saved below is txtPwd.Text
                ' as typed.
                If txtPwd.Text.ToString().Trim <> txtConfPwd.Text.ToString().Trim Then
                    XtraMessageBox.Show(Message("A55"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
            If chkExpiry.Checked = True Then
                ' An expiry equal to today's date passes; only earlier dates are rejected.
                If dtExpire.DateTime < Date.Today Then
                    XtraMessageBox.Show(Message("A365"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If
            ' The four lists are parallel: index i of each describes one SQL parameter, so every
            ' Add must be mirrored in all four lists.
            Dim FieldList As New ArrayList
            Dim ValueList As New ArrayList
            Dim FieldTypeList As New ArrayList
            Dim lengthList As New ArrayList
            If mode = "NEW" Then
                FieldList.Add("TOKENID")
                ValueList.Add(tokenId)
                FieldTypeList.Add(SqlDbType.Char)
                lengthList.Add(25)
                FieldList.Add("FFID")
                ValueList.Add(FFID)
                FieldTypeList.Add(SqlDbType.Char)
                lengthList.Add(15)
                FieldList.Add("USERID")
                ValueList.Add(strUserId)
                FieldTypeList.Add(SqlDbType.Char)
                lengthList.Add(6)
                FieldList.Add("SETPWD")
                ValueList.Add(IIf(chkPwd.Checked = True, 1, 0))
                FieldTypeList.Add(SqlDbType.Bit)
                lengthList.Add(1)
                FieldList.Add("PWD")
                ' When no password is set, PWD is stored as NULL; likewise EXPIREDT below is NULL
                ' when no expiry is chosen.
                ValueList.Add(IIf(chkPwd.Checked = True, txtPwd.Text.ToString(), DBNull.Value))
                FieldTypeList.Add(SqlDbType.NVarChar)
                lengthList.Add(150)
                FieldList.Add("EXPIREDT")
                ValueList.Add(IIf(chkExpiry.Checked = True, dtExpire.DateTime, DBNull.Value))
                FieldTypeList.Add(SqlDbType.DateTime)
                lengthList.Add(8)
                objDB.cmdExecuteNonQuery("INSERT INTO SHARELINK(TOKENID,FFID,USERID,SETPWD,PWD,EXPIREDT) VALUES(@TOKENID,@FFID,@USERID,@SETPWD,@PWD,@EXPIREDT)", FieldList, ValueList, FieldTypeList, lengthList)
                ' Writes the new token into the focused row of the main form's active grid view
                ' after the insert.
                objMain.gvActiveView.SetFocusedRowCellValue("TOKENID", tokenId)
                MainModule.AddEvent(FFID, MainModule.AuditEvent.Share, String.Format(My.Resources.Resources.AuditRemarks_ShareCreated, txtLink.Text.ToString().Trim()), MainModule.AuditAccess.Access, 2)
            ElseIf mode = "EDIT" Then
                FieldList.Add("SETPWD")
                ValueList.Add(IIf(chkPwd.Checked = True, 1, 0))
                FieldTypeList.Add(SqlDbType.Bit)
                lengthList.Add(1)
                FieldList.Add("PWD")
                ValueList.Add(IIf(chkPwd.Checked = True, txtPwd.Text.ToString(), DBNull.Value))
                FieldTypeList.Add(SqlDbType.NVarChar)
                lengthList.Add(150)
                FieldList.Add("EXPIREDT")
                ValueList.Add(IIf(chkExpiry.Checked = True, dtExpire.DateTime, DBNull.Value))
                FieldTypeList.Add(SqlDbType.DateTime)
                lengthList.Add(8)
                FieldList.Add("TOKENID")
                ' The key comes from the row loaded in Load rather than the tokenId field, and it
                ' matches the WHERE clause of the update.
                ValueList.Add(dtLink.Rows(0)("TOKENID").ToString())
                FieldTypeList.Add(SqlDbType.Char)
                lengthList.Add(25)
                objDB.cmdExecuteNonQuery("UPDATE SHARELINK SET SETPWD=@SETPWD,PWD=@PWD,EXPIREDT=@EXPIREDT WHERE TOKENID=@TOKENID", FieldList, ValueList, FieldTypeList, lengthList)
                MainModule.AddEvent(FFID, MainModule.AuditEvent.Share, My.Resources.Resources.AuditRemarks_ShareEdited, MainModule.AuditAccess.Access, 2)
            End If
            ' Setting DialogResult closes the modal dialog and reports success to the caller;
            ' validation exits and exceptions leave it unset, so the dialog stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            Else
                XtraMessageBox.Show(ex.Message, strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each toggle wipes both password boxes, so unchecking and rechecking never leaves an old
    ''' password in place.
    ''' </summary>
    Private Sub chkPwd_CheckedChanged(sender As Object, e As EventArgs) Handles chkPwd.CheckedChanged
        Try
            pnlPwd.Enabled = chkPwd.Checked
            txtPwd.Text = ""
            txtConfPwd.Text = ""
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub chkExpiry_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpiry.CheckedChanged
        Try
            pnlDate.Enabled = chkExpiry.Checked
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Unlocks the password boxes that Load disabled for an existing password; their old text stays
    ''' until the user changes it.
    ''' </summary>
    Private Sub lnkRest_OpenLink(sender As Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkRest.OpenLink
        Try
            txtPwd.Enabled = True
            txtConfPwd.Enabled = True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult to Cancel closes the dialog without touching SHARELINK.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies whatever link is currently shown, then confirms with a message.
    ''' </summary>
    Private Sub lnkSharedCopy_OpenLink(sender As Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles lnkSharedCopy.OpenLink
        Try
            Clipboard.SetText(txtLink.Text)
            XtraMessageBox.Show(Message("A362"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub txtPwd_KeyUp(sender As Object, e As KeyEventArgs) Handles txtPwd.KeyUp
        Try
            Dim key = e.KeyCode
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub txtConfPwd_KeyUp(sender As Object, e As KeyEventArgs) Handles txtConfPwd.KeyUp
        Try
            Dim key = e.KeyCode
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
End Class
