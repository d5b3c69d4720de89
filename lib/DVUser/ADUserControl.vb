Imports System.DirectoryServices
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Adds users from the Active Directory the server is set up with: the directory's accounts not
''' yet users are listed to check, with the groups they join and whether they are read-only. New
''' users are counted against the licence (KeyCount named, RKeyCount read-only keys), in trial
''' too, as the server manager's own directory import counts them. Save is PerformSaveClose(1),
''' Close PerformSaveClose(0).
''' </summary>
Public Class ADUserControl
    Inherits XtraUserControl

    Private ReadOnly clbxUsers As New CheckedListBoxControl With {.CheckOnClick = True}
    Private ReadOnly clbxGroup As New CheckedListBoxControl With {.CheckOnClick = True}
    Private ReadOnly chkReadOnly As New CheckEdit With {.Text = "Read-only users"}
    Private blnLoaded As Boolean

    Public Property ConnectionString As String
    Public Property openFor As Integer
    Public Property ControlUseAt As UseAt = UseAt.Client
    Public Property blnTrail As Boolean
    Public Property enabledOnlyReadOnlyPropertyforAD As Boolean
    Public Property NamedUser As Integer
    Public Property ReadonllyUser As Integer
    Public Property ExternalUser As Integer
    Public Property KeyCount As Integer
    Public Property RKeyCount As Integer

    Public Sub New()
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        tbl.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        tbl.RowStyles.Add(New RowStyle(SizeType.Absolute, 26))
        clbxUsers.Dock = DockStyle.Fill
        clbxGroup.Dock = DockStyle.Fill
        tbl.Controls.Add(clbxUsers, 0, 0)
        tbl.Controls.Add(clbxGroup, 1, 0)
        tbl.Controls.Add(chkReadOnly, 0, 1)
        Controls.Add(tbl)
        Size = New Size(460, 320)
    End Sub

    ''' <summary>The directory's user accounts as "account  {name}" ("" list when it cannot be reached).</summary>
    Friend Shared Function DirectoryUsers() As List(Of String)
        Dim names As New List(Of String)
        Dim searcher As DirectorySearcher = Nothing
        Try
            If Not GetActiveDirectoryUser(searcher) Then Return names
            searcher.Filter = "(&(objectClass=user)(objectCategory=Person))"
            For Each result As SearchResult In searcher.FindAll()
                names.Add(result.GetDirectoryEntry().Properties("sAMAccountName").Value & "  {" & result.GetDirectoryEntry().Properties("cn").Value & "}")
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
        Return names
    End Function

    Private Sub ADUserControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If DesignMode OrElse blnLoaded Then Exit Sub
        blnLoaded = True
        Try
            Using db As ParamDatabase = OpenDB(ConnectionString)
                Dim existing As DataTable = db.Table("SELECT UPPER(USERNAME) AS USERNAME FROM USERMASTER WHERE DELFLAG='1'")
                For Each strEntry As String In DirectoryUsers()
                    Dim strAccount As String = strEntry.Substring(0, Math.Max(0, strEntry.IndexOf("{"c))).Trim
                    If existing.Select("USERNAME='" & strAccount.ToUpperInvariant.Replace("'", "''") & "'").Length = 0 Then clbxUsers.Items.Add(strEntry)
                Next
                For Each dr As DataRow In db.Table("SELECT GROUPID, GROUPNAME FROM GROUPMASTER ORDER BY GROUPNAME").Rows
                    clbxGroup.Items.Add(New CheckedListBoxItem(dr("GROUPID").ToString.Trim, dr("GROUPNAME").ToString))
                Next
            End Using
            If enabledOnlyReadOnlyPropertyforAD Then
                chkReadOnly.Checked = True
                chkReadOnly.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>1 adds the checked accounts and closes the dialog with OK; 0 closes it with Cancel.</summary>
    Public Sub PerformSaveClose(ByVal intAction As Integer)
        Try
            If intAction = 0 Then
                CloseHost(Me, DialogResult.Cancel)
                Exit Sub
            End If
            Dim accounts As New List(Of String)
            For Each item As CheckedListBoxItem In clbxUsers.Items
                If item.CheckState = CheckState.Checked Then accounts.Add(CStr(item.Value))
            Next
            If accounts.Count = 0 Then
                Inform(Me, "GU22", ControlUseAt)
                Exit Sub
            End If
            Using db As ParamDatabase = OpenDB(ConnectionString)
                Dim blnReadOnly As Boolean = chkReadOnly.Checked
                Dim created As Integer = CInt(db.Value("SELECT COUNT(*) FROM USERMASTER WHERE DELFLAG='1' AND USERTYPE=0 AND READONLYUSER=@RO AND USERID<>'UR0000'", "@RO", If(blnReadOnly, 1, 0)))
                If created + accounts.Count > If(blnReadOnly, RKeyCount, KeyCount) Then
                    Inform(Me, If(blnReadOnly, "UL9", "GU18"), ControlUseAt, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                db.BeginTran()
                Try
                    For Each strEntry As String In accounts
                        Dim i As Integer = strEntry.IndexOf("{"c)
                        Dim strAccount As String = strEntry.Substring(0, i).Trim
                        Dim strFull As String = strEntry.Substring(i + 1).TrimEnd("}"c).Trim
                        Dim strId As String = NextId(db, "USERMASTER", "USERID", "UR")
                        db.Execute("INSERT INTO USERMASTER (USERID, USERNAME, FULLNAME, PASSWARD, EMAIL, DELFLAG, ACTIVE, LOGIN, AUTHENTICATION, READONLYUSER, USERTYPE) " &
                                   "VALUES (@UID, @NAME, @FULLNAME, '', '', '1', 1, 0, '1', @RO, @TYPE)",
                                   "@UID", strId, "@NAME", strAccount, "@FULLNAME", strFull, "@RO", If(blnReadOnly, 1, 0), "@TYPE", openFor)
                        For Each g As CheckedListBoxItem In clbxGroup.Items
                            If g.CheckState = CheckState.Checked Then db.Execute("INSERT INTO USERGROUP (USERID, GROUPID) VALUES (@UID, @GID)", "@UID", strId, "@GID", CStr(g.Value))
                        Next
                    Next
                    db.CommitTran()
                Catch
                    db.RollbackTran()
                    Throw
                End Try
            End Using
            CloseHost(Me, DialogResult.OK)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Class
