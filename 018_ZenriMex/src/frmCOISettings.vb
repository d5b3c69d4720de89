' Edits the COI report settings, which are kept as one JSON value in a server settings row. On
' load, the three lookup editors are filled from a shared index table before the saved settings
' are applied to the controls. A logo can be picked by clicking or dropped as a file, and both
' paths pass through ValidateLogo before the picture is replaced. Saving requires an organization
' name, serializes every field to JSON and writes it through a stored procedure. DialogResult is
' set to OK only after that write succeeds.
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class frmCOISettings

    ''' <summary>
    ''' Set to True while files are dragged over the drop zone and to False on drop or leave, and
    ''' each change is followed by Invalidate so the panel repaints.
    ''' </summary>
    Dim _isDragOver As Boolean = False
    Private Sub frmCOISettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cmdSave.Appearance.BackColor = DXSkinColors.FillColors.Primary
            ' FillIndex has to run first so the lookups already have a data source when
            ' GetReportSettings assigns their EditValue.
            FillIndex()
            GetReportSettings()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub FillIndex()
        Try
            Dim indprop As New MelranexBL.ProfileIndex.Profile
            Dim dt As New DataTable
            dt = indprop.GetAllIndexes()

            ' Puts a blank first row in the table so the user can choose no field. Selecting it
            ' saves an empty ID, which GetReportSettings turns back into Nothing.
            Dim row As DataRow = dt.NewRow
            row(0) = ""
            row(1) = ""
            dt.Rows.InsertAt(row, 0)
            ' All three lookups share this one DataTable. Each stores PROPERTYID as its value and
            ' shows only PROPERTYNAME, with the ID column hidden.
            lkpGroupIndex.Properties.DataSource = dt
            lkpGroupIndex.Properties.Columns.Clear()
            lkpGroupIndex.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYID"))
            lkpGroupIndex.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYNAME"))
            lkpGroupIndex.Properties.DisplayMember = "PROPERTYNAME"
            lkpGroupIndex.Properties.ValueMember = "PROPERTYID"
            lkpGroupIndex.Properties.Columns.Item("PROPERTYID").Visible = False
            lkpGroupIndex.Properties.ShowHeader = False
            lkpOptField1.Properties.DataSource = dt
            lkpOptField1.Properties.Columns.Clear()
            lkpOptField1.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYID"))
            lkpOptField1.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYNAME"))
            lkpOptField1.Properties.DisplayMember = "PROPERTYNAME"
            lkpOptField1.Properties.ValueMember = "PROPERTYID"
            lkpOptField1.Properties.Columns.Item("PROPERTYID").Visible = False
            lkpOptField1.Properties.ShowHeader = False
            lkpOptField2.Properties.DataSource = dt
            lkpOptField2.Properties.Columns.Clear()
            lkpOptField2.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYID"))
            lkpOptField2.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("PROPERTYNAME"))
            lkpOptField2.Properties.DisplayMember = "PROPERTYNAME"
            lkpOptField2.Properties.ValueMember = "PROPERTYID"
            lkpOptField2.Properties.Columns.Item("PROPERTYID").Visible = False
            lkpOptField2.Properties.ShowHeader = False
            indprop.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Handles both DragEnter and DragOver. Only file-drop data gets the Copy effect, and anything
    ''' else shows the no-drop cursor.
    ''' </summary>
    Private Sub panelDropZone_DragEnter(sender As Object, e As DragEventArgs) Handles panelDropZone.DragEnter, panelDropZone.DragOver
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
                _isDragOver = True
                panelDropZone.Invalidate()
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub panelDropZone_DragDrop(sender As Object, e As DragEventArgs) Handles panelDropZone.DragDrop
        Try
            _isDragOver = False
            panelDropZone.Invalidate()
            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
            ' Takes the drop only when it holds exactly one file, so the loop runs once. A drop of
            ' two or more files is silently ignored.
            If files IsNot Nothing AndAlso files.Length = 1 Then
                For Each file In files
                    ValidateLogo(file)
                Next
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub panelDropZone_DragLeave(sender As Object, e As EventArgs) Handles panelDropZone.DragLeave
        Try
            _isDragOver = False
            panelDropZone.Invalidate()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try

            ' The organization name is the only required field. Input made only of spaces counts
            ' as empty.
            If txtOrgName.Text.Trim = "" Then
                XtraMessageBox.Show("Please enter organization name.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtOrgName.Focus()
                Exit Sub
            End If

            SetReportSettings()
            ' Reached only if SetReportSettings did not throw. When the save fails, its rethrown
            ' exception is logged by the Catch below and the dialog stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub
    Private Sub SetReportSettings()
        Try
            Dim obj As New COIReportSettings()
            obj.OrgName = txtOrgName.Text.Trim()
            ' The lookup values may be Nothing or the blank row's empty ID. The display text is
            ' saved next to each ID, so the names can be read without looking them up again.
            obj.GroupID = lkpGroupIndex.EditValue
            obj.GroupName = lkpGroupIndex.Text
            obj.OptField1 = lkpOptField1.EditValue
            obj.OptField2 = lkpOptField2.EditValue
            obj.OptField1Name = lkpOptField1.Text
            obj.OptField2Name = lkpOptField2.Text
            obj.IncludePath = chkIncludePath.Checked
            ' The logo travels as a base64 string inside the same JSON value as the other
            ' settings.
            obj.Logo = ConvertImageToBase64(picLogo.Image)
            ' TagNames and TagValues are parallel lists, so each parameter name is matched to its
            ' value by position. TAGPARAM is passed as a database null.
            Dim strVal As String = ObjectToJson(Of COIReportSettings)(obj)
            Dim TagNames As New ArrayList()
            Dim TagValues As New ArrayList()
            TagNames.Add("TAGNAME")
            TagValues.Add("COIRPTSETTINGS")
            TagNames.Add("TAGVAL")
            TagValues.Add(strVal)
            TagNames.Add("TAGPARAM")
            TagValues.Add(DBNull.Value)

            objDB.storeProcedureNonQuery("UPDATESERVERSETTINGS", TagNames, TagValues)
            TagNames = Nothing
            TagValues = Nothing
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Throw
        End Try
    End Sub
    Private Sub GetReportSettings()
        Try
            ' Reads the single row tagged COIRPTSETTINGS. If reading or parsing fails, the
            ' exception is logged and the controls not yet assigned keep their defaults.
            Dim rstObj = JsonToObject(Of COIReportSettings)(objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='COIRPTSETTINGS'", False))
            txtOrgName.Text = rstObj.OrgName
            ' An empty saved ID becomes Nothing, which clears the lookup instead of selecting the
            ' blank row.
            If rstObj.GroupID = "" Then lkpGroupIndex.EditValue = Nothing Else lkpGroupIndex.EditValue = rstObj.GroupID
            If rstObj.OptField1 = "" Then lkpOptField1.EditValue = Nothing Else lkpOptField1.EditValue = rstObj.OptField1
            If rstObj.OptField2 = "" Then lkpOptField2.EditValue = Nothing Else lkpOptField2.EditValue = rstObj.OptField2
            chkIncludePath.Checked = rstObj.IncludePath
            picLogo.Image = ConvertBase64ToImage(rstObj.Logo)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking either the picture or the drop zone opens the same file picker, limited to PNG and
    ''' JPEG files.
    ''' </summary>
    Private Sub picLogo_Click(sender As Object, e As EventArgs) Handles picLogo.Click, panelDropZone.Click
        Try
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "Image Files|*.png;*.jpg;*.jpeg"

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                ValidateLogo(openFileDialog.FileName)
            End If
            openFileDialog.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Function ValidateLogo(fPath As String) As Boolean
        Try
            Dim fileInfo As New IO.FileInfo(fPath)
            ' The limit is 256000 bytes, which is 250 × 1024 and matches the 250 KB in the
            ' message.
            If fileInfo.Length > 256000 Then
                XtraMessageBox.Show("Logo size must not be greater than 250 KB.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Using tempImage As System.Drawing.Image = System.Drawing.Image.FromFile(fPath)
                ' Either dimension alone can reject the image. For example, 160 × 40 fails because
                ' its width is over 150, and 150 × 50 passes.
                If tempImage.Width > 150 OrElse tempImage.Height > 50 Then
                    XtraMessageBox.Show("Logo dimensions must not exceed 150 × 50 pixels.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                Dim oldImage As System.Drawing.Image = picLogo.Image
                ' The new image is built from an in-memory copy of the file's bytes rather than
                ' with FromFile, so the file is not locked once tempImage is disposed. The old
                ' image is disposed only after the swap, which frees its GDI+ resources.
                picLogo.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(fPath)))
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End Using
            Return True
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Return False
        End Try

    End Function

End Class
