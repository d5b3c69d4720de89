''' <summary>
''' Lists the attachments of the mails being filed, each with a check box (all checked at first),
''' its name, size and mail; OK gives the checked ones.
''' </summary>
Public Class frmSelectAttachement
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents grdAttachments As New DataGridView
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Private dtAttachments As DataTable

    Public Sub New()
        Text = "Select attachments"
        ClientSize = New Size(520, 300)
        StartPosition = FormStartPosition.CenterScreen
        grdAttachments.SetBounds(8, 8, 504, 246)
        grdAttachments.AllowUserToAddRows = False
        grdAttachments.AllowUserToDeleteRows = False
        grdAttachments.RowHeadersVisible = False
        grdAttachments.AutoGenerateColumns = False
        cmdOK.Text = "OK"
        cmdOK.SetBounds(356, 264, 75, 26)
        cmdCancel.Text = "Cancel"
        cmdCancel.SetBounds(437, 264, 75, 26)
        cmdCancel.DialogResult = DialogResult.Cancel
        CancelButton = cmdCancel
        Controls.AddRange(New Control() {grdAttachments, cmdOK, cmdCancel})
        LoadApplicationIcon(Me)
    End Sub

    ''' <summary>Shows the rows of the attachment table (columns Selected, Attachment Name, Size, EntryID, AttachmentID, Mail Name, StoreId, FileExtension).</summary>
    Public Sub loadGrid(ByVal dt As DataTable)
        dtAttachments = dt
        grdAttachments.Columns.Clear()
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 30
        grdAttachments.Columns.Add(chk)
        For Each strColumn As String In New String() {"Attachment Name", "Size", "Mail Name"}
            Dim col As New DataGridViewTextBoxColumn
            col.HeaderText = strColumn
            col.ReadOnly = True
            col.Width = If(strColumn = "Size", 70, 195)
            grdAttachments.Columns.Add(col)
        Next
        For Each dr As DataRow In dt.Rows
            grdAttachments.Rows.Add(CBool(dr("Selected")), dr("Attachment Name"), dr("Size"), dr("Mail Name"))
        Next
    End Sub

    ''' <summary>The checked attachments, each as "mail entry id;file name;attachment index;store id".</summary>
    Public Function getAttachementList() As ArrayList
        Dim arrList As New ArrayList
        For i As Integer = 0 To dtAttachments.Rows.Count - 1
            If CBool(grdAttachments.Rows(i).Cells(0).Value) Then
                Dim dr As DataRow = dtAttachments.Rows(i)
                Dim strName As String = CStr(dr("Attachment Name"))
                If Not strName.EndsWith(CStr(dr("FileExtension")), StringComparison.OrdinalIgnoreCase) Then
                    strName &= CStr(dr("FileExtension"))
                End If
                arrList.Add(dr("EntryID") & ";" & strName & ";" & dr("AttachmentID") & ";" & dr("StoreId"))
            End If
        Next
        Return arrList
    End Function

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        grdAttachments.EndEdit()
        DialogResult = DialogResult.OK
    End Sub
End Class
