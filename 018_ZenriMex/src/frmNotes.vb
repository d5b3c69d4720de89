Imports DevExpress.XtraEditors

''' <summary>
''' The notes of a document or folder (the notes panel's edit button): edited in a box and saved
''' on OK to CONTAINER or FOLDERSTRUCTURE, with a note-changed entry in the audit trail. Cancel
''' puts back the notes it opened with, so its caller, which reads txtNotes however the dialog
''' closed, keeps them. Read-only it only shows them.
''' </summary>
Public Class frmNotes
    Inherits XtraForm

    Friend WithEvents txtNotes As New MemoEdit
    Friend WithEvents cmdOK As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton
    Private ReadOnly strId As String
    Private strOpened As String

    ''' <summary>strFileFolderId: the document's or folder's id (or id path); its security id and owner give the right to change the notes.</summary>
    Public Sub New(ByVal strFileFolderId As String, ByVal strSecurityId As String, ByVal strOwnerId As String, ByVal blnReadOnly As Boolean)
        strId = IO.Path.GetFileName(CStr(strFileFolderId).Trim)
        Text = My.Resources.clsGrid_WFCap_DocNote
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        ShowInTaskbar = False
        ClientSize = New Size(460, 300)
        txtNotes.SetBounds(12, 12, 436, 240)
        txtNotes.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        txtNotes.Properties.ReadOnly = blnReadOnly OrElse Not FileFolderRight(strSecurityId, strOwnerId, MainModule.RIGHT.CREATEVERSION, Nothing, Nothing)
        cmdOK.Text = "OK"
        cmdOK.SetBounds(292, 264, 75, 24)
        cmdOK.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
        cmdOK.Visible = Not txtNotes.Properties.ReadOnly
        cmdCancel.Text = If(txtNotes.Properties.ReadOnly, "Close", "Cancel")
        cmdCancel.SetBounds(373, 264, 75, 24)
        cmdCancel.Anchor = AnchorStyles.Right Or AnchorStyles.Bottom
        Controls.AddRange(New Control() {txtNotes, cmdOK, cmdCancel})
        AcceptButton = Nothing
        CancelButton = cmdCancel
    End Sub

    Private Sub frmNotes_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        strOpened = txtNotes.Text
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Try
            If strId.StartsWith("FD") Then
                objDB.cmdExecuteNonQuery("UPDATE FOLDERSTRUCTURE SET NOTES=@NOTES WHERE FOLDERID=@ID", New ArrayList From {"NOTES", "ID"}, New ArrayList From {txtNotes.Text, strId})
            Else
                objDB.cmdExecuteNonQuery("UPDATE CONTAINER SET NOTES=@NOTES WHERE FILEID=@ID", New ArrayList From {"NOTES", "ID"}, New ArrayList From {txtNotes.Text, strId})
            End If
            AddEvent(strId, AuditEvent.DocumentNoteChanged, "", AuditAccess.Access)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmNotes_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If DialogResult <> DialogResult.OK Then txtNotes.Text = strOpened
    End Sub
End Class
