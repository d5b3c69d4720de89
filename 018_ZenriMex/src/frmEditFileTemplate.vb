Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' Creates or edits a file template: a name, a description, who may change it, and the files new
''' documents are made from (FILETEMPLATEMASTER and FILETEMPLATEDETAILS). Opened from the template
''' manager and from the template chooser; after a save LastUpdatedID holds the template id.
''' </summary>
Public Class frmEditFileTemplate
    Inherits XtraForm

    Private ReadOnly blnEdit As Boolean
    Private strTemplateID As String
    Private ReadOnly dtFiles As New DataTable
    Friend WithEvents txtName As New TextEdit
    Friend WithEvents txtDesc As New TextEdit
    Friend WithEvents chkLock As New CheckEdit
    Friend WithEvents chkPublic As New CheckEdit
    Friend WithEvents gdFiles As New DevExpress.XtraGrid.GridControl
    Friend WithEvents gvFiles As New DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents cmdAddFile As New SimpleButton
    Friend WithEvents cmdRemoveFile As New SimpleButton
    Friend WithEvents cmdSave As New SimpleButton
    Friend WithEvents cmdCancel As New SimpleButton

    Public Sub New(ByVal blnEdit As Boolean, Optional ByVal strTemplateID As String = Nothing)
        Me.blnEdit = blnEdit
        Me.strTemplateID = strTemplateID
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Text = "File Template"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(520, 400)
        Dim lblName As New LabelControl With {.Text = "Name:"}
        lblName.SetBounds(10, 14, 90, 16)
        txtName.SetBounds(110, 10, 400, 20)
        txtName.Properties.MaxLength = 255
        Dim lblDesc As New LabelControl With {.Text = "Description:"}
        lblDesc.SetBounds(10, 40, 90, 16)
        txtDesc.SetBounds(110, 36, 400, 20)
        chkPublic.Text = "Available to all users"
        chkPublic.SetBounds(108, 62, 200, 19)
        chkLock.Text = "Only the owner and administrators may change it"
        chkLock.SetBounds(108, 84, 400, 19)
        gdFiles.MainView = gvFiles
        gvFiles.GridControl = gdFiles
        gdFiles.SetBounds(10, 110, 400, 250)
        cmdAddFile.Text = "&Add File..."
        cmdAddFile.SetBounds(420, 110, 90, 25)
        cmdRemoveFile.Text = "&Remove"
        cmdRemoveFile.SetBounds(420, 141, 90, 25)
        cmdSave.Text = "&Save"
        cmdSave.SetBounds(330, 368, 85, 25)
        cmdCancel.Text = "&Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(425, 368, 85, 25)
        Controls.AddRange(New Control() {lblName, txtName, lblDesc, txtDesc, chkPublic, chkLock, gdFiles, cmdAddFile, cmdRemoveFile, cmdSave, cmdCancel})
        AcceptButton = cmdSave
        CancelButton = cmdCancel
    End Sub

    Private Sub frmEditFileTemplate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadApplicationIcon(Me)
            Me.Text = strDVTitleClient & " - " & Me.Text
            If blnEdit Then
                Dim dt As DataTable = objDB.cmdDataTable("SELECT TEMPLATENAME, TEMPDESCRIPTION, ALLOWEDIT, VISIBILITY FROM FILETEMPLATEMASTER WHERE TEMPLATEID = @ID",
                    New ArrayList From {"ID"}, New ArrayList From {strTemplateID})
                If dt.Rows.Count > 0 Then
                    txtName.Text = dt.Rows(0)("TEMPLATENAME").ToString
                    txtDesc.Text = dt.Rows(0)("TEMPDESCRIPTION").ToString
                    chkLock.Checked = dt.Rows(0)("ALLOWEDIT").ToString = "T"
                    chkPublic.Checked = Not IsDBNull(dt.Rows(0)("VISIBILITY")) AndAlso CBool(dt.Rows(0)("VISIBILITY"))
                End If
                dtFiles.Merge(objDB.cmdDataTable("SELECT FILENAME, DESCRIPTION, FILECONTENT FROM FILETEMPLATEDETAILS WHERE TEMPLATEID = @ID",
                    New ArrayList From {"ID"}, New ArrayList From {strTemplateID}))
            End If
            If dtFiles.Columns.Count = 0 Then
                dtFiles.Columns.Add("FILENAME", GetType(String))
                dtFiles.Columns.Add("DESCRIPTION", GetType(String))
                dtFiles.Columns.Add("FILECONTENT", GetType(Byte()))
            End If
            gdFiles.DataSource = dtFiles
            gvFiles.PopulateColumns()
            gvFiles.Columns("FILECONTENT").Visible = False
            gvFiles.Columns("FILENAME").Caption = My.Resources.clsGrid_Cap_FName
            gvFiles.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvFiles.OptionsView.ShowGroupPanel = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdAddFile_Click(sender As Object, e As EventArgs) Handles cmdAddFile.Click
        Try
            Using dlg As New OpenFileDialog With {.Multiselect = True}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                For Each strFile As String In dlg.FileNames
                    dtFiles.Rows.Add(Path.GetFileName(strFile), "", File.ReadAllBytes(strFile))
                Next
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub cmdRemoveFile_Click(sender As Object, e As EventArgs) Handles cmdRemoveFile.Click
        If gvFiles.FocusedRowHandle >= 0 Then gvFiles.DeleteRow(gvFiles.FocusedRowHandle)
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim blnOwnTran As Boolean = False
        Try
            If txtName.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A260") & " name.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If
            If CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM FILETEMPLATEMASTER WHERE UPPER(TEMPLATENAME) = @NAME AND TEMPLATEID <> @ID",
                    New ArrayList From {"NAME", "ID"}, New ArrayList From {txtName.Text.Trim.ToUpper(Cl_En), If(strTemplateID, "")})) > 0 Then
                XtraMessageBox.Show(Me, txtName.Text.Trim & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If
            If dtFiles.Rows.Count = 0 Then
                XtraMessageBox.Show(Me, Message("A260") & " " & My.Resources.File.ToLower(Cl_En) & ".", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            blnOwnTran = Not objDB.blnTran
            If blnOwnTran Then objDB.BeginTran()
            Dim strLock As String = If(chkLock.Checked, "T", "F")
            If blnEdit Then
                objDB.cmdExecuteNonQuery("UPDATE FILETEMPLATEMASTER SET TEMPLATENAME = @NAME, TEMPDESCRIPTION = @DESC, ALLOWEDIT = @LOCK, VISIBILITY = @VIS WHERE TEMPLATEID = @ID",
                    New ArrayList From {"NAME", "DESC", "LOCK", "VIS", "ID"}, New ArrayList From {txtName.Text.Trim, txtDesc.Text.Trim, strLock, If(chkPublic.Checked, 1, 0), strTemplateID})
                objDB.cmdExecuteNonQuery("DELETE FROM FILETEMPLATEDETAILS WHERE TEMPLATEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strTemplateID})
            Else
                strTemplateID = GETMAXNO("FILETEMPLATEMASTER", "FT", 10)
                objDB.cmdExecuteNonQuery("INSERT INTO FILETEMPLATEMASTER (TEMPLATEID, TEMPLATENAME, TEMPDESCRIPTION, ALLOWEDIT, VISIBILITY, OWNERID) VALUES (@ID, @NAME, @DESC, @LOCK, @VIS, @OWNER)",
                    New ArrayList From {"ID", "NAME", "DESC", "LOCK", "VIS", "OWNER"}, New ArrayList From {strTemplateID, txtName.Text.Trim, txtDesc.Text.Trim, strLock, If(chkPublic.Checked, 1, 0), strUserId})
            End If
            For Each dr As DataRow In dtFiles.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                objDB.cmdExecuteNonQuery("INSERT INTO FILETEMPLATEDETAILS (TEMPLATEID, FILENAME, DESCRIPTION, FILECONTENT) VALUES (@ID, @FILENAME, @DESC, @CONTENT)",
                    New ArrayList From {"ID", "FILENAME", "DESC", "CONTENT"}, New ArrayList From {strTemplateID, dr("FILENAME"), dr("DESCRIPTION"), dr("FILECONTENT")})
            Next
            If blnOwnTran Then objDB.CommitTran()
            LastUpdatedID = strTemplateID
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            If blnOwnTran Then objDB.RollbackTran()
            WriteLog(ex.ToString)
            If show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
End Class
