Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' The AI capture button of a profile: pressing it raises AICaptureClicked; ShowAICapture then
''' opens the profile's AI capture settings (AICAPTURESETTINGS): for each index property of the
''' profile, the prompt whose answer fills it ("" leaves the property to the user). Save keeps the
''' prompts given. Without a ConnectionString the program's own connection is used.
''' </summary>
Public Class AICapture
    Inherits XtraUserControl

    ''' <summary>Where the settings are opened from: the profile dialog or indexing.</summary>
    Public Enum UseAt
        Profile = 0
        Indexing = 1
    End Enum

    Public Event AICaptureClicked()

    Private WithEvents btnAICapture As New SimpleButton With {.Text = "AI Capture...", .Dock = DockStyle.Fill}

    Public Property ConnectionString As String
    Public Property UserID As String
    Public Property ControlUseAt As UseAt = UseAt.Profile

    Public Sub New()
        Controls.Add(btnAICapture)
        Size = New Size(110, 26)
    End Sub

    Private Sub btnAICapture_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAICapture.Click
        RaiseEvent AICaptureClicked()
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
    End Function

    ''' <summary>Opens the AI capture settings of a profile.</summary>
    Public Sub ShowAICapture(ByVal strProfileID As String, ByVal strProfileName As String)
        Try
            Dim dt As DataTable = LoadPrompts(strProfileID)
            Using frm As New XtraForm With {.Text = "AI Capture - " & strProfileName, .Size = New Size(560, 400), .StartPosition = FormStartPosition.CenterParent}
                Dim gd As New GridControl With {.Dock = DockStyle.Fill}
                Dim gv As New GridView(gd)
                gd.MainView = gv
                gv.OptionsView.ShowGroupPanel = False
                gd.DataSource = dt
                gv.PopulateColumns()
                gv.Columns("PROPERTYID").Visible = False
                gv.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
                Dim pnl As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
                Dim btnSave As New SimpleButton With {.Text = "Save", .Dock = DockStyle.Right, .Width = 80, .DialogResult = DialogResult.OK}
                Dim btnCancel As New SimpleButton With {.Text = "Cancel", .Dock = DockStyle.Right, .Width = 80, .DialogResult = DialogResult.Cancel}
                pnl.Controls.AddRange(New Control() {btnCancel, btnSave})
                frm.Controls.Add(gd)
                frm.Controls.Add(pnl)
                If frm.ShowDialog(FindForm) = DialogResult.OK Then
                    gv.CloseEditor()
                    gv.UpdateCurrentRow()
                    SavePrompts(strProfileID, dt)
                End If
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The profile's properties with their prompts.</summary>
    Friend Function LoadPrompts(ByVal strProfileID As String) As DataTable
        Using db As ParamDatabase = OpenDB()
            Dim dt As DataTable = db.Table("SELECT P.PROPERTYID, P.PROPERTYNAME FROM PROFILEPROPERTIES PP INNER JOIN PROPERTIES P ON P.PROPERTYID = PP.PROPERTYID WHERE PP.PROFILEID = @PROFILEID ORDER BY PP.SEQUENCE", "@PROFILEID", strProfileID)
            dt.Columns.Add("PROMPT", GetType(String))
            Dim prompts As DataTable = db.Table("SELECT PROPERTYID, PROMPT FROM AICAPTURESETTINGS WHERE PROFILEID = @PROFILEID", "@PROFILEID", strProfileID)
            For Each dr As DataRow In dt.Rows
                Dim found() As DataRow = prompts.Select("PROPERTYID = '" & dr("PROPERTYID").ToString.Replace("'", "''") & "'")
                dr("PROMPT") = If(found.Length = 0, "", found(0)("PROMPT").ToString)
            Next
            dt.AcceptChanges()
            Return dt
        End Using
    End Function

    ''' <summary>Keeps the prompts given (a property without one is left out).</summary>
    Friend Sub SavePrompts(ByVal strProfileID As String, ByVal dt As DataTable)
        Using db As ParamDatabase = OpenDB()
            db.BeginTran()
            Try
                db.Execute("DELETE FROM AICAPTURESETTINGS WHERE PROFILEID = @PROFILEID", "@PROFILEID", strProfileID)
                For Each dr As DataRow In dt.Rows
                    If dr("PROMPT").ToString.Trim = "" Then Continue For
                    db.Execute("INSERT INTO AICAPTURESETTINGS (PROFILEID, PROPERTYID, PROMPT) VALUES (@PROFILEID, @PROPERTYID, @PROMPT)",
                               "@PROFILEID", strProfileID, "@PROPERTYID", dr("PROPERTYID"), "@PROMPT", dr("PROMPT").ToString.Trim)
                Next
                db.CommitTran()
            Catch
                db.RollbackTran()
                Throw
            End Try
        End Using
    End Sub

End Class
