' Dialog that asks how a PDF should be split, either at one page number or at every N pages. Both
' spinners are capped at the document's page count. The radio group decides which spinner can be
' edited. OK or Cancel closes the form and sets DialogResult for the caller to read.
Imports DVCommon

Public Class frmSplitPDFDialog
    Public Sub New(ByVal pageCount As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        spnPageNo.Properties.MaxValue = pageCount
        ' Both spinners share the same upper bound, so neither a split page nor an interval can go
        ' past the page count passed in; for example, a pageCount of 10 caps each at 10.
        spnAtEveryNpage.Properties.MaxValue = pageCount
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' Exceptions are always logged, but the full exception text is shown to the user only
            ' when the shared show_error flag is set.
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try

            Me.Close()
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            WriteLog(ex.ToString)
            If (show_error) Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmSplitPDFDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            ' This repeats the option-0 branch of the selection handler, so the enabled state
            ' matches the preselected radio item before any change event fires.
            If (rdgSplitOptions.SelectedIndex = 0) Then
                spnAtEveryNpage.Enabled = False
                spnPageNo.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub rdgSplitOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdgSplitOptions.SelectedIndexChanged
        Try


            ' Index 0 enables only the single page number and index 1 enables only the
            ' every-N-pages interval; any other index leaves both enabled states as they were.
            If (rdgSplitOptions.SelectedIndex = 0) Then
                spnAtEveryNpage.Enabled = False
                spnPageNo.Enabled = True
            ElseIf (rdgSplitOptions.SelectedIndex = 1) Then
                spnPageNo.Enabled = False
                spnAtEveryNpage.Enabled = True
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub
End Class
