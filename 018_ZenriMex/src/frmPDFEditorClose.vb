' Confirmation dialog shown when closing an editor: a constructor picks the message from whether
' there were changes and strips radio options that don't apply, Load adds a question icon, and the
' buttons return OK or Cancel as the dialog result.
Imports DVCommon

Public Class frmPDFEditorClose
    Private resources As System.ComponentModel.ComponentResourceManager

    Private Sub frmPDFEditorClose_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Failures here are logged and only shown to the user when show_error is set, so the
            ' dialog still opens.
            LoadApplicationIcon(Me)

            Dim bmpm As System.Drawing.Bitmap = SystemIcons.Question.ToBitmap
            bmpm.MakeTransparent(Color.Transparent)
            PictureEdit1.Image = bmpm
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Public Sub New(ByVal blnChanges As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If blnChanges Then
            LabelControl1.Text = My.Resources.PDFEditor_Changes
        Else
            LabelControl1.Text = My.Resources.PDFEditor_NoChanges
            ' Removing item 0 shifts the remaining items down by one index.
            rdoOption.Properties.Items.Remove(rdoOption.Properties.Items.Item(0))
        End If
        Text = strDVTitleClient
    End Sub
    ''' <summary>
    ''' From the image editor, item 1 is removed whether or not there were changes; otherwise this
    ''' matches the one-argument constructor.
    ''' </summary>
    Public Sub New(ByVal blnChanges As Boolean, ByVal blnfromImageEditor As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If blnChanges Then
            LabelControl1.Text = My.Resources.PDFEditor_Changes
            If blnfromImageEditor Then
                rdoOption.Properties.Items.Remove(rdoOption.Properties.Items.Item(1))
            End If
        Else
            LabelControl1.Text = My.Resources.PDFEditor_NoChanges
            If blnfromImageEditor Then
                rdoOption.Properties.Items.Remove(rdoOption.Properties.Items.Item(1))
            Else
                rdoOption.Properties.Items.Remove(rdoOption.Properties.Items.Item(0))
            End If
        End If
        Text = strDVTitleClient
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes a modal dialog and returns this value to the ShowDialog
        ' caller.
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        DialogResult = DialogResult.OK
    End Sub
End Class
