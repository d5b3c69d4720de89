' Shows a form that creates a server user (save mode 1) or edits one (save mode 2). The user is
' either local, with an encrypted password, or an Active Directory account picked from a directory
' search. Load sets up the controls for the mode and calls DispalyUserData, which fills dsuser
' from GETUSERDATA: table 0 is the group list, table 1 the user row and table 2 the user's group
' memberships. Event handlers on the authentication combo, group list, read-only and override
' boxes change each other's controls, sharing dsuser, mySearcher and the blnLoadTime and
' blnMessagePrompt flags. cmdSave checks licence limits and fields, calls UPDATEUSER, copies the
' saved values into the public properties and closes with DialogResult.OK so the caller can read
' them.
Imports System.DirectoryServices
Imports Microsoft.Win32
Imports System.Text.RegularExpressions
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Public Class frmUser
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Variable Declarations "
    ''' <summary>
    ''' 1 means a new user and 2 means editing an existing one. Only the second constructor sets it,
    ''' so a form built with the parameterless constructor matches neither case in Load.
    ''' </summary>
    Private intSaveMode As Integer
    ''' <summary>
    ''' ID of the user being edited. It is sent to GETUSERDATA and as UPDATEUSER's UID, and used by
    ''' the change-password dialog and the settings reset.
    ''' </summary>
    Private struid As String
    Dim k As Short
    ''' <summary>
    ''' Set by GetActiveDirectoryUser when Active Directory authentication is chosen, and reused by
    ''' cmbUser_SelectedIndexChanged. That handler therefore only works after the combo has switched
    ''' to Active Directory.
    ''' </summary>
    Private mySearcher As DirectorySearcher
    ''' <summary>
    ''' Filled by DispalyUserData and disposed in its Finally block. clbxGroup_ItemChecking and
    ''' chkReadOnly_CheckedChanged still read its tables after that.
    ''' </summary>
    Private dsuser As DataSet
    ''' <summary>
    ''' True only while Load fills the edit form. It stops the authentication handler from clearing
    ''' the password fields or reselecting the directory entry during that fill.
    ''' </summary>
    Private blnLoadTime As Boolean
    ''' <summary>
    ''' When False, the authentication handler skips the LocalSystem confirmation once and sets this
    ''' back to True. DispalyUserData's Finally block also restores it to True.
    ''' </summary>
    Private blnMessagePrompt As Boolean = True
    ''' <summary>
    ''' Read-only state of the user when the edit form finished loading. Save compares against it to
    ''' detect a read-only user being turned into a full user.
    ''' </summary>
    Private chkROchecked As Boolean = False
    ''' <summary>
    ''' The fields from here down back the result properties, which cmdSave_Click fills only after
    ''' UPDATEUSER succeeds.
    ''' </summary>
    Private _UserID As String
    Private _UserName As String
    Private _FullName As String
    Private _Email As String
    Private _Authentication As String
    Private _Groups As String
    Private _Active As Boolean
    Private _ReadOnly As Boolean
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' intSaveMode picks new (1) or edit (2). struid is needed only for editing and defaults to
    ''' empty text.
    ''' </summary>
    Public Sub New(ByVal intSaveMode As Int16, Optional ByVal struid As String = "")
        MyBase.New()

        Me.intSaveMode = intSaveMode
        Me.struid = struid
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property UserID() As String
        Get
            Return _UserID
        End Get
        Set(ByVal Value As String)
            _UserID = Value
        End Set
    End Property
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal Value As String)
            _UserName = Value
        End Set
    End Property
    Public Property FullName() As String
        Get
            Return _FullName
        End Get
        Set(ByVal Value As String)
            _FullName = Value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return _Email
        End Get
        Set(ByVal Value As String)
            _Email = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter turns the stored combo index into a display label: 0 gives the local label and
    ''' any other value the Active Directory label. cmdSave sets it with
    ''' CStr(CmbAuth.SelectedIndex), for example "1" for Active Directory.
    ''' </summary>
    Public Property Authentication() As String
        Get
            If _Authentication = 0 Then
                Return "Melranex"
            Else
                Return "Active Dir"
            End If
        End Get
        Set(ByVal Value As String)
            _Authentication = Value
        End Set
    End Property
    Public Property Groups() As String
        Get
            Return _Groups
        End Get
        Set(ByVal Value As String)
            _Groups = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter expects Boolean text such as CStr(True) = "True", converted with CBool. The
    ''' getter returns the localized yes or no resource text.
    ''' </summary>
    Public Property Active() As String
        Get
            If _Active Then
                Return My.Resources.App_Yes
            End If
            Return My.Resources.App_No
        End Get
        Set(ByVal Value As String)
            _Active = CBool(Value)
        End Set
    End Property
    ''' <summary>
    ''' Works the same way as Active: Boolean text in, localized yes or no text out.
    ''' </summary>
    Public Property ReadOnlyUser() As String
        Get
            If _ReadOnly Then
                Return My.Resources.App_Yes
            End If
            Return My.Resources.App_No
        End Get
        Set(ByVal Value As String)
            _ReadOnly = CBool(Value)
        End Set
    End Property

#Region " General Form Functions "
    ''' <summary>
    ''' Applies the shared skin, then sets up the controls for the save mode. Each branch ends by
    ''' loading data through DispalyUserData.
    ''' </summary>
    Private Sub frmUser_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.LookAndFeel.SkinName = strskinname
            UserLookAndFeel.Default.SetSkinStyle(strskinname)
            Me.LookAndFeel.UseDefaultLookAndFeel = False
            Me.LookAndFeel.UseWindowsXPTheme = False
            ' The web-access option and the share-link right appear only when the global switches
            ' ShowAllowWebAccess and ShowShareLink allow them.
            chkAllowWeb.Visible = ShowAllowWebAccess
            clbxGroup.SelectedIndex = -1
            If ShowShareLink Then
                ' Appending this item makes the rights list one longer. cmdSave pads the rights
                ' string with "N" when the item is absent, so the stored string has the same
                ' length either way.
                clbxAppRight.Items.Add(9, My.Resources.ChkCreate_PublicLink)
            End If

            Select Case intSaveMode
                Case 1
                    Me.Text = strDVTitleServer & " - " & Me.Text
                    btnReset.Visible = False
                    ' Selecting index 0 fires CmbAuth_SelectedIndexChanged, which shows the local
                    ' user name and password fields before the group data is loaded.
                    CmbAuth.SelectedIndex = 0
                    DispalyUserData()
                Case 2
                    Me.Text = strDVTitleServer & " - " & My.Resources.Title_EditUser
                    lblConPwd.Visible = False
                    cmdChangePwd.Visible = True
                    txtConPwd.Visible = False
                    txtPwd.Enabled = False
                    chkActive.Visible = True
                    btnReset.Visible = True
                    ' While blnLoadTime is True and blnMessagePrompt is False, setting the stored
                    ' authentication inside DispalyUserData keeps the change-password layout and
                    ' skips the LocalSystem question. CmbAuth is locked afterwards, so the
                    ' authentication type cannot change while editing.
                    blnLoadTime = True
                    blnMessagePrompt = False
                    DispalyUserData()
                    blnLoadTime = False
                    CmbAuth.Enabled = False
                    ' Snapshot taken after the fill, so it holds the stored read-only flag rather
                    ' than the designer default.
                    chkROchecked = chkReadOnly.Checked
            End Select
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Checks user-count limits, then validates the fields for the selected authentication type. It
    ''' then sends every value to UPDATEUSER as parallel parameter lists and copies the result into
    ''' the public properties. Each failed check shows a message, focuses the field and exits
    ''' without saving.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim str As String = "", strGroups As String, strAuthentication As String
        Dim struname As String = "", struserid As String, intI As Int16
        Dim arrpara As ArrayList, arrvalue As ArrayList, arrtype As ArrayList, arrdbtype As ArrayList, arrlen As ArrayList, arroutput As ArrayList
        strGroups = ""

        arrtype = New ArrayList
        arroutput = New ArrayList
        arrdbtype = New ArrayList
        arrlen = New ArrayList
        Try
            ' A new read-only user is limited by a registry value and by strNoOfUsers_ReadOnly.
            ' Other new users are limited by strNoOfUsers. The registry check applies only when
            ' blnTrail is False.
            If chkReadOnly.Checked AndAlso chkReadOnly.Enabled = True AndAlso intSaveMode = 1 Then

                If Not blnTrail AndAlso Convert.ToInt16(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("RKey#")) <= 1 Then
                    XtraMessageBox.Show(Me, Message("UL9"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' noReadOnlyUserCreated counts existing read-only users. Saving is refused once
                ' the count reaches the limit.
                If noReadOnlyUserCreated() >= strNoOfUsers_ReadOnly Then
                    XtraMessageBox.Show(Me, Message("GU18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

            Else
                ' check for active users
                If intSaveMode = 1 Then
                    If noUserCreated() >= strNoOfUsers Then
                        XtraMessageBox.Show(Me, Message("GU18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                ElseIf intSaveMode = 2 Then
                    ' When editing, only a user who loaded as read-only and is now being unticked
                    ' uses up a full-user slot, so only that case is counted.
                    If chkROchecked Then
                        If chkReadOnly.Enabled AndAlso chkReadOnly.Checked = False AndAlso noUserCreated() > strNoOfUsers Then
                            XtraMessageBox.Show(Me, Message("GU18"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                    End If
                End If

            End If

            If intSaveMode = 1 Then
                ' Index 0 is local authentication. The name must be non-empty and pass Checkstring
                ' with the listed characters, the password must be non-empty and match the
                ' confirmation, and a full name is required.
                If CmbAuth.SelectedIndex = 0 Then
                    If Trim(txtUser.Text) = "" Then
                        XtraMessageBox.Show(Me, Message("GU11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    End If
                    Dim UserName As String = txtUser.Text.Trim()
                    If Checkstring(UserName, "\/:*?<>,|""") Then
                        XtraMessageBox.Show(Message("GU25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    End If

                    If Trim(txtPwd.Text) = "" Then
                        XtraMessageBox.Show(Message("GU7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPwd.Focus()
                        Exit Sub
                    ElseIf Trim(txtPwd.Text) <> Trim(txtConPwd.Text) Then
                        XtraMessageBox.Show(Message("GU8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtConPwd.Text = ""
                        txtConPwd.Focus()
                        Exit Sub
                    End If

                    struname = txtUser.Text.Trim()

                    ' Only the encrypted form of the trimmed password is sent as UPASS, made with
                    ' the fixed arguments of Encrypt.
                    strAuthentication = Encrypt(Trim(txtPwd.Text), "<ENCRYPTION_KEY>", "<SALT>", "MD5", 9, "<IV>", 192)
                    If Trim(txtFullName.Text) = "" Then
                        XtraMessageBox.Show(Me, Message("GU24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFullName.Focus()
                        Exit Sub
                    End If
                Else
                    ' Active Directory entries read like "jsmith  {John Smith}". The text before
                    ' "{", trimmed, gives the account name "jsmith". No password is stored, so
                    ' UPASS is empty.
                    If cmbUser.Text = "" Then
                        XtraMessageBox.Show(Me, Message("GU22"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbUser.Focus()
                        Exit Sub
                    End If

                    strAuthentication = ""

                    struname = Me.cmbUser.Text.Remove(Me.cmbUser.Text.IndexOf("{")).Trim
                End If
                ' A new user is sent with UID "0", and the procedure returns the assigned ID
                ' through the output parameter.
                struserid = "0"
                ' The name must not match, case-insensitively, any USERMASTER or EXTERNALUSER row
                ' with DELFLAG '1'. cmdExecuteScalar returning "-1" is taken as no match, so names
                ' stay unique across both tables.
                If Not objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE UPPER(USERNAME)='" & Replace(Trim(struname).ToUpper(), "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtUser.Focus()
                    Exit Sub
                End If
                If Not objDB.cmdExecuteScalar("SELECT USERNAME FROM EXTERNALUSER WHERE UPPER(USERNAME)='" & Replace(Trim(struname).ToUpper(), "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                    XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtUser.Focus()
                    Exit Sub
                End If

            ElseIf intSaveMode = 2 Then
                ' In edit mode the name comes from whichever control is visible for the
                ' authentication type.
                If CmbAuth.SelectedIndex = 0 Then
                    struname = Me.txtUser.Text.Trim()
                Else
                    struname = Me.cmbUser.Text.Remove(Me.cmbUser.Text.IndexOf("{")).Trim
                End If

                If CmbAuth.SelectedIndex = 0 Then

                    If Trim(txtUser.Text) = "" Then
                        XtraMessageBox.Show(Me, Message("GU11"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    End If
                    Dim UserName As String = txtUser.Text.Trim()
                    If Checkstring(UserName, "\/:*?<>,|""") Then
                        XtraMessageBox.Show(Message("GU25"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    End If
                    ' In edit mode txtPwd still holds the six asterisks set by DispalyUserData
                    ' unless the authentication handler cleared it. In that case both boxes match,
                    ' and that text is what Encrypt receives.
                    If Trim(txtPwd.Text) = "" Then
                        XtraMessageBox.Show(Message("GU7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPwd.Focus()
                        Exit Sub
                    ElseIf Trim(txtPwd.Text) <> Trim(txtConPwd.Text) Then
                        XtraMessageBox.Show(Message("GU8"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtConPwd.Text = ""
                        txtConPwd.Focus()
                        Exit Sub
                    End If

                    struname = Me.txtUser.Text.Trim
                    strAuthentication = Encrypt(Trim(txtPwd.Text), "<ENCRYPTION_KEY>", "<SALT>", "MD5", 9, "<IV>", 192)
                    If Trim(txtFullName.Text) = "" Then
                        XtraMessageBox.Show(Me, Message("GU24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtFullName.Focus()
                        Exit Sub
                    End If
                Else
                    If cmbUser.Text = "" Then
                        XtraMessageBox.Show(Me, Message("GU22"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbUser.Focus()
                        Exit Sub
                    End If

                    strAuthentication = ""
                    struname = Me.cmbUser.Text.Remove(Me.cmbUser.Text.IndexOf("{")).Trim
                End If
                struserid = struid
                ' txtUser.Tag holds the name as loaded. The duplicate lookups run only when the
                ' name actually changed. The comparison ignores case using Cl_En, so renaming
                ' "bob" to "BOB" skips them.
                If Not Me.txtUser.Tag.ToString().Trim().ToUpper(Cl_En) = struname.ToUpper(Cl_En) Then
                    If Not objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE UPPER(USERNAME)='" & Replace(Trim(struname).ToUpper(), "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                        XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    ElseIf Not objDB.cmdExecuteScalar("SELECT USERNAME FROM EXTERNALUSER WHERE UPPER(USERNAME)='" & Replace(Trim(struname).ToUpper(), "'", "''") & "' AND DELFLAG='1'", False) = "-1" Then
                        XtraMessageBox.Show(Me, Message("GU6"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUser.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ' Checked again here because the Active Directory paths do not check the full name
            ' earlier.
            If Trim(txtFullName.Text) = "" Then
                XtraMessageBox.Show(Me, Message("GU24"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtFullName.Focus()
                Exit Sub
            End If
            ' The pattern needs word characters before and after "@" and at least one dot in the
            ' part after "@". Empty text fails, so an email address is mandatory.
            If Regex.Match(txtEmail.Text, "^([\w-]+\.)*?[\w-]+@[\w-]+\.([\w-]+\.)*?[\w]+$").Success = False Then
                XtraMessageBox.Show(Me, Message("LC7"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtEmail.Focus()
                Return
            End If

            ' Ticking override requires a user to be chosen in the lookup.
            If chkOverride.Checked AndAlso LkpOveruser.Text = "" Then
                XtraMessageBox.Show(Me, Message("GU23"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                CmbAuth.Focus()
                Exit Sub
            End If

            ' Each checked group is followed by a comma, so two checked groups give a value with a
            ' trailing comma.
            For intI = 0 To clbxGroup.CheckedItems.Count - 1
                strGroups = strGroups & clbxGroup.CheckedItems(intI) & ","
            Next intI

            ' One character per rights item. IIf treats Unchecked (0) as False and any other
            ' CheckState as True, so an item with three checked rights out of five gives a string
            ' like "YNYYN".
            For intI = 0 To clbxAppRight.Items.Count - 1
                str = str & IIf(clbxAppRight.Items(intI).CheckState, "Y", "N")
            Next
            ' Without the share-link item, this pad keeps the string as long as when the item is
            ' shown.
            If ShowShareLink = False Then
                str = str & "N"
            End If

            ' The six lists are parallel: entry i of each describes parameter i. The lists must
            ' get their entries in the same order, or names, values and types will shift against
            ' each other.
            arrpara = New ArrayList
            arrvalue = New ArrayList
            arroutput = New ArrayList

            arrpara.Add("INTID") : arrvalue.Add(intSaveMode) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.Int) : arrlen.Add(1)
            arrpara.Add("AUTHTYPE") : arrvalue.Add(CmbAuth.SelectedIndex) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.Bit) : arrlen.Add(1)
            arrpara.Add("UNAME") : arrvalue.Add(struname) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.NVarChar) : arrlen.Add(struname.Length)
            arrpara.Add("UPASS") : arrvalue.Add(strAuthentication) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.NVarChar) : arrlen.Add(strAuthentication.Length)
            arrpara.Add("UFULLNAME") : arrvalue.Add(txtFullName.Text.Trim()) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.NVarChar) : arrlen.Add(txtFullName.Text.Trim().Length)
            arrpara.Add("UEMAIL") : arrvalue.Add(txtEmail.Text.Trim()) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.NVarChar) : arrlen.Add(txtEmail.Text.Trim().Length)
            arrpara.Add("UDESC") : arrvalue.Add(txtDesc.Text.Trim()) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.NVarChar) : arrlen.Add(txtDesc.Text.Trim().Length)
            arrpara.Add("GID") : arrvalue.Add(strGroups) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.VarChar) : arrlen.Add(strGroups.Length)
            arrpara.Add("APPRIGHT") : arrvalue.Add(str) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.VarChar) : arrlen.Add(str.Length)
            arrpara.Add("OVERRIDEUSER")
            ' An empty lookup value is sent as DBNull, so no override user is stored.
            If LkpOveruser.EditValue = "" Then
                arrvalue.Add(DBNull.Value)
            Else
                arrvalue.Add(LkpOveruser.EditValue)
            End If
            ' The type, database type and length for OVERRIDEUSER are added after its value, so
            ' the lists stay aligned.
            arrtype.Add(1) : arrdbtype.Add(SqlDbType.Char) : arrlen.Add(6)
            arrpara.Add("ACTIVE") : arrvalue.Add(chkActive.CheckState) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.Bit) : arrlen.Add(1)
            ' UID is the only parameter with type 3 instead of 1. Its value after the call is read
            ' from arroutput(0).
            arrpara.Add("UID") : arrvalue.Add(struserid) : arrtype.Add(3) : arrdbtype.Add(SqlDbType.Char) : arrlen.Add(6)
            arrpara.Add("READONLYUSER") : arrvalue.Add(chkReadOnly.CheckState) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.Bit) : arrlen.Add(1)
            arrpara.Add("ALLOWWEBACCESS") : arrvalue.Add(chkAllowWeb.CheckState) : arrtype.Add(1) : arrdbtype.Add(SqlDbType.Bit) : arrlen.Add(1)

            objDB.storeProcedureNonQuery("UPDATEUSER", arrpara, arrvalue, arrtype, arroutput, arrdbtype, arrlen)

            ' The form shows only after a successful call, so a caller that gets DialogResult.OK
            ' can rely on these properties.
            UserID = CStr(arroutput(0))
            UserName = struname
            FullName = txtFullName.Text
            Email = Trim(txtEmail.Text)

            Active = CStr(chkActive.Checked)
            ReadOnlyUser = CStr(chkReadOnly.Checked)
            Dim strg As String = ""
            ' Builds the display text from the checked groups separated by ", ". For example
            ' "Admins, Sales, " is trimmed to "Admins, Sales". When no group is checked, Groups
            ' keeps its previous value.
            For i As Integer = 0 To clbxGroup.ItemCount - 1
                If clbxGroup.GetItemChecked(i) = True Then
                    strg = strg & clbxGroup.GetItemText(i) & ", "
                End If
            Next
            Authentication = CStr(CmbAuth.SelectedIndex)
            If strg.Length > 2 Then
                Groups = strg.Substring(0, strg.Length - 2)
            End If
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Releases the parameter lists whether the save succeeded, exited early or failed.
            arrpara = Nothing
            arrvalue = Nothing
            arrdbtype = Nothing
            arroutput = Nothing
            arrtype = Nothing
            arrlen = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Closes without setting DialogResult in this code, so the caller does not get OK and the
    ''' properties stay unset.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Class Function"
    ''' <summary>
    ''' In mode 1, passes UID 0 and only loads dsuser for the group list. In mode 2, it also copies
    ''' the user row (table 1, row 0) and the memberships (table 2) into the controls and locks
    ''' options for special users.
    ''' </summary>
    Private Sub DispalyUserData()
        Dim i As Integer, j As Integer
        Dim rowFilter As Int16
        Try
            dsuser = New DataSet
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("UID")
            If intSaveMode = 1 Then
                arrValue.Add(0)
            Else
                arrValue.Add(struid)
            End If
            dsuser = objDB.storeProcedureDataset("GETUSERDATA", arrParam, arrValue, Nothing, Nothing, Nothing, Nothing)
            ' Cleared first so a read-only state from earlier does not carry over before the
            ' stored values are applied.
            chkReadOnly.Checked = False
            If intSaveMode = 2 Then
                ' A stored AUTHENTICATION value of True selects index 1 (Active Directory). This
                ' fires the authentication handler while blnLoadTime is True.
                CmbAuth.SelectedIndex = IIf(CBool(dsuser.Tables(1).Rows(0).Item("AUTHENTICATION")), 1, 0)
                ' User UR0001 cannot have its active, read-only, web or owner options changed.
                ' Further down, all of its groups and rights are checked and locked.
                If struid = "UR0001" Then
                    chkActive.Enabled = False
                    chkReadOnly.Enabled = False
                    chkAllowWeb.Enabled = False
                    grpOwner.Enabled = False
                Else
                    ' Membership in GR0001 forces web access on and locks it, matching what
                    ' clbxGroup_ItemChecking does when that group is ticked.
                    For rowFilter = 0 To dsuser.Tables(2).Rows.Count - 1
                        If dsuser.Tables(2).Rows(rowFilter).Item("GROUPID") = "GR0001" Then
                            chkAllowWeb.Checked = True
                            chkAllowWeb.Enabled = False
                            Exit For
                        End If
                    Next
                End If
                ' The read-only box stays editable only for a user stored as read-only, so a full
                ' user cannot be made read-only here.
                If dsuser.Tables(1).Rows(0).Item("READONLYUSER") = False Then
                    chkReadOnly.Enabled = False
                End If
                chkActive.CheckState = IIf(dsuser.Tables(1).Rows(0).Item("ACTIVE") = True, CheckState.Checked, CheckState.Unchecked)
                chkReadOnly.CheckState = IIf(dsuser.Tables(1).Rows(0).Item("READONLYUSER") = True, CheckState.Checked, CheckState.Unchecked)
                chkAllowWeb.CheckState = IIf(dsuser.Tables(1).Rows(0).Item("ALLOWWEBACCESS") = True, CheckState.Checked, CheckState.Unchecked)
                txtUser.Text = dsuser.Tables(1).Rows(0).Item("USERNAME") & ""
                txtUser.Tag = dsuser.Tables(1).Rows(0).Item("USERNAME") & ""
                ' Selects the directory entry whose account name matches the stored name. It only
                ' finds one if the authentication handler has already filled cmbUser.
                For i = 0 To Me.cmbUser.Properties.Items.Count - 1 'i - Index of the item
                    If cmbUser.Properties.Items(i).ToString.Remove(cmbUser.Properties.Items(i).ToString.IndexOf("{")).Trim.ToUpper(Cl_En) = txtUser.Text.Trim.ToUpper(Cl_En) Then
                        cmbUser.SelectedIndex = i
                        Exit For
                    End If
                Next i

                txtFullName.Text = dsuser.Tables(1).Rows(0).Item("FULLNAME") & ""
                txtDesc.Text = dsuser.Tables(1).Rows(0).Item("USERDESC") & ""
                ' The real password is never loaded. This placeholder fills both password boxes so
                ' the save-time match check passes.
                txtPwd.Text = "******"
                txtConPwd.Text = txtPwd.Text
                txtEmail.Text = dsuser.Tables(1).Rows(0).Item("EMAIL") & ""
                If dsuser.Tables(1).Rows(0).Item("OVERRIDEUSER") IsNot DBNull.Value Then
                    chkOverride.CheckState = Windows.Forms.CheckState.Checked
                    LkpOveruser.EditValue = dsuser.Tables(1).Rows(0).Item("OVERRIDEUSER")
                End If
                blnMessagePrompt = False
                ' Active Directory users have no stored password, so the change-password button is
                ' hidden and the box emptied.
                If CmbAuth.SelectedIndex = 1 Then
                    cmdChangePwd.Visible = False
                    txtPwd.Text = ""
                End If
                If struid = "UR0001" Then
                    clbxGroup.CheckAll()
                    clbxAppRight.CheckAll()
                    clbxGroup.Enabled = False
                    clbxAppRight.Enabled = False

                Else
                    ' Checks every listed group found in the user's memberships. Each
                    ' SetItemChecked call raises clbxGroup_ItemChecking, which also ticks that
                    ' group's rights.
                    For i = 0 To dsuser.Tables(2).Rows.Count - 1
                        For j = 0 To clbxGroup.ItemCount - 1
                            If dsuser.Tables(2).Rows(i).Item("GROUPID") = clbxGroup.GetItemValue(j) Then
                                clbxGroup.SetSelected(j, True)
                                clbxGroup.SetItemChecked(j, True)
                                Exit For
                            End If
                        Next
                    Next
                    ' Group rights ticked by the loop above are cleared. The stored rights string
                    ' is then applied one character per item: for example "YNY" ticks items 0 and
                    ' 2. cmdSave writes one character per item, so the lengths normally match.
                    clbxAppRight.UnCheckAll()
                    If dsuser.Tables(1).Rows(0).Item("APPRIGHT").ToString.Length > 0 Then
                        For j = 0 To clbxAppRight.Items.Count - 1
                            If dsuser.Tables(1).Rows(0).Item("APPRIGHT").ToString.Substring(j, 1) = "Y" Then
                                clbxAppRight.SetItemChecked(j, True)
                            End If
                        Next
                    End If

                End If

            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs even after an error, so blnMessagePrompt is always back to True when Load
            ' continues.
            dsuser.Dispose()
            objDB.sqlcmd.Dispose()
            blnMessagePrompt = True
        End Try
    End Sub

#End Region

    Private Sub txtPhone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The key is discarded whenever IsPhoneNumber returns True for it.
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtMobile_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        e.Handled = IsPhoneNumber(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Fires before a group's check state changes. When a group is being ticked, its GROUPAPPRIGHT
    ''' string from dsuser table 0 ticks each right marked "Y". Rights are only added here and never
    ''' removed when a group is unticked. Group GR0001 also locks the rights list and forces web
    ''' access on.
    ''' </summary>
    Private Sub clbxGroup_ItemChecking(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckingEventArgs) Handles clbxGroup.ItemChecking
        Try
            If e.NewValue = CheckState.Checked Then
                ' Rows(0) requires the group to exist in dsuser table 0.
                Dim Rows() As DataRow = dsuser.Tables(0).Select("GROUPID" & "='" & DirectCast(sender, CheckedListBoxControl).GetItemValue(e.Index) & "'")
                Dim str As Char() = CType(Rows(0)("GROUPAPPRIGHT"), Char())
                If DirectCast(sender, CheckedListBoxControl).GetItemValue(e.Index) = "GR0001" Then
                    clbxAppRight.Enabled = False
                    chkAllowWeb.Checked = True

                    chkAllowWeb.Enabled = False
                Else
                    Dim intI As Int16
                    ' While another group is ticked, an already ticked GR0001 keeps the rights and
                    ' web access locked.
                    For intI = 0 To DirectCast(sender, CheckedListBoxControl).ItemCount - 1
                        If DirectCast(sender, CheckedListBoxControl).GetItemValue(intI) = "GR0001" And DirectCast(sender, CheckedListBoxControl).GetItemChecked(intI) Then
                            clbxAppRight.Enabled = False
                            chkAllowWeb.Checked = True
                            chkAllowWeb.Enabled = False
                            Exit For
                        End If
                    Next
                End If
                Dim k As Int32
                For k = 0 To UBound(str)
                    If str(k) = "Y" Then
                        ' Position 8 is skipped when share links are hidden, so a group's rights
                        ' string cannot tick an item that is not shown.
                        If k = 8 Then
                            If ShowShareLink = False Then Continue For
                        End If
                        clbxAppRight.Items(k).CheckState = CheckState.Checked
                    End If
                Next
            Else
                ' Unticking GR0001 itself unlocks the rights list and web access. Because the
                ' event comes before the change, GetItemChecked in the loop below still sees the
                ' old states.
                If DirectCast(sender, CheckedListBoxControl).GetItemValue(e.Index) = "GR0001" Then
                    clbxAppRight.Enabled = True
                    chkAllowWeb.Enabled = True
                Else
                    Dim intI As Int16
                    For intI = 0 To DirectCast(sender, CheckedListBoxControl).ItemCount - 1
                        If DirectCast(sender, CheckedListBoxControl).GetItemValue(intI) = "GR0001" And DirectCast(sender, CheckedListBoxControl).GetItemChecked(intI) Then
                            clbxAppRight.Enabled = False
                            chkAllowWeb.Checked = True
                            chkAllowWeb.Enabled = False
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ticking loads active, non-read-only users into the lookup, with USERID as the stored value
    ''' and USERNAME as the only visible column. Unticking clears the value and the columns, because
    ''' ticking again adds both columns again.
    ''' </summary>
    Private Sub chkOverride_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOverride.CheckedChanged
        Try

            If chkOverride.Checked = True Then
                LkpOveruser.Enabled = True
                LkpOveruser.Enabled = True
                Dim ds As New DataSet

                objDB.cmdDataset("SELECT USERID ,USERNAME  FROM USERMASTER WHERE DELFLAG='1' AND ACTIVE=1 AND READONLYUSER=0", ds, "USER")
                LkpOveruser.Properties.DataSource = ds.Tables("USER")
                LkpOveruser.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables("USER").Columns(0).ToString))
                LkpOveruser.Properties.Columns.Add(New LookUpColumnInfo(ds.Tables("USER").Columns(1).ToString))

                LkpOveruser.Properties.DisplayMember = ds.Tables("USER").Columns(1).ToString
                LkpOveruser.Properties.ValueMember = ds.Tables("USER").Columns(0).ToString

                LkpOveruser.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor

                LkpOveruser.Properties.Columns(0).Visible = False
                LkpOveruser.Properties.Columns(1).Caption = My.Resources.Cap_Users
                LkpOveruser.Properties.ShowHeader = False

                ds.Dispose()
                lblOverUser.Enabled = True
            Else
                LkpOveruser.EditValue = ""
                LkpOveruser.Properties.Columns.Clear()
                LkpOveruser.Enabled = False
                lblOverUser.Enabled = False
                lblOverUser.Enabled = False
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A False ADEnabled registry value stops the Active Directory path and switches the combo back
    ''' to local. That switch re-enters CmbAuth_SelectedIndexChanged. An exception makes the
    ''' function return its default False, so the caller stops.
    ''' </summary>
    Private Function GetUserAD() As Boolean
        Try
            If Registry.LocalMachine.OpenSubKey("Software\Melranex\DVSB\Server").GetValue("ADEnabled") = False Then
                XtraMessageBox.Show(Message("GU27"), strDVTitleLongServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                CmbAuth.SelectedIndex = 0
                Return False
            End If
            Return GetActiveDirectoryUser(mySearcher)
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Switches the form between Active Directory mode (index 1) and local mode. In Active
    ''' Directory mode it fills cmbUser from a directory search and shows a fixed password text. In
    ''' local mode it shows the name and password boxes. The exact layout depends on the save mode
    ''' and on blnLoadTime.
    ''' </summary>
    Private Sub CmbAuth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAuth.SelectedIndexChanged
        Try
            Dim i As Integer
            If CmbAuth.SelectedIndex = 1 Then 'AD
                ' If the named service logs on as LocalSystem, the user is asked to confirm Active
                ' Directory, except during the load-time fill, when blnMessagePrompt is False.
                If getServiceLogon("MelranexFileServer") = "LocalSystem" Then
                    If blnMessagePrompt = False Then
                        blnMessagePrompt = True
                        ' LockEvents keeps the re-assignment of the index from re-entering this
                        ' handler.
                        CmbAuth.Properties.LockEvents()
                        CmbAuth.SelectedIndex = 1
                        CmbAuth.Properties.UnLockEvents()
                        DefaultCursorSB()
                    Else
                        If XtraMessageBox.Show(String.Format(Message("UL8"), vbCrLf, vbCrLf, vbCrLf, vbCrLf & vbCrLf), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            CmbAuth.Properties.LockEvents()
                            CmbAuth.SelectedIndex = 0
                            CmbAuth.Properties.UnLockEvents()
                            DefaultCursorSB()
                            Exit Sub
                        End If
                    End If
                End If
                WaitCursor()
                Me.cmbUser.Properties.Items.Clear()

                If GetUserAD() = False Then
                    DefaultCursorSB()
                    Exit Sub

                End If
                ' Lists person user objects. Each entry is shown as the account name, two spaces,
                ' then the common name in braces. Other code relies on that format when it cuts at
                ' "{".
                mySearcher.Filter = "(&(objectClass=user)(objectCategory=Person))"

                'for each LDAP user
                Using results As SearchResultCollection = mySearcher.FindAll()
                    For Each LDAPuser As SearchResult In results

                        Using entry As DirectoryEntry = LDAPuser.GetDirectoryEntry()
                            Me.cmbUser.Properties.Items.Add(entry.Properties("SAMAccountName").Value & "  {" & entry.Properties("cn").Value & "}")
                        End Using
                    Next LDAPuser
                End Using

                cmbUser.Visible = True
                txtUser.Visible = False
                txtPwd.Enabled = False
                txtPwd.Properties.PasswordChar = Nothing
                txtPwd.Text = My.Resources.frmUser_txtPwd_Text
                txtConPwd.Text = ""
                txtConPwd.Visible = False

                lblPwd.Enabled = False
                lblConPwd.Visible = False

                cmdChangePwd.Visible = False
                ' Only after load, when the user switches an edit form back to Active Directory,
                ' the matching directory entry is reselected.
                If intSaveMode = 2 AndAlso Not blnLoadTime Then
                    For i = 0 To Me.cmbUser.Properties.Items.Count - 1 'i - Index of the item
                        If cmbUser.Properties.Items(i).ToString.Remove(cmbUser.Properties.Items(i).ToString.IndexOf("{")).Trim.ToUpper(Cl_En) = txtUser.Text.Trim.ToUpper(Cl_En) Then
                            cmbUser.SelectedIndex = i
                            Exit For
                        End If
                    Next i
                End If
            Else
                txtPwd.Properties.PasswordChar = "*"c

                cmbUser.Visible = False
                txtUser.Visible = True
                If intSaveMode = 1 Then
                    txtPwd.Text = ""
                    txtConPwd.Text = ""
                    txtPwd.Enabled = True
                    txtConPwd.Enabled = True
                    txtConPwd.Visible = True

                    lblPwd.Enabled = True
                    lblConPwd.Visible = True
                    lblConPwd.Enabled = True
                Else
                    ' When switching an edited user to local after load, the password must be
                    ' entered anew. The name is taken from the selected directory entry.
                    If blnLoadTime = False Then
                        txtConPwd.Enabled = True
                        txtConPwd.Visible = True
                        lblConPwd.Visible = True
                        lblConPwd.Enabled = True
                        cmdChangePwd.Visible = False
                        txtPwd.Enabled = True
                        txtPwd.Text = ""
                        txtConPwd.Text = ""
                        If cmbUser.SelectedItem IsNot Nothing AndAlso Not cmbUser.SelectedItem.Trim = "" Then

                            txtUser.Text = cmbUser.SelectedItem.Remove(cmbUser.SelectedItem.IndexOf("{")).ToString.Trim
                        End If
                    Else
                        ' During the load-time fill, an existing local user keeps the
                        ' change-password layout with the password boxes locked.
                        cmdChangePwd.Visible = True
                        lblConPwd.Enabled = False
                        txtConPwd.Enabled = False
                        txtConPwd.Visible = False

                        txtPwd.Enabled = False
                    End If
                End If
            End If
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            DefaultCursorSB()
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the selected account by name with mySearcher and copies its cn and Mail properties
    ''' into full name and email. An empty selection or a missing account ends in the Catch block.
    ''' </summary>
    Private Sub cmbUser_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUser.SelectedIndexChanged
        Try
            WaitCursor()
            Me.mySearcher.Filter = "(&(objectClass=user)(SAMAccountName=" + cmbUser.SelectedItem.Remove(cmbUser.SelectedItem.IndexOf("{")).Trim + "))"
            Dim result As SearchResult = mySearcher.FindOne()
            txtFullName.Text = result.GetDirectoryEntry.Properties("cn").Value
            txtEmail.Text = result.GetDirectoryEntry.Properties("Mail").Value
            DefaultCursorSB()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            DefaultCursorSB()
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the separate change-password dialog for struid. Whatever it changes does not wait for
    ''' cmdSave.
    ''' </summary>
    Private Sub cmdChangePwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChangePwd.Click
        Dim fDialog As frmChangePassword
        Try
            fDialog = New frmChangePassword(struid)
            fDialog.ShowDialog()
            fDialog.Dispose()
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation, immediately copies USERSETTING_XML from the SETTING row with SR_NO 1
    ''' into this user's row, without waiting for Save.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            If XtraMessageBox.Show(Message("UL7"), strDVTitleServer, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                objDB.cmdExecuteNonQuery(String.Format("UPDATE USERMASTER SET USERSETTING_XML =(SELECT USERSETTING_XML FROM SETTING WHERE SR_NO=1) WHERE USERID='{0}'", Replace(struid, "'", "''")), Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Ticked limits the group list to read-only groups, clears and locks the rights and owner
    ''' options, and removes any override user. Unticked shows the groups allowed by the name filter
    ''' and unlocks those options. The list is then rebound to the filtered view.
    ''' </summary>
    Private Sub chkReadOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkReadOnly.CheckedChanged

        Try
            Dim intL As Integer
            If chkReadOnly.Checked Then
                ' Concatenating the Boolean gives the text "True", so the filter becomes
                ' READONLYGROUP='True'.
                dsuser.Tables(0).DefaultView.RowFilter = "READONLYGROUP='" & chkReadOnly.Checked & "'"

                grpRights.Enabled = False
                For intL = 0 To clbxAppRight.ItemCount - 1
                    clbxAppRight.Items(intL).CheckState = CheckState.Unchecked
                Next

                grpOwner.Enabled = False
                chkOverride.Checked = False
                LkpOveruser.EditValue = ""
            Else
                dsuser.Tables(0).DefaultView.RowFilter = "GROUPNAME<>'???'"
                grpRights.Enabled = True
                grpOwner.Enabled = True
            End If

            ' Both branches unlock web access, including after GR0001 had locked it.
            chkAllowWeb.Enabled = True

            ' Column 0 (group ID) is the item value and column 1 the display text.
            ' clbxGroup_ItemChecking looks up GROUPID using that value.
            clbxGroup.DataSource = dsuser.Tables(0).DefaultView
            clbxGroup.DisplayMember = dsuser.Tables(0).Columns(1).Caption
            clbxGroup.ValueMember = dsuser.Tables(0).Columns(0).Caption

        Catch ex As Exception
            WriteLogServer(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub clbxGroup_ItemCheck(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbxGroup.ItemCheck

    End Sub
End Class
