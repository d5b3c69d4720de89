''' <summary>
''' Wraps an external-user editing control in a form: the constructor hands the control its
''' connection, the two user IDs, the save mode, the usage context and the scale, and both buttons
''' delegate to the control's PerformSaveClose.
''' </summary>
Public Class FrmExternalUser
    Public Sub New(intSaveMode As Short, Optional struid As String = "", Optional extUid As String = "")
        InitializeComponent()
        Call LoadApplicationIcon(Me)
        LookAndFeel.SkinName = ConvertSkinName(strSkinName)
        Try
            DvExternalUserControl1.ConnectionString = connectionString
            DvExternalUserControl1.UserID = struid
            DvExternalUserControl1.ExtUserID = extUid
            DvExternalUserControl1.intSaveMode = intSaveMode
            DvExternalUserControl1.ControlUseAt = DVUser.DVUserModule.UseAt.General_Settings
            ' Last: the server manager has no main window to take the scale from.
            DvExternalUserControl1.ScaleFactor = CSng(objMain.scaleFactor)
        Catch ex As Exception
            ' A failure is only logged, so the form still opens with whichever properties were
            ' assigned before the exception.
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try

    End Sub
    Private Sub FrmExternalUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' The argument 1 here, against 0 in BtnClose_Click, is the only difference between the two
        ' buttons.
        DvExternalUserControl1.PerformSaveClose(1)
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        DvExternalUserControl1.PerformSaveClose(0)
    End Sub
End Class
