''' <summary>
''' Builds a topmost form naming the user editing the file, presets rgAction to 0, and logs any
''' setup error.
''' </summary>
Public Class frmViewOptions

    Public Sub New(ByVal userName As String)
        Try
            InitializeComponent()
            Me.TopMost = True
            lblMessage.Text = String.Format("This file is currently being edited by {0}.", userName)
            rgAction.EditValue = 0
        Catch ex As Exception
            DVCommon.ModMain.WriteLogError(DVCommon.ModMain.LogLocation.Client, ex)
        End Try
    End Sub

End Class
