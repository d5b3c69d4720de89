Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors

''' <summary>
''' Adds (intSaveMode 1) or edits (2) an external user (EXTERNALUSER, id EU....): name, password,
''' full name and e-mail. New external users are counted against the licence (EKeyCount external
''' keys). Save is PerformSaveClose(1), Close PerformSaveClose(0).
''' </summary>
Public Class DVExternalUserControl
    Inherits XtraUserControl

    Private Const PASSWORD_UNCHANGED As String = "******"
    Private ReadOnly txtUser As New TextEdit
    Private ReadOnly txtPwd As New TextEdit
    Private ReadOnly txtConPwd As New TextEdit
    Private ReadOnly txtFullName As New TextEdit
    Private ReadOnly txtEmail As New TextEdit
    Private blnLoaded As Boolean

    Public Property ConnectionString As String
    ''' <summary>The user working with the dialog.</summary>
    Public Property UserID As String = "0"
    ''' <summary>The external user edited; after a save, the one saved.</summary>
    Public Property ExtUserID As String
    Public Property intSaveMode As Short = 1
    Public Property ControlUseAt As UseAt = UseAt.General_Settings
    Public Property OpenMode As Integer
    Public Property ScaleFactor As Single = 1
    Public Property EKeyCount As Integer

    Public Sub New()
        txtPwd.Properties.PasswordChar = "*"c
        txtConPwd.Properties.PasswordChar = "*"c
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        DVUserControl.AddRow(tbl, "User name", txtUser)
        DVUserControl.AddRow(tbl, "Password", txtPwd)
        DVUserControl.AddRow(tbl, "Confirm password", txtConPwd)
        DVUserControl.AddRow(tbl, "Full name", txtFullName)
        DVUserControl.AddRow(tbl, "E-mail", txtEmail)
        Controls.Add(tbl)
        Size = New Size(360, 160)
    End Sub

    Private Sub DVExternalUserControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then LoadUser()
    End Sub

    Private Sub LoadUser()
        If blnLoaded Then Exit Sub
        blnLoaded = True
        If intSaveMode <> 2 OrElse String.IsNullOrEmpty(ExtUserID) Then Exit Sub
        Using db As ParamDatabase = OpenDB(ConnectionString)
            Dim dt As DataTable = db.Table("SELECT USERNAME, FULLNAME, EMAIL FROM EXTERNALUSER WHERE USERID=@UID", "@UID", ExtUserID)
            If dt.Rows.Count = 0 Then Exit Sub
            txtUser.Text = dt.Rows(0)("USERNAME").ToString
            txtUser.Tag = txtUser.Text
            txtFullName.Text = dt.Rows(0)("FULLNAME").ToString
            txtEmail.Text = dt.Rows(0)("EMAIL").ToString
            txtPwd.Text = PASSWORD_UNCHANGED
            txtConPwd.Text = PASSWORD_UNCHANGED
        End Using
    End Sub

    ''' <summary>1 checks and saves the external user, then closes the dialog with OK; 0 closes it with Cancel.</summary>
    Public Sub PerformSaveClose(ByVal intAction As Integer)
        Try
            If intAction = 0 Then
                CloseHost(Me, DialogResult.Cancel)
            ElseIf Save() Then
                CloseHost(Me, DialogResult.OK)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Function Save() As Boolean
        LoadUser()
        Dim strName As String = txtUser.Text.Trim
        If strName = "" Then
            Inform(Me, "GU11", ControlUseAt)
            Return False
        ElseIf Checkstring(strName, "\/:*?<>,|""") Then
            Inform(Me, "GU25", ControlUseAt)
            Return False
        ElseIf txtPwd.Text.Trim = "" Then
            Inform(Me, "GU7", ControlUseAt)
            Return False
        ElseIf txtPwd.Text.Trim <> txtConPwd.Text.Trim Then
            Inform(Me, "GU8", ControlUseAt)
            txtConPwd.Text = ""
            Return False
        ElseIf txtFullName.Text.Trim = "" Then
            Inform(Me, "GU24", ControlUseAt)
            Return False
        ElseIf Not Regex.IsMatch(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$") Then
            Inform(Me, "LC7", ControlUseAt)
            Return False
        End If
        Using db As ParamDatabase = OpenDB(ConnectionString)
            If intSaveMode = 1 AndAlso CInt(db.Value("SELECT COUNT(*) FROM EXTERNALUSER WHERE DELFLAG='1'")) >= EKeyCount Then
                Inform(Me, "UL10", ControlUseAt, MessageBoxIcon.Warning)
                Return False
            End If
            If CStr(If(txtUser.Tag, "")).ToUpperInvariant <> strName.ToUpperInvariant AndAlso
               (db.Value("SELECT USERNAME FROM EXTERNALUSER WHERE UPPER(USERNAME)=@NAME AND DELFLAG='1'", "@NAME", strName.ToUpperInvariant) IsNot Nothing OrElse
                db.Value("SELECT USERNAME FROM USERMASTER WHERE UPPER(USERNAME)=@NAME AND DELFLAG='1'", "@NAME", strName.ToUpperInvariant) IsNot Nothing) Then
                Inform(Me, "GU6", ControlUseAt)
                Return False
            End If
            If intSaveMode = 1 Then
                ExtUserID = NextId(db, "EXTERNALUSER", "USERID", "EU")
                db.Execute("INSERT INTO EXTERNALUSER (USERID, USERNAME, FULLNAME, PASSWARD, EMAIL, DELFLAG) VALUES (@UID, @NAME, @FULLNAME, @PWD, @EMAIL, '1')",
                           "@UID", ExtUserID, "@NAME", strName, "@FULLNAME", txtFullName.Text.Trim, "@PWD", EncryptString(txtPwd.Text.Trim), "@EMAIL", txtEmail.Text.Trim)
            Else
                db.Execute("UPDATE EXTERNALUSER SET USERNAME=@NAME, FULLNAME=@FULLNAME, EMAIL=@EMAIL WHERE USERID=@UID",
                           "@NAME", strName, "@FULLNAME", txtFullName.Text.Trim, "@EMAIL", txtEmail.Text.Trim, "@UID", ExtUserID)
                If txtPwd.Text <> PASSWORD_UNCHANGED Then
                    db.Execute("UPDATE EXTERNALUSER SET PASSWARD=@PWD WHERE USERID=@UID", "@PWD", EncryptString(txtPwd.Text.Trim), "@UID", ExtUserID)
                End If
            End If
        End Using
        Return True
    End Function

End Class
