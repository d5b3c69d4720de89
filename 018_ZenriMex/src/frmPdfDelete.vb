' Collects a page range from the spinners, checks it against the owning PDF editor's page count
' and closes with OK only when the range is valid. The radio group decides whether the spinners
' can be edited, and their changing handlers refuse values below 1 while the user types. Every
' handler logs exceptions and shows them only when show_error is set.
Imports DevExpress.XtraEditors
Imports DVCommon.ModMain
Imports Arco
Imports dvWorkflow.frmWorkflow_design
Imports System.Windows.Forms.VisualStyles
Imports DevExpress.XtraEditors.Controls
Public Class frmPdfDelete
    ''' <summary>
    ''' Holds To minus From, which is one less than the number of pages in the range: From 3 and To
    ''' 5 give 2. It is assigned before the order check, so a rejected reversed range leaves it
    ''' negative.
    ''' </summary>
    Public icount As Integer
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' The pages the editor that opened the dialog has.
        Dim intHas As Integer = If(TypeOf Owner Is frmPdfEditor, CType(Owner, frmPdfEditor).AxVSPDFEdit1.pageCount, 0)
        Try
            ' When the owner is not a frmPdfEditor, intHas is 0, so any From of 1 or more is
            ' rejected here.
            If CInt(spnFrom.EditValue) > intHas Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnFrom.Focus()
                Exit Sub
            End If
            If CInt(spnTo.EditValue) > intHas Then
                XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                spnTo.Focus()
                Exit Sub
            End If
            ' These sign checks run only after both values are within the page count.
            If spnFrom.EditValue < 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If spnTo.EditValue < 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            icount = CInt(spnTo.EditValue.ToString()) - CInt(spnFrom.EditValue.ToString())
            ' A reversed range such as From 5 and To 3 gives -2 and keeps the dialog open.
            If icount < 0 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The OK result is set only after every check has passed.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub rdgrpDelete_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdgrpDelete.SelectedIndexChanged
        Try
            ' At index 0 both spinners are locked, so the user cannot change the range.
            If rdgrpDelete.SelectedIndex = 0 Then
                spnFrom.Enabled = False
                spnTo.Enabled = False
            Else
                spnFrom.Enabled = True
                spnTo.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub spnTo_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles spnTo.EditValueChanging
        Try
            ' Cancelling the change keeps the spinner's previous value, so 0 or a negative number
            ' is never accepted here.
            If e.NewValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub spnFrom_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles spnFrom.EditValueChanging
        Try
            If e.NewValue < 1 Then
                XtraMessageBox.Show(Me, Message("A200"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString())
        End Try
    End Sub
    Private Sub frmPdfDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Gives this dialog the application's icon.
        LoadApplicationIcon(Me)

    End Sub
End Class
