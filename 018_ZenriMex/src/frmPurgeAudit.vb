' Deletes audit history older than a chosen date. On load the date picker defaults to today. Purge
' asks for a Yes/No confirmation, removes AUDITEVENT and PERMANENTDELTRAIL rows whose EVENTTIME is
' before that date, reports the cutoff and closes the form. Any exception in a handler is logged
' and is shown only when show_error is set.
Imports DVCommon
Imports DevExpress.XtraEditors


Public Class frmPurgeAudit

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Try

            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdPurge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPurge.Click
        Try

            Dim ans As Integer
            ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter cancels the
            ' purge.
            ans = XtraMessageBox.Show(Message("A34"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If ans = vbNo Then Exit Sub
            ' Format keeps only the month, day and year of the picked value, so any time of day is
            ' dropped from the cutoff.
            objDB.cmdExecuteNonQuery("DELETE FROM AUDITEVENT WHERE AUDITEVENT.EVENTTIME < '" & Format(Me.dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing, Nothing, Nothing)
            ' Uses the same cutoff text as the first delete.
            objDB.cmdExecuteNonQuery("DELETE FROM PERMANENTDELTRAIL WHERE EVENTTIME < '" & Format(Me.dtpPurgeDate.DateTime, "MM-dd-yyyy") & "'", Nothing, Nothing, Nothing, Nothing)
            XtraMessageBox.Show(Message("A316") & " " & Me.dtpPurgeDate.DateTime & " " & Message("A317"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmPurgeAudit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' Now.Date is today at midnight, so purging without changing the date targets
            ' everything before today.
            Me.dtpPurgeDate.DateTime = Now.Date
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
End Class
