' Hosts a file-template list control and answers its add, edit, delete and open events. The
' constructor restores the saved window size and hands the control a connection string, user id,
' icon and manage flag. Add and edit show an editor dialog modally, dispose it, then refill the
' list; delete checks rights with CanEdit, asks for confirmation, runs a stored procedure and
' refills. Opening a template writes its stored bytes to a unique file under a per-user temp
' folder, puts that path in tempPath and sets DialogResult to Yes. The window size is saved on
' closing unless the form is maximized.
Imports System.IO
Imports DevExpress.XtraEditors

Public Class frmChooseFileTemplate
    Dim blnManageOpt As Boolean
    ''' <summary>
    ''' Set only by the open-document handler; a caller reads it once this form's DialogResult is
    ''' Yes.
    ''' </summary>
    Public tempPath As String
    Public Sub New(blnManageTemplate As Boolean)
        InitializeComponent()
        LoadApplicationIcon(Me)
        If blnManageTemplate = True Then
            Text = "Manage Templates"
        Else
            Text = "Choose Template"
        End If
        ' Until a size is saved (on closing) the designer's size stands for it.
        Dim WhName As String = objUserDefaults.GetTagCodeValue(strUserId, MelranexBL.MelranexUserSettings.UserSettings.UserProperty.FileTemplate_WH, Me.Width & "," & Me.Height)
        ' Relies on the "width,height" format that FormClosing writes, e.g. "800,600" gives w 800
        ' and h 600.
        Dim w As Integer = WhName.Split(",")(0)
        Dim h As Integer = WhName.Split(",")(1)
        Me.Size = New Size(w, h)

        ' The control uses this connection string and user id to load its template list.
        Dim strConString As String = DVCommon.ModMain.GetSQLConnectionStringBuilder(strDBServerName, "DVSBSA", DecryptString(dbPwd), dbName, "True", "True",,, "True")
        FileTemplatesCtrl1.ConString = strConString
        FileTemplatesCtrl1.StrUserID = strUserId
        FileTemplatesCtrl1.AppIcon = Me.Icon
        FileTemplatesCtrl1.ManageTemplate = blnManageTemplate

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub FileTemplatesCtrl1_AddButtonClicked(sender As Object, e As EventArgs) Handles FileTemplatesCtrl1.AddButtonClicked
        Try
            ' The editor is disposed once ShowDialog returns, then the list is reloaded so a newly
            ' saved template shows.
            Dim frm_editFileTemplate As New frmEditFileTemplate(False)
            frm_editFileTemplate.ShowDialog()
            frm_editFileTemplate.Dispose()
            FileTemplatesCtrl1.FillFileTemplate()
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub FileTemplatesCtrl1_EditButtonClicked(e As FileTemplatesCtrl.FileTemplatesCtrl.TemplateIdArg) Handles FileTemplatesCtrl1.EditButtonClicked
        Try
            ' Templates flagged visible need the SetTemplate right before editing; the others open
            ' directly in the same editor.
            If e.Visibility Then
                If Not Applicationright(APPRIGHT.SetTemplate) Then
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If
                Dim frm_editFileTemplate As New frmEditFileTemplate(True, e.TemplateId)
                frm_editFileTemplate.ShowDialog()
                frm_editFileTemplate.Dispose()
                FileTemplatesCtrl1.FillFileTemplate()
            Else
                Dim frm_editFileTemplate As New frmEditFileTemplate(True, e.TemplateId)
                frm_editFileTemplate.ShowDialog()
                frm_editFileTemplate.Dispose()
                FileTemplatesCtrl1.FillFileTemplate()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub FileTemplatesCtrl1_DeleteButtonClicked(e As FileTemplatesCtrl.FileTemplatesCtrl.DeleteArg) Handles FileTemplatesCtrl1.DeleteButtonClicked
        Try
            ' CanEdit shows its own warning when it refuses, so nothing more is shown here.
            If CanEdit(e.AllowedIt, e.OwnerId, e.Visibility.ToString()) Then

                If XtraMessageBox.Show(Message("A14") & " " & My.Resources.File_Template & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' These parameter lists are shared, so they are rebuilt and then cleared;
                    ' names and values pair by index.
                    arrParam = New ArrayList
                    arrValue = New ArrayList
                    arrParam.Add("TEMPLATEOBJID")
                    arrValue.Add(e.TemplateId)
                    objDB.storeProcedureNonQuery("DELETEFILETEMPLATE", arrParam, arrValue)
                    arrParam.Clear()
                    arrValue.Clear()
                    FileTemplatesCtrl1.FillFileTemplate()

                    XtraMessageBox.Show(My.Resources.File & " " & Message("A222"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    Private Sub FileTemplatesCtrl1_OpenDocumentClicked(e As FileTemplatesCtrl.FileTemplatesCtrl.TemplateIdArg) Handles FileTemplatesCtrl1.OpenDocumentClicked
        Try
            ' Single quotes are doubled so the id can sit inside the SQL string literal.
            Dim dtTemplate As DataTable = objDB.cmdDataTable("SELECT * FROM FILETEMPLATEDETAILS WHERE TEMPLATEID = '" & Replace(e.TemplateId, "'", "''") & "'")
            If dtTemplate.Rows.Count > 0 Then
                Dim dProp As DataRow = dtTemplate.Rows(0)
                Dim TemplateName As String = dProp("FILENAME").ToString()
                Dim buffer = DirectCast(dProp("FILECONTENT"), Byte())
                ' The folder comes from the user's setting, defaulting to the system temp path,
                ' and "Melranex\" is joined by plain concatenation, so the root needs a trailing
                ' separator.
                tempPath = Path.Combine(objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Temp_folder_path, Path.GetTempPath()).ToString() & "Melranex\", TemplateName)

                Dim i As Integer = 1
                ' Existing files are never overwritten: if Report.docx exists, Report_1.docx is
                ' tried, then Report_2.docx, until a free name is found.
                While File.Exists(tempPath)
                    tempPath = objUserDefaults.GetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.Temp_folder_path, Path.GetTempPath()).ToString() & "Melranex\" & Path.GetFileNameWithoutExtension(TemplateName) & "_" & i & Path.GetExtension(TemplateName)
                    i = i + 1
                End While


                ' The folder is created the first time a template is opened.
                If Not Directory.Exists(Path.GetDirectoryName(tempPath).ToString()) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(tempPath).ToString())
                End If
                File.WriteAllBytes(tempPath, buffer)
                ' When no row matches the id, nothing is written and DialogResult is left
                ' unchanged.
                Me.DialogResult = DialogResult.Yes
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub
    Private Sub frmChooseFileTemplate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A maximized size is not stored, so the next open restores a normal window size.
            If Me.WindowState <> System.Windows.Forms.FormWindowState.Maximized Then
                Dim strWH As String = Me.Size.Width.ToString() & "," & Me.Size.Height.ToString()
                objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.FileTemplate_WH, strWH)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' With AllowEdit "T", only an admin or the owner passes; otherwise a visible template needs
    ''' the SetTemplate right. Visibility arrives as "True" or "False" from Boolean.ToString and
    ''' CBool turns it back. After an exception the function ends without a Return, so it yields
    ''' False.
    ''' </summary>
    Private Function CanEdit(AllowEdit As String, OWNERID As String, Visibilty As String) As Boolean
        Try
            If AllowEdit = "T" Then
                ' The empty branch lets an admin or the owner fall through to Return True.
                If blnIsAdmin OrElse OWNERID = strUserId Then
                Else
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            Else
                If CBool(Visibilty) AndAlso Not Applicationright(APPRIGHT.SetTemplate) Then
                    XtraMessageBox.Show(Me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Function
End Class
