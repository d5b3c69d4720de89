' Hosts the ctlArc archive control: on load it sets the control for client use with the connection
' string and user id, then fills it. Cancel closes the form.
Imports DevExpress.XtraEditors
Public Class frmArchive

    Private Sub frmArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ctlArc.ControlUseAt = dvArchieveDeletePolicy.mainModule.UseAt.Client
            ctlArc.ConnectionString = connectionString
            ctlArc.UserID = strUserId
            ctlArc.FillArchive()

            LoadApplicationIcon(Me)

            ' Prefixes the existing caption with the client title and a dash separator.
            Me.Text = strDVTitleClient + " - " + Me.Text

        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
