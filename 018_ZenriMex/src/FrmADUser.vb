' Hosts the AD user control on a client form. The constructor applies icon and skin and passes the
' connection string, open mode and client usage to the control; the Close and Save buttons call
' PerformSaveClose with 0 and 1.
Imports DVCommon
Imports DVUser.DVUserModule

Public Class FrmADUser
    Private Sub FrmADUser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Public Sub New(Optional ByVal OpenFor As Integer = 0)
        InitializeComponent()

        LoadApplicationIcon(Me)


        LookAndFeel.SkinName = strSkinName

        AdUserControl1.ConnectionString = connectionString
        AdUserControl1.openFor = OpenFor
        AdUserControl1.ControlUseAt = UseAt.Client

        Try
            mySocket = New clsClientSocket
            If strConnectMode = 1 Then
                ' In connect mode 1 the reply is split on commas and read by position: item 1 True
                ' sets blnTrail False, and items 2 to 4 and 6 fill the control's user fields; a
                ' short reply throws and is only logged.
                Dim result = mySocket.GETALLUSERCOUNTS().ToString.Split(",").ToArray
                AdUserControl1.blnTrail = IIf(result(1) = True, False, True)
                AdUserControl1.NamedUser = result(2)
                AdUserControl1.ReadonllyUser = result(3)
                AdUserControl1.ExternalUser = result(4)
                AdUserControl1.RKeyCount = result(6)
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub BtnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnClose.Click
        AdUserControl1.PerformSaveClose(0)
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSave.Click
        AdUserControl1.PerformSaveClose(1)
    End Sub
End Class
