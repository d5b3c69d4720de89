' Hosts a user-editing control: it passes the control the save mode, user ID, open purpose and
' connection string, and applies the configured skin. When the connect mode is 1, it also fills
' the control's license and key counts from comma-separated replies of a client socket. Both
' buttons hand off to the control's PerformSaveClose, passing 1 to save and 0 to close.
Imports DVCommon.ModMain
Imports DVUser

Public Class FrmDVnewuser
    Sub New(ByVal intSaveMode As Short, Optional ByVal struid As String = "", Optional ByVal OpenFor As Integer = 0)
        InitializeComponent()
        LoadApplicationIcon(Me)
        Me.LookAndFeel.SkinName = ConvertSkinName(strSkinName)
        Call DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle(ConvertSkinName(strSkinName))
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LookAndFeel.UseWindowsXPTheme = False
        DvUserControl1.ConnectionString = connectionString
        DvUserControl1.openFor = OpenFor
        DvUserControl1.UserID = struid
        DvUserControl1.intSaveMode = intSaveMode
        DvUserControl1.ControlUseAt = DVUserModule.UseAt.DVStandalone
        ' Any failure in the socket calls or in parsing, such as a reply with fewer than eight
        ' fields, is logged and the form still opens without those values being assigned.
        Try
            mySocket = New clsClientSocket
            If strConnectMode = 1 Then
                Dim strLicenseData, strKeyUsageData As String
                strLicenseData = mySocket.GETALLUSERCOUNTS
                strKeyUsageData = mySocket.USERKEYCOUNTINFO
                Dim strResult() As String = strLicenseData.ToString.Split(",").ToArray()
                Dim strKeyUsage() As String = strKeyUsageData.ToString.Split(",").ToArray()
                ' blnTrail is the inverse of the second field, which IIf converts to Boolean.
                DvUserControl1.blnTrail = IIf(strResult(1), False, True)
                DvUserControl1.NamedUser = strResult(2)
                DvUserControl1.ReadonllyUser = strResult(3)
                DvUserControl1.ExternalUser = strResult(4)
                DvUserControl1.KeyCount = strResult(5)
                DvUserControl1.RKeyCount = strResult(6)
                DvUserControl1.EKeyCount = strResult(7)
                ' Only the first field of the key-usage reply is used.
                DvUserControl1.ConcUserkey = strKeyUsage(0)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        DvUserControl1.PerformSaveClose(1)

    End Sub

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        DvUserControl1.PerformSaveClose(0)
    End Sub

    Private Sub FrmDVnewuser_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub
End Class
