' Dialog that collects a text entry of at most 250 trimmed characters and a flag chosen from an
' image combo filled from FLAGMASTER. The constructor stores a mode string and a flag ID, which
' the Load handler reads to preset or lock the combo. Errors in each handler are logged, and shown
' only when show_error is set.
Imports DevExpress.XtraEditors
Imports DVCommon
Public Class frmMakeCurrent
    ''' <summary>
    ''' Mode read on Load: "AF" locks the combo to FLGID, and "MC" selects the blank item.
    ''' </summary>
    Dim OpenFor As String
    Dim FLGID As Integer
    Public Sub New(ByVal OpenFor As String, ByVal FlagID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.OpenFor = OpenFor
        FLGID = FlagID
        ' Add any initialization after the InitializeComponent() call.
        Me.Text = strDVTitleClient & " - " & Me.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Surrounding spaces are not counted, so 251 trimmed characters show A308 and keep the
            ' dialog open with no result set.
            If tbxSavesearch.Text.Trim.Length > 250 Then
                XtraMessageBox.Show(Message("A308"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            ' Runs after Close, on the main form's active view.
            objMain.gvActiveView.SelectRow(-1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SimpleButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButton2.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmSaveSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Dim dt As DataTable = objDB.cmdDataTable("SELECT FLGNAME,FLAGIMAGEID,FLAGID FROM FLAGMASTER")
            cmbIcon.Properties.SmallImages = objMain.ImgFlag
            ' Blank first item has value -1, so setting EditValue to -1 in "MC" mode selects it.
            cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", -1, -1)})
            cmbIcon.Properties.Items.Item(0).Description = ""
            For x As Integer = 0 To dt.Rows.Count - 1
                ' Each item's value is FLAGID, so EditValue = FLGID selects the matching row;
                ' FLAGIMAGEID indexes objMain.ImgFlag.
                cmbIcon.Properties.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem(CStr(dt.Rows(x)("FLGNAME")), dt.Rows(x)("FLAGID"), CInt(dt.Rows(x)("FLAGIMAGEID")))})
            Next
            ' Any other mode leaves the combo enabled with no preset selection.
            If OpenFor = "AF" Then
                cmbIcon.Enabled = False
                cmbIcon.EditValue = FLGID
            ElseIf OpenFor = "MC" Then
                cmbIcon.EditValue = -1
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
