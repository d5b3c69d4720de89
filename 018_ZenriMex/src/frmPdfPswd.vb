' Modal password prompt used by AuthCallback. The OK and Cancel buttons only set DialogResult,
' which ends ShowDialog, and the caller then reads Textbox1. On load the box is emptied and
' focused.
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmPdfPswd : Inherits DevExpress.XtraEditors.XtraForm

    Public blnpdfflag_Assigned As Boolean = False
    Private pDoc1 As PDFXEdit.IPXC_Document

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click
        ' Also sets blnEnterPress, a flag defined outside this form, before the dialog closes.
        blnEnterPress = True
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btncancel_Click(sender As Object, e As EventArgs) Handles btncancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmPdfPswd_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Textbox1.Text = ""
            Textbox1.Focus()

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Used by AuthCallback. The document is stored before the controls are built.
    ''' </summary>
    Public Sub New(ByVal pDoc As PDFXEdit.IPXC_Document)
        pDoc1 = pDoc
        InitializeComponent()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
