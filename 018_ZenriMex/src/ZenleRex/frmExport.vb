' Shows a progress window while clsFile.ExportTo runs on a background thread, and closes when that
' thread finishes or the user cancels. Load starts the thread, Timer1 polls its state, and Cancel
' raises the shared clsFile.blnCancelProg flag.
Imports ZenriMex
Imports System.Threading

Public Class frmExport
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' A Thread can be started only once, so each form instance runs exactly one export.
    ''' </summary>
    Dim thread As New Thread(AddressOf clsFile.ExportTo)
    Private Sub frmExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call LoadApplicationIcon(Me)
            Me.Text = strDVTitle.Trim & " - Progress"
            thread.Start()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Closing waits for the Stopped state, which the thread reaches once ExportTo returns
            ' or throws.
            If thread.ThreadState = Threading.ThreadState.Stopped Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' The form closes at once, without waiting for the thread to stop.
            clsFile.blnCancelProg = True
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
End Class
