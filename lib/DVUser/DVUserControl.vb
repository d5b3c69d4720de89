Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Adds (intSaveMode 1) or edits (2) a user: name, password (or an Active Directory account),
''' full name, e-mail, groups, active and read-only. New users are counted against the licence
''' (KeyCount named, RKeyCount read-only, ConcUserkey concurrent keys; none in trial). The host
''' dialog's Save calls PerformSaveClose(1), Close PerformSaveClose(0); after a save the host
''' reads UserID, UserName, FullName, Email, Authentication, Groups, Active and ReadOnlyUser.
''' </summary>
Public Class DVUserControl
    Inherits XtraUserControl

    Private Const PASSWORD_UNCHANGED As String = "******"
    Private dtGroups As DataTable
    Private blnLoaded As Boolean

    Private ReadOnly cmbAuth As New ComboBoxEdit
    Private ReadOnly txtUser As New TextEdit
    Private ReadOnly cmbADUser As New ComboBoxEdit
    Private ReadOnly txtPwd As New TextEdit
    Private ReadOnly txtConPwd As New TextEdit
    Private ReadOnly txtFullName As New TextEdit
    Private ReadOnly txtEmail As New TextEdit
    Private ReadOnly clbxGroup As New CheckedListBoxControl
    Private ReadOnly chkActive As New CheckEdit With {.Text = "Active", .Checked = True}
    Private ReadOnly chkReadOnly As New CheckEdit With {.Text = "Read-only user"}

    Public Property ConnectionString As String
    ''' <summary>The user edited; after a save, the user saved.</summary>
    Public Property UserID As String = ""
    Public Property intSaveMode As Short = 1
    ''' <summary>0 named users, 1 concurrent users.</summary>
    Public Property openFor As Integer
    Public Property ControlUseAt As UseAt = UseAt.Client
    Public Property OpenMode As Integer
    Public Property scaleFactor As Single = 1
    Public Property blnTrail As Boolean
    Public Property enabledOnlyReadOnlyProperty As Boolean
    ' The licence data: users created and keys bought of each kind.
    Public Property NamedUser As Integer
    Public Property ReadonllyUser As Integer
    Public Property ExternalUser As Integer
    Public Property KeyCount As Integer
    Public Property RKeyCount As Integer
    Public Property EKeyCount As Integer
    Public Property ConcUserkey As Integer
    ' What was saved.
    Public Property UserName As String
    Public Property FullName As String
    Public Property Email As String
    Public Property Authentication As String
    Public Property Groups As String
    Public Property Active As Boolean
    Public Property ReadOnlyUser As Boolean

    Public Sub New()
        cmbAuth.Properties.Items.AddRange(New Object() {"Melranex", "Active Directory"})
        cmbAuth.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        cmbAuth.SelectedIndex = 0
        txtPwd.Properties.PasswordChar = "*"c
        txtConPwd.Properties.PasswordChar = "*"c
        cmbADUser.Visible = False
        clbxGroup.CheckOnClick = True
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        Dim pnlUser As New Panel With {.Dock = DockStyle.Fill, .Height = 22}
        txtUser.Dock = DockStyle.Fill
        cmbADUser.Dock = DockStyle.Fill
        pnlUser.Controls.AddRange(New Control() {txtUser, cmbADUser})
        AddRow(tbl, "Authentication", cmbAuth)
        AddRow(tbl, "User name", pnlUser)
        AddRow(tbl, "Password", txtPwd)
        AddRow(tbl, "Confirm password", txtConPwd)
        AddRow(tbl, "Full name", txtFullName)
        AddRow(tbl, "E-mail", txtEmail)
        AddRow(tbl, "Groups", clbxGroup)
        tbl.RowStyles(tbl.RowStyles.Count - 1).SizeType = SizeType.Percent
        tbl.RowStyles(tbl.RowStyles.Count - 1).Height = 100
        AddRow(tbl, "", chkActive)
        AddRow(tbl, "", chkReadOnly)
        Controls.Add(tbl)
        Size = New Size(380, 360)
        AddHandler cmbAuth.SelectedIndexChanged, AddressOf cmbAuth_SelectedIndexChanged
    End Sub

    Friend Shared Sub AddRow(ByVal tbl As TableLayoutPanel, ByVal strCaption As String, ByVal ctl As Control)
        tbl.RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
        tbl.Controls.Add(New LabelControl With {.Text = strCaption}, 0, tbl.RowStyles.Count - 1)
        ' A button keeps its size (the last row takes what the panel has left).
        If TypeOf ctl Is SimpleButton Then ctl.Anchor = AnchorStyles.Top Or AnchorStyles.Left Else ctl.Dock = DockStyle.Fill
        tbl.Controls.Add(ctl, 1, tbl.RowStyles.Count - 1)
    End Sub

    Private Sub DVUserControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then LoadUser()
    End Sub

    ''' <summary>The groups to choose from and, when editing, the user's data.</summary>
    Friend Sub LoadUser()
        If blnLoaded Then Exit Sub
        blnLoaded = True
        Using db As ParamDatabase = OpenDB(ConnectionString)
            dtGroups = db.Table("SELECT GROUPID, GROUPNAME, GROUPAPPRIGHT FROM GROUPMASTER ORDER BY GROUPNAME")
            For Each dr As DataRow In dtGroups.Rows
                clbxGroup.Items.Add(New CheckedListBoxItem(dr("GROUPID").ToString.Trim, dr("GROUPNAME").ToString))
            Next
            If intSaveMode <> 2 Then Exit Sub
            Dim dt As DataTable = db.Table("SELECT USERNAME, FULLNAME, EMAIL, ACTIVE, READONLYUSER, AUTHENTICATION FROM USERMASTER WHERE USERID=@UID", "@UID", UserID)
            If dt.Rows.Count = 0 Then Exit Sub
            Dim row As DataRow = dt.Rows(0)
            cmbAuth.SelectedIndex = If(row("AUTHENTICATION").ToString = "1", 1, 0)
            cmbAuth.Enabled = False
            txtUser.Text = row("USERNAME").ToString
            txtUser.Tag = txtUser.Text
            cmbADUser.Text = txtUser.Text
            txtFullName.Text = row("FULLNAME").ToString
            txtEmail.Text = row("EMAIL").ToString
            If cmbAuth.SelectedIndex = 0 Then
                txtPwd.Text = PASSWORD_UNCHANGED
                txtConPwd.Text = PASSWORD_UNCHANGED
            End If
            chkActive.Checked = CBool(row("ACTIVE"))
            chkReadOnly.Checked = CBool(row("READONLYUSER"))
            Dim memberOf As DataTable = db.Table("SELECT GROUPID FROM USERGROUP WHERE USERID=@UID", "@UID", UserID)
            For Each item As CheckedListBoxItem In clbxGroup.Items
                If memberOf.Select("GROUPID='" & CStr(item.Value) & "'").Length > 0 Then item.CheckState = CheckState.Checked
            Next
            If UserID = "UR0001" Then
                chkActive.Enabled = False
                chkReadOnly.Enabled = False
                clbxGroup.Enabled = False
            End If
            If enabledOnlyReadOnlyProperty Then
                For Each ctl As Control In New Control() {txtUser, txtPwd, txtConPwd, txtFullName, txtEmail, clbxGroup, chkActive}
                    ctl.Enabled = False
                Next
            End If
        End Using
    End Sub

    ''' <summary>Active Directory accounts are picked from the directory the server is set up with.</summary>
    Private Sub cmbAuth_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim blnAD As Boolean = cmbAuth.SelectedIndex = 1
        cmbADUser.Visible = blnAD
        txtUser.Visible = Not blnAD
        txtPwd.Enabled = Not blnAD
        txtConPwd.Enabled = Not blnAD
        If blnAD AndAlso cmbADUser.Properties.Items.Count = 0 Then
            For Each strName As String In ADUserControl.DirectoryUsers()
                cmbADUser.Properties.Items.Add(strName)
            Next
        End If
    End Sub

    ''' <summary>1 checks and saves the user, then closes the dialog with OK; 0 closes it with Cancel.</summary>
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
        Dim blnAD As Boolean = cmbAuth.SelectedIndex = 1
        Dim strName As String = If(blnAD, ADAccount(cmbADUser.Text), txtUser.Text.Trim)
        If strName = "" Then
            Inform(Me, If(blnAD, "GU22", "GU11"), ControlUseAt)
            Return False
        End If
        If Not blnAD AndAlso Checkstring(strName, "\/:*?<>,|""") Then
            Inform(Me, "GU25", ControlUseAt)
            Return False
        End If
        If Not blnAD Then
            If txtPwd.Text.Trim = "" Then
                Inform(Me, "GU7", ControlUseAt)
                Return False
            ElseIf txtPwd.Text.Trim <> txtConPwd.Text.Trim Then
                Inform(Me, "GU8", ControlUseAt)
                txtConPwd.Text = ""
                Return False
            End If
        End If
        If txtFullName.Text.Trim = "" Then
            Inform(Me, "GU24", ControlUseAt)
            Return False
        End If
        If Not Regex.IsMatch(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$") Then
            Inform(Me, "LC7", ControlUseAt)
            Return False
        End If

        Using db As ParamDatabase = OpenDB(ConnectionString)
            If Not LicenceAllows(db) Then Return False
            If CStr(If(txtUser.Tag, "")).ToUpperInvariant <> strName.ToUpperInvariant Then
                If db.Value("SELECT USERNAME FROM USERMASTER WHERE UPPER(USERNAME)=@NAME AND DELFLAG='1'", "@NAME", strName.ToUpperInvariant) IsNot Nothing OrElse
                   db.Value("SELECT USERNAME FROM EXTERNALUSER WHERE UPPER(USERNAME)=@NAME AND DELFLAG='1'", "@NAME", strName.ToUpperInvariant) IsNot Nothing Then
                    Inform(Me, "GU6", ControlUseAt)
                    Return False
                End If
            End If

            Dim checkedGroups As New List(Of CheckedListBoxItem)
            For Each item As CheckedListBoxItem In clbxGroup.Items
                If item.CheckState = CheckState.Checked Then checkedGroups.Add(item)
            Next
            Dim strAppRight As String = GroupRights(checkedGroups)
            Dim strPassword As String = If(blnAD, "", EncryptString(txtPwd.Text.Trim))
            db.BeginTran()
            Try
                If intSaveMode = 1 Then
                    UserID = NextId(db, "USERMASTER", "USERID", "UR")
                    db.Execute("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, EMAIL, DELFLAG, ACTIVE, LOGIN, AUTHENTICATION, APPRIGHT, READONLYUSER, USERTYPE) " &
                               "VALUES (@UID, @NAME, @FULLNAME, @PWD, @EMAIL, '1', @ACTIVE, 0, @AUTH, @APPRIGHT, @RO, @TYPE)",
                               "@UID", UserID, "@NAME", strName, "@FULLNAME", txtFullName.Text.Trim, "@PWD", strPassword, "@EMAIL", txtEmail.Text.Trim,
                               "@ACTIVE", If(chkActive.Checked, 1, 0), "@AUTH", If(blnAD, "1", "0"), "@APPRIGHT", strAppRight, "@RO", If(chkReadOnly.Checked, 1, 0), "@TYPE", openFor)
                Else
                    db.Execute("UPDATE USERMASTER SET USERNAME=@NAME, FULLNAME=@FULLNAME, EMAIL=@EMAIL, ACTIVE=@ACTIVE, APPRIGHT=@APPRIGHT, READONLYUSER=@RO WHERE USERID=@UID",
                               "@NAME", strName, "@FULLNAME", txtFullName.Text.Trim, "@EMAIL", txtEmail.Text.Trim, "@ACTIVE", If(chkActive.Checked, 1, 0),
                               "@APPRIGHT", strAppRight, "@RO", If(chkReadOnly.Checked, 1, 0), "@UID", UserID)
                    If Not blnAD AndAlso txtPwd.Text <> PASSWORD_UNCHANGED Then
                        db.Execute("UPDATE USERMASTER SET PASSWARD=@PWD WHERE USERID=@UID", "@PWD", strPassword, "@UID", UserID)
                    End If
                End If
                If UserID <> "UR0001" Then
                    db.Execute("DELETE FROM USERGROUP WHERE USERID=@UID", "@UID", UserID)
                    For Each item As CheckedListBoxItem In checkedGroups
                        db.Execute("INSERT INTO USERGROUP (USERID, GROUPID) VALUES (@UID, @GID)", "@UID", UserID, "@GID", CStr(item.Value))
                    Next
                End If
                db.CommitTran()
            Catch
                db.RollbackTran()
                Throw
            End Try
            UserName = strName
            FullName = txtFullName.Text.Trim
            Email = txtEmail.Text.Trim
            Authentication = If(blnAD, "Active Dir", "Melranex")
            Groups = String.Join(", ", checkedGroups.Select(Function(i) i.Description))
            Active = chkActive.Checked
            ReadOnlyUser = chkReadOnly.Checked
        End Using
        Return True
    End Function

    ''' <summary>The account name of a directory entry shown as "name  {full name}".</summary>
    Private Shared Function ADAccount(ByVal strEntry As String) As String
        Dim i As Integer = strEntry.IndexOf("{"c)
        Return If(i >= 0, strEntry.Substring(0, i), strEntry).Trim
    End Function

    ''' <summary>The application rights of the chosen groups together (Y where any group has it).</summary>
    Private Function GroupRights(ByVal checkedGroups As List(Of CheckedListBoxItem)) As String
        Dim rights As New System.Text.StringBuilder
        For Each item As CheckedListBoxItem In checkedGroups
            For Each dr As DataRow In dtGroups.Select("GROUPID='" & CStr(item.Value) & "'")
                Dim strRight As String = dr("GROUPAPPRIGHT").ToString
                For i As Integer = 0 To strRight.Length - 1
                    If rights.Length <= i Then rights.Append("N"c)
                    If strRight(i) = "Y"c Then rights(i) = "Y"c
                Next
            Next
        Next
        Return rights.ToString
    End Function

    ''' <summary>
    ''' Whether the licence allows the user being saved: a new concurrent user needs a concurrent
    ''' key (UL11), a new or formerly read-only named user a free named key (GU18), a new read-only
    ''' user a free read-only key (UL9). The users created are counted in the database.
    ''' </summary>
    Private Function LicenceAllows(ByVal db As ParamDatabase) As Boolean
        Dim blnWasReadOnly As Boolean = intSaveMode = 2 AndAlso CBool(If(db.Value("SELECT READONLYUSER FROM USERMASTER WHERE USERID=@UID", "@UID", UserID), False))
        If intSaveMode = 1 AndAlso openFor = UserType.ConcurrentUser Then
            If blnTrail OrElse ConcUserkey <= 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(FindForm, String.Format(ModMain.Message("UL11"), vbCrLf), Title(ControlUseAt), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Return True
        End If
        If chkReadOnly.Checked Then
            If intSaveMode = 1 AndAlso CInt(db.Value("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND READONLYUSER=1 AND USERTYPE=0")) >= RKeyCount Then
                Inform(Me, "UL9", ControlUseAt, MessageBoxIcon.Warning)
                Return False
            End If
        ElseIf intSaveMode = 1 OrElse blnWasReadOnly Then
            If openFor = UserType.NormalUser AndAlso CInt(db.Value("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND READONLYUSER=0 AND USERTYPE=0 AND USERID<>'UR0000'")) >= KeyCount Then
                Inform(Me, "GU18", ControlUseAt, MessageBoxIcon.Warning)
                Return False
            End If
        End If
        Return True
    End Function

End Class
