Imports DevExpress.XtraEditors

''' <summary>
''' Adds (Mode.AddNew) or edits (Mode.EditNew, template emailTempid) an e-mail template
''' (ET_EMAILTEMPLATE_MASTER): its name, sender, recipients, subject and message, and whether everyone
''' may use it (VISIBILITY 0) or only its maker. Save checks and stores it, then raises FormClose with
''' the Save button (named btnSave) as sender; the host closes. Without a ConString the program's own
''' connection is used.
''' </summary>
Public Class EmailTemplate
    Inherits XtraUserControl

    ''' <summary>Who the template is made by: a user of the client or the server manager.</summary>
    Public Enum UseAt
        UseAt_User = 0
        UseAt_Server = 1
    End Enum

    ''' <summary>Whether a template is changed or a new one made.</summary>
    Public Enum Mode
        EditNew = 0
        AddNew = 1
    End Enum

    Public Event FormClose(ByVal sender As Object)

    Private ReadOnly txtName As New TextEdit
    Private ReadOnly txtFrom As New TextEdit
    Private ReadOnly txtTo As New TextEdit
    Private ReadOnly txtBcc As New TextEdit
    Private ReadOnly txtSubject As New TextEdit
    Private ReadOnly memMessage As New MemoEdit
    Private ReadOnly chkEveryone As New CheckEdit With {.Text = "Everyone may use this template", .Checked = True}
    Private WithEvents btnSave As New SimpleButton With {.Text = "Save", .Name = "btnSave", .Dock = DockStyle.Right, .Width = 80}
    Private blnLoaded As Boolean

    Public Property ConString As String
    Public Property ControlUseAt As UseAt = UseAt.UseAt_User
    Public Property EditNewMode As Mode = Mode.EditNew
    Public Property emailTempid As String
    Public Property USERID As String

    Public Sub New()
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 90))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        For Each row As Object() In {New Object() {"Name", txtName}, New Object() {"From", txtFrom}, New Object() {"To", txtTo}, New Object() {"Bcc", txtBcc},
                                      New Object() {"Subject", txtSubject}, New Object() {"", chkEveryone}, New Object() {"Message", memMessage}}
            tbl.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            tbl.Controls.Add(New Label With {.Text = CStr(row(0)), .AutoSize = True, .Anchor = AnchorStyles.Left})
            CType(row(1), Control).Dock = DockStyle.Fill
            tbl.Controls.Add(CType(row(1), Control))
        Next
        tbl.RowStyles(tbl.RowStyles.Count - 1) = New RowStyle(SizeType.Percent, 100)
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlButtons.Controls.Add(btnSave)
        Controls.Add(tbl)
        Controls.Add(pnlButtons)
        Size = New Size(520, 420)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConString), DVCommon.ModMain.connectionString, ConString))
    End Function

    Private Sub EmailTemplate_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then LoadTemplate()
    End Sub

    Private Sub LoadTemplate()
        If blnLoaded Then Exit Sub
        blnLoaded = True
        If EditNewMode <> Mode.EditNew OrElse String.IsNullOrEmpty(emailTempid) Then Exit Sub
        Try
            Using db As ParamDatabase = OpenDB()
                Dim dt As DataTable = db.Table("SELECT NAME, FROMEMAIL, ""TO"", BCC, SUBJECT, MESSAGE, VISIBILITY FROM ET_EMAILTEMPLATE_MASTER WHERE ID = @ID", "@ID", emailTempid)
                If dt.Rows.Count = 0 Then Exit Sub
                Dim dr As DataRow = dt.Rows(0)
                txtName.Text = dr("NAME").ToString
                txtFrom.Text = dr("FROMEMAIL").ToString
                txtTo.Text = dr("TO").ToString
                txtBcc.Text = dr("BCC").ToString
                txtSubject.Text = dr("SUBJECT").ToString
                memMessage.Text = dr("MESSAGE").ToString
                chkEveryone.Checked = IsDBNull(dr("VISIBILITY")) OrElse Not CBool(dr("VISIBILITY"))
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub Inform(ByVal strText As String)
        XtraMessageBox.Show(FindForm, strText, If(ControlUseAt = UseAt.UseAt_Server, strDVTitleServer, strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>Every address of a list ("a@b.c; d@e.f") is valid; an empty list is.</summary>
    Private Shared Function ValidList(ByVal strList As String) As Boolean
        Return strList.Split({";"c, ","c}, StringSplitOptions.RemoveEmptyEntries).All(Function(a) IsValidEmailAddress(a.Trim))
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            If SaveTemplate() Then RaiseEvent FormClose(btnSave)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Checks the entries and stores the template; False (after a message) when one is missing or wrong.</summary>
    Friend Function SaveTemplate() As Boolean
        LoadTemplate()
        If txtName.Text.Trim = "" OrElse txtSubject.Text.Trim = "" Then
            Inform("Please enter a name and a subject.")
            Return False
        End If
        If Not ValidList(txtFrom.Text) OrElse Not ValidList(txtTo.Text) OrElse Not ValidList(txtBcc.Text) Then
            Inform("Please correct the e-mail addresses.")
            Return False
        End If
        Using db As ParamDatabase = OpenDB()
            Dim strUser As String = If(String.IsNullOrEmpty(USERID), strUserId, USERID)
            Dim who As DataTable = db.Table("SELECT FULLNAME, EMAIL FROM USERMASTER WHERE USERID = @USERID", "@USERID", If(strUser, ""))
            Dim values As Object() = {"@NAME", txtName.Text.Trim, "@FROM", txtFrom.Text.Trim, "@TO", txtTo.Text.Trim, "@BCC", txtBcc.Text.Trim,
                                      "@SUBJECT", txtSubject.Text.Trim, "@MESSAGE", memMessage.Text, "@VIS", If(chkEveryone.Checked, 0, 1)}
            If EditNewMode = Mode.EditNew AndAlso Not String.IsNullOrEmpty(emailTempid) Then
                db.Execute("UPDATE ET_EMAILTEMPLATE_MASTER SET NAME = @NAME, FROMEMAIL = @FROM, ""TO"" = @TO, BCC = @BCC, SUBJECT = @SUBJECT, MESSAGE = @MESSAGE, VISIBILITY = @VIS WHERE ID = @ID",
                           values.Concat({"@ID", emailTempid}).ToArray)
            Else
                Dim last As Object = db.Value("SELECT MAX(ID) FROM ET_EMAILTEMPLATE_MASTER WHERE ID LIKE @PREFIX", "@PREFIX", "EM%")
                emailTempid = "EM" & (If(last Is Nothing, 0, CInt(last.ToString.Substring(2))) + 1).ToString("00000000")
                db.Execute("INSERT INTO ET_EMAILTEMPLATE_MASTER (ID, NAME, FROMEMAIL, ""TO"", BCC, SUBJECT, MESSAGE, VISIBILITY, FULLNAME, EMAIL) VALUES (@ID, @NAME, @FROM, @TO, @BCC, @SUBJECT, @MESSAGE, @VIS, @FULLNAME, @EMAIL)",
                           values.Concat({"@ID", emailTempid, "@FULLNAME", If(who.Rows.Count = 0, "", who.Rows(0)("FULLNAME").ToString),
                                          "@EMAIL", If(who.Rows.Count = 0, "", who.Rows(0)("EMAIL").ToString)}).ToArray)
                EditNewMode = Mode.EditNew
            End If
        End Using
        Return True
    End Function

End Class
