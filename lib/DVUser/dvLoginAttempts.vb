Imports DevExpress.XtraEditors

''' <summary>
''' The login settings of the server: two-step verification (SERVERSETTINGS 2FA_ENABLE), by e-mail
''' (2FA_EMAIL) and/or an authenticator app (2FA_MOBILE), and how many days a device is remembered
''' (2FA_REMEMBER, -1 for none). getLoginSettings shows them; Save stores them.
''' </summary>
Public Class dvLoginAttempts
    Inherits XtraUserControl

    Private ReadOnly chkEnable As New CheckEdit With {.Text = "Two-step verification"}
    Private ReadOnly chkEmail As New CheckEdit With {.Text = "Code by e-mail"}
    Private ReadOnly chkApp As New CheckEdit With {.Text = "Authenticator app"}
    Private ReadOnly chkRemember As New CheckEdit With {.Text = "Remember a device"}
    Private ReadOnly spnDays As New SpinEdit
    Private WithEvents btnSave As New SimpleButton With {.Text = "Save"}

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt
    Public Property ScaleFactor As Single = 1

    Public Property TwoFAUseEmail As Boolean
        Get
            Return chkEmail.Checked
        End Get
        Set(ByVal value As Boolean)
            chkEmail.Checked = value
        End Set
    End Property

    Public Property TwoFAUseApp As Boolean
        Get
            Return chkApp.Checked
        End Get
        Set(ByVal value As Boolean)
            chkApp.Checked = value
        End Set
    End Property

    Public Property TwoFARemDevice As Boolean
        Get
            Return chkRemember.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRemember.Checked = value
        End Set
    End Property

    Public Property TwoFARemDev_Days As Integer
        Get
            Return CInt(spnDays.Value)
        End Get
        Set(ByVal value As Integer)
            spnDays.Value = value
        End Set
    End Property

    Public Sub New()
        Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2}
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 110))
        tbl.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        DVUserControl.AddRow(tbl, "", chkEnable)
        DVUserControl.AddRow(tbl, "", chkEmail)
        DVUserControl.AddRow(tbl, "", chkApp)
        DVUserControl.AddRow(tbl, "", chkRemember)
        DVUserControl.AddRow(tbl, "Days", spnDays)
        DVUserControl.AddRow(tbl, "", btnSave)
        Controls.Add(tbl)
        Size = New Size(360, 190)
    End Sub

    ''' <summary>Shows the stored settings.</summary>
    Public Sub getLoginSettings()
        Try
            Using db As ParamDatabase = OpenDB(ConnectionString)
                chkEnable.Checked = Setting(db, "2FA_ENABLE") = "TRUE"
                TwoFAUseEmail = Setting(db, "2FA_EMAIL") = "TRUE"
                TwoFAUseApp = Setting(db, "2FA_MOBILE") = "TRUE"
                Dim days As Integer
                TwoFARemDevice = Integer.TryParse(Setting(db, "2FA_REMEMBER"), days) AndAlso days > 0
                TwoFARemDev_Days = If(TwoFARemDevice, days, 0)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Shared Function Setting(ByVal db As ParamDatabase, ByVal strTag As String) As String
        Dim value As Object = db.Value("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME=@TAG", "@TAG", strTag)
        Return If(value Is Nothing, "", value.ToString.Trim.ToUpperInvariant)
    End Function

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            Using db As ParamDatabase = OpenDB(ConnectionString)
                Save(db, "2FA_ENABLE", If(chkEnable.Checked, "TRUE", "FALSE"))
                Save(db, "2FA_EMAIL", If(TwoFAUseEmail, "TRUE", "FALSE"))
                Save(db, "2FA_MOBILE", If(TwoFAUseApp, "TRUE", "FALSE"))
                Save(db, "2FA_REMEMBER", If(TwoFARemDevice AndAlso TwoFARemDev_Days > 0, TwoFARemDev_Days.ToString, "-1"))
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Shared Sub Save(ByVal db As ParamDatabase, ByVal strTag As String, ByVal strValue As String)
        db.storeProcedureNonQuery("UPDATESERVERSETTINGS", New ArrayList From {"TAGNAME", "TAGVAL", "TAGPARAM"}, New ArrayList From {strTag, strValue, DBNull.Value})
    End Sub

End Class
