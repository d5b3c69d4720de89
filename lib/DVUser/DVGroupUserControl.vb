Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>
''' Adds (intsavemode 1) or edits (2, group strgid) a group: its name, whether it is read-only and
''' its members. The administrators' group GR0001 always keeps UR0001. Save is
''' PerformSaveClose(1), Close PerformSaveClose(0).
''' </summary>
Public Class DVGroupUserControl
    Inherits XtraUserControl

    Private ReadOnly txtName As New TextEdit
    Private ReadOnly chkReadOnly As New CheckEdit With {.Text = "Read-only group"}
    Private ReadOnly clbxUser As New CheckedListBoxControl With {.CheckOnClick = True}
    Private blnLoaded As Boolean

    Public Property ConnectionString As String
    Public Property intsavemode As Short = 1
    ''' <summary>The group edited; after a save, the group saved.</summary>
    Public Property strgid As String
    Public Property UserID As String
    Public Property ControlUseAt As UseAt

    Public Sub New()
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        DVUserControl.AddRow(tbl, "Group name", txtName)
        DVUserControl.AddRow(tbl, "", chkReadOnly)
        DVUserControl.AddRow(tbl, "Members", clbxUser)
        tbl.RowStyles(tbl.RowStyles.Count - 1).SizeType = SizeType.Percent
        tbl.RowStyles(tbl.RowStyles.Count - 1).Height = 100
        Controls.Add(tbl)
        Size = New Size(360, 320)
    End Sub

    Private Sub DVGroupUserControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not DesignMode Then LoadGroup()
    End Sub

    Private Sub LoadGroup()
        If blnLoaded Then Exit Sub
        blnLoaded = True
        Using db As ParamDatabase = OpenDB(ConnectionString)
            For Each dr As DataRow In db.Table("SELECT USERID, FULLNAME FROM USERMASTER WHERE DELFLAG='1' ORDER BY FULLNAME").Rows
                clbxUser.Items.Add(New CheckedListBoxItem(dr("USERID").ToString.Trim, dr("FULLNAME").ToString))
            Next
            If intsavemode <> 2 OrElse String.IsNullOrEmpty(strgid) Then Exit Sub
            Dim dt As DataTable = db.Table("SELECT GROUPNAME, READONLYGROUP FROM GROUPMASTER WHERE GROUPID=@GID", "@GID", strgid)
            If dt.Rows.Count = 0 Then Exit Sub
            txtName.Text = dt.Rows(0)("GROUPNAME").ToString
            chkReadOnly.Checked = CBool(If(dt.Rows(0)("READONLYGROUP"), False))
            Dim members As DataTable = db.Table("SELECT USERID FROM USERGROUP WHERE GROUPID=@GID", "@GID", strgid)
            For Each item As CheckedListBoxItem In clbxUser.Items
                If members.Select("USERID='" & CStr(item.Value) & "'").Length > 0 Then item.CheckState = CheckState.Checked
            Next
        End Using
    End Sub

    ''' <summary>1 checks and saves the group, then closes the dialog with OK; 0 closes it with Cancel.</summary>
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
        LoadGroup()
        Dim strName As String = txtName.Text.Trim
        If strName = "" Then
            Inform(Me, "GU4", ControlUseAt)
            Return False
        ElseIf Checkstring(strName, "\/:*?<>,|""") Then
            Inform(Me, "GU26", ControlUseAt)
            Return False
        End If
        Using db As ParamDatabase = OpenDB(ConnectionString)
            If db.Value("SELECT GROUPNAME FROM GROUPMASTER WHERE UPPER(GROUPNAME)=@NAME AND GROUPID<>@GID", "@NAME", strName.ToUpperInvariant, "@GID", If(strgid, "")) IsNot Nothing Then
                Inform(Me, "GU5", ControlUseAt)
                Return False
            End If
            db.BeginTran()
            Try
                If intsavemode = 1 Then
                    strgid = NextId(db, "GROUPMASTER", "GROUPID", "GR")
                    db.Execute("INSERT INTO GROUPMASTER (GROUPID, GROUPNAME, READONLYGROUP) VALUES (@GID, @NAME, @RO)", "@GID", strgid, "@NAME", strName, "@RO", If(chkReadOnly.Checked, 1, 0))
                Else
                    db.Execute("UPDATE GROUPMASTER SET GROUPNAME=@NAME, READONLYGROUP=@RO WHERE GROUPID=@GID", "@NAME", strName, "@RO", If(chkReadOnly.Checked, 1, 0), "@GID", strgid)
                End If
                db.Execute("DELETE FROM USERGROUP WHERE GROUPID=@GID", "@GID", strgid)
                Dim members As New HashSet(Of String)
                If strgid = "GR0001" Then members.Add("UR0001")
                For Each item As CheckedListBoxItem In clbxUser.Items
                    If item.CheckState = CheckState.Checked Then members.Add(CStr(item.Value))
                Next
                For Each strUser As String In members
                    db.Execute("INSERT INTO USERGROUP (USERID, GROUPID) VALUES (@UID, @GID)", "@UID", strUser, "@GID", strgid)
                Next
                db.CommitTran()
            Catch
                db.RollbackTran()
                Throw
            End Try
        End Using
        Return True
    End Function

End Class
