''' <summary>
''' Hosts the group user control. The constructor copies the shared connection string and the
''' caller's save mode, group id and user id into it before the form is shown. Both buttons hand off
''' to the control's PerformSaveClose: Save passes 1 and Close passes 0.
''' </summary>
Public Class FrmGroups

    Public Sub New(ByVal intSaveMode As Int16, Optional ByVal strgid As String = "", Optional ByVal UserId As String = "")
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadApplicationIcon(Me)

        LookAndFeel.SkinName = strSkinName

        Me.DvGroupUserControl1.ConnectionString = connectionString
        Me.DvGroupUserControl1.intsavemode = intSaveMode
        Me.DvGroupUserControl1.strgid = strgid
        Me.DvGroupUserControl1.UserID = UserId
        Me.DvGroupUserControl1.ControlUseAt = 0
    End Sub

    Private Sub FrmGropus_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Me.DvGroupUserControl1.PerformSaveClose(1)
    End Sub
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.DvGroupUserControl1.PerformSaveClose(0)
    End Sub
End Class
