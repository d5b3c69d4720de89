' Handles three parts of the form: choosing an icon from a card grid, switching between a normal
' folder and a template-based one, and loading a CSV file into a DataTable. LoadIcon fills
' layoutIcon from ICONMASTER, and ChangeIcon copies the focused icon into PictIcon or PictIconCSV,
' depending on whether pnlFoder is visible. The radio groups rdoTemplate and rdoNormal behave as
' one choice. Each group's handler sets the other group, and template mode fills
' lkupFolderTemplate, whose selection fills the name, description, notes and icon fields. The code
' shares form-level state: flag, dtt, strSecID, blnIconChange and objDB. Most handlers log
' exceptions with WriteLog and show them only when show_error is True.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraLayout.Utils
Imports DVCommon

Partial Public Class frmNewfolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Change Icon "

    ''' <summary>
    ''' LoadIcon catches its own exceptions, so the panel still opens when loading fails, just with
    ''' an empty or stale grid. Reloading on every open picks up icons that were added since the
    ''' last open.
    ''' </summary>
    Private Sub HypChangeIcon_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HypChangeIcon.OpenLink
        Try
            LoadIcon()
            pnlIcon.Visible = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Binds the folder-type icons (ICONTYPE 'F') and sets layoutIcon up as multi-row 20x20 cards.
    ''' Columns are used by position: index 1 is shown as a picture, and 0 and 2 are hidden. This
    ''' depends on the column order SELECT * returns. A result with fewer than three columns makes
    ''' Columns.Item throw, which is caught and logged here.
    ''' </summary>
    Private Sub LoadIcon()
        Try
            Dim dsIcn As New DataSet
            ' No table name is given, so the result is read back through Tables(0).
            objDB.cmdDataset("SELECT * FROM ICONMASTER WHERE ICONTYPE='F'", dsIcn, Nothing)
            gdIcon.DataSource = dsIcn.Tables(0)
            layoutIcon.PopulateColumns(dsIcn.Tables(0))
            layoutIcon.TemplateCard.Padding = New Padding(1, 1, 1, 1)
            layoutIcon.OptionsView.ViewMode = LayoutViewMode.MultiRow
            ' ByteArray mode keeps each cell value as raw bytes, which ChangeIcon later copies
            ' into the picture edits unchanged.
            RepoPict.PictureStoreMode = PictureStoreMode.ByteArray
            RepoPict.SizeMode = PictureSizeMode.Squeeze
            RepoPict.BorderStyle = BorderStyles.Default
            RepoPict.ShowMenu = False
            layoutIconCard.Size = New Size(20, 20)
            layoutIcon.OptionsSelection.MultiSelect = False
            layoutIcon.Columns.Item(1).LayoutViewField.TextVisible = False
            layoutIcon.Columns.Item(1).LayoutViewField.AllowHotTrack = True
            layoutIcon.Columns.Item(1).LayoutViewField.Padding = New Padding(0)
            layoutIcon.Columns.Item(1).LayoutViewField.MinSize = New Size(20, 20)
            layoutIcon.Columns.Item(1).LayoutViewField.MaxSize = New Size(20, 20)
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns.Item(1).OptionsColumn.AllowSort = DefaultBoolean.False
            layoutIcon.Columns.Item(1).OptionsFilter.AllowFilter = True
            layoutIcon.Columns.Item(1).OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns.Item(1).OptionsColumn.AllowFocus = True
            layoutIcon.Columns.Item(1).ColumnEdit = RepoPict
            layoutIcon.Columns.Item(1).LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns.Item(0).Visible = False
            layoutIcon.Columns.Item(2).Visible = False
            layoutIcon.CardMinSize = New Size(20, 20)
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only users with the CUSTOMIZEFLAGS_ICONS right can open the icon editor, and everyone else
    ''' gets message A49. The dialog is modal, so LoadIcon runs after it closes and shows any icons
    ''' added or removed there.
    ''' </summary>
    Private Sub hypAddRemove_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) Then
                Dim frmIcon As New FrmIcon(MainModule.enumMode.Add)
                frmIcon.ShowDialog()
                frmIcon.Dispose()
                LoadIcon()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ChangeIcon hides the panel only when an icon is selected. Hiding it again here also closes
    ''' the panel when nothing was selected.
    ''' </summary>
    Private Sub cmdIconOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconOk.Click
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdIconClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub

    Private Sub pnlIcon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlIcon.LostFocus
        pnlIcon.Visible = False
    End Sub
    ''' <summary>
    ''' The target depends on which panel is showing: PictIcon when pnlFoder is visible, otherwise
    ''' PictIconCSV. EditValue gets the icon bytes and Tag gets the ICONID. blnIconChange is set
    ''' only when a row is selected; with no selection, nothing changes.
    ''' </summary>
    Private Sub ChangeIcon()
        Try
            If layoutIcon.SelectedRowsCount > 0 Then
                If pnlFoder.Visible = True Then
                    ' The store mode is set before the assignment so the byte array from the grid
                    ' is taken as picture data.
                    PictIcon.Properties.PictureStoreMode = PictureStoreMode.ByteArray
                    PictIcon.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                    PictIcon.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
                Else
                    PictIconCSV.Properties.PictureStoreMode = PictureStoreMode.ByteArray
                    PictIconCSV.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                    PictIconCSV.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
                End If
                pnlIcon.Visible = False
                blnIconChange = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Draws a 2-pixel blue frame 2 pixels outside the field of each selected card. For example,
    ''' bounds (10,10,20,20) give the rectangle (8,8,24,24).
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using pnSelected As New Pen(Color.Blue, 2)
                    e.Graphics.DrawRectangle(pnSelected, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            ChangeIcon()
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region
#Region "Template"
    ''' <summary>
    ''' Returns False when FOLDERTEMPLATEMASTER has no rows, after switching rdoNormal back to the
    ''' normal option. Otherwise it binds the lookup, with TEMPLATEID as the value and TEMPLATENAME
    ''' as the display, clears the selection and opens the popup so the user picks at once. Callers
    ''' treat False as "use a normal folder".
    ''' </summary>
    Private Function FillFolderTemplatelookup() As Boolean
        Try

            Dim dsTemp As New DataSet
            ' The table is named FOLDERTEMPLATE, so Tables(0) and Tables("FOLDERTEMPLATE") refer
            ' to the same table here.
            objDB.cmdDataset("SELECT TEMPLATEID,TEMPLATENAME ,TEMPDESCRIPTION  FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME", dsTemp, "FOLDERTEMPLATE")
            If dsTemp.Tables(0).Rows.Count = 0 Then
                rdoNormal.SelectedIndex = 0
                Return False
            End If
            lkupFolderTemplate.Properties.Columns.Clear()
            lkupFolderTemplate.Properties.DataSource = dsTemp.Tables("FOLDERTEMPLATE")
            lkupFolderTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsTemp.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsTemp.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString))
            lkupFolderTemplate.Properties.Columns.Add(New LookUpColumnInfo(dsTemp.Tables("FOLDERTEMPLATE").Columns("TEMPDESCRIPTION").ToString))
            lkupFolderTemplate.Properties.DisplayMember = dsTemp.Tables("FOLDERTEMPLATE").Columns("TEMPLATENAME").ToString
            lkupFolderTemplate.Properties.ValueMember = dsTemp.Tables("FOLDERTEMPLATE").Columns("TEMPLATEID").ToString
            lkupFolderTemplate.Properties.Columns(0).Caption = "TEMPLATEID"
            lkupFolderTemplate.Properties.Columns(1).Caption = My.Resources.clsGrid_Cap_FName
            lkupFolderTemplate.Properties.Columns(2).Caption = My.Resources.clsGrid_Cap_FDesc
            lkupFolderTemplate.Properties.Columns(0).Visible = False
            ' An empty string marks "no template chosen", and the Closed, EditValueChanged and
            ' EnabledChanged handlers test for it.
            lkupFolderTemplate.EditValue = ""
            lkupFolderTemplate.SendToBack()
            lkupFolderTemplate.Visible = True
            lkupFolderTemplate.ShowPopup()
            lkupFolderTemplate.Focus()
            Return True
        Catch ex As Exception
            ' A failure here is logged. Callers only see False and fall back to a normal
            ' folder.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Closing the popup without a choice switches back to normal mode.
    ''' rdoNormal_SelectedIndexChanged then clears rdoTemplate and hides the lookup.
    ''' </summary>
    Private Sub lkupFolderTemplate_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupFolderTemplate.Closed
        If lkupFolderTemplate.EditValue = "" Then
            rdoNormal.SelectedIndex = 0
        End If
    End Sub


    ''' <summary>
    ''' The template id is stored in txtName.Tag. The description, notes and icon come from the
    ''' template's root structure row, the one whose FOLDERHEADER is NULL. Resetting EditValue to an
    ''' empty string also raises this handler, and then only the label and Tag are updated.
    ''' </summary>
    Private Sub lkupFolderTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupFolderTemplate.EditValueChanged
        Try
            txtName.Focus()
            lblTemplateName.Text = "(" & lkupFolderTemplate.Text & ")"
            lblTemplateName.ToolTip = "(" & lkupFolderTemplate.Text & ")"
            txtName.Tag = lkupFolderTemplate.EditValue
            If lkupFolderTemplate.EditValue <> "" Then
                Dim dsFolderTem As New DataSet
                ' Apostrophes are doubled so the id stays inside its SQL literal. Rows(0) expects
                ' a root row. If there is none, the IndexOutOfRange error is caught and logged,
                ' and the text fields keep their previous values.
                objDB.cmdDataset("SELECT * FROM FOLDERTEMPLATESTRUCTURE WHERE FTID ='" & Convert.ToString(lkupFolderTemplate.EditValue).Replace("'", "''") & "' AND FOLDERHEADER IS NULL ", dsFolderTem, "FOLDERTEMPLATE")
                txtDesc.Text = dsFolderTem.Tables("FOLDERTEMPLATE").Rows(0).Item("FOLDERDESC").ToString
                txtNotes.Text = dsFolderTem.Tables("FOLDERTEMPLATE").Rows(0).Item("NOTES").ToString
                PictIcon.Tag = dsFolderTem.Tables("FOLDERTEMPLATE").Rows(0).Item("ACTUALICON")
                ' The image comes from the main form's image list, indexed by GetIconIDX on "AUM"
                ' plus ACTUALICON. When objMain is Nothing, only the Tag is set.
                If objMain IsNot Nothing Then PictIcon.Image = objMain.imglstmain.Images.Item(GetIconIDX("AUM" & dsFolderTem.Tables("FOLDERTEMPLATE").Rows(0).Item("ACTUALICON")))
                dsFolderTem.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Re-enabling the lookup while in template mode with a template chosen reloads the list. This
    ''' clears the current choice and reopens the popup.
    ''' </summary>
    Private Sub lkupFolderTemplate_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkupFolderTemplate.EnabledChanged
        Try
            If rdoTemplate.SelectedIndex = 0 AndAlso lkupFolderTemplate.EditValue <> "" Then
                FillFolderTemplatelookup()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Handles clicks on the template option, including clicks when it is already selected, where
    ''' SelectedIndexChanged does not fire, so the lookup can be reopened.
    ''' </summary>
    Private Sub rdoTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTemplate.Click
        Try
            If rdoTemplate.SelectedIndex = 0 Then
                'init lookup values 
                If FillFolderTemplatelookup() = False Then
                    rdoNormal.SelectedIndex = 0
                    Return
                End If

                lkupFolderTemplate.Visible = True

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    Private Sub rdoTemplate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoTemplate.SelectedIndexChanged
        Try
            If rdoTemplate.SelectedIndex = 0 Then
                ' Setting rdoNormal to -1 first means that a failed fill's reset to 0 is a real
                ' change. That change raises rdoNormal_SelectedIndexChanged, which sets
                ' rdoTemplate back to -1. Meanwhile rdoNormal's else branch sets rdoTemplate to 0,
                ' which it already is, so no loop follows.
                rdoNormal.SelectedIndex = -1
                If FillFolderTemplatelookup() = False Then
                    rdoNormal.SelectedIndex = 0
                    Return
                End If
                EnableField(True)
                lblTemplateName.Text = ""
                lblTemplateName.Visible = True
            Else
                ' Any other index, including -1 set by rdoNormal's handler, means normal mode.
                ' rdoNormal is set to 0, and if it is already 0 no further event is raised.
                rdoNormal.SelectedIndex = 0
                lblTemplateName.Visible = False
                lkupFolderTemplate.Visible = False
                EnableField(True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' This mirrors rdoTemplate's handler. In the else branch, moving rdoTemplate to 0 raises its
    ''' handler when the value changes, and that handler fills and opens the template lookup.
    ''' </summary>
    Private Sub rdoNormal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoNormal.SelectedIndexChanged
        Try
            If rdoNormal.SelectedIndex = 0 Then
                rdoTemplate.SelectedIndex = -1
                EnableField(True)
                lblTemplateName.Visible = False
                lkupFolderTemplate.Visible = False
            Else
                rdoTemplate.SelectedIndex = 0
                lblTemplateName.Text = ""
                lblTemplateName.Visible = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' blnField controls only pnlProperties. The section controls are disabled whenever blnSection
    ''' is False and are not enabled again here.
    ''' </summary>
    Private Sub EnableField(ByVal blnField As Boolean)
        Try
            If blnSection = False Then
                lkupSection.Enabled = False
                lkupSectionCSV.Enabled = False
                lblSection.Enabled = False
            End If

            pnlProperties.Enabled = blnField
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' strSecID keeps the section that is currently chosen in lkupSection.
    ''' </summary>
    Private Sub lkupSection_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupSection.EditValueChanged
        Try
            strSecID = lkupSection.EditValue
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "ProfessProfile"
    ''' <summary>
    ''' Passes the audit text raised by PropProf for folder e.fid to AddEvent, recorded as a
    ''' ProfileChanged event with Access.
    ''' </summary>
    Private Sub PropProf_AuditTrailProfileProperty(ByVal e As ProfileProperty.ProfileProperty.Audit_Event_Args) Handles PropProf.AuditTrailProfileProperty

        Try

            AddEvent(e.fid, AuditEvent.ProfileChanged, e.AuditLog, AuditAccess.Access, 2)


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Sends the property column values that PropProf raises for folder fid to save_propval_column.
    ''' </summary>
    Private Sub PropProf_SavePropertyColumns(ByVal fid As String, ByVal dt As DataTable) Handles PropProf.SavePropertyColumns
        Try
            save_propval_column(fid, dt)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "ImportCSV"

    ''' <summary>
    ''' The first record becomes the column names, which are also loaded into cmbColumnName, and
    ''' every later record becomes a row. On an unexpected error it returns whatever rows were read,
    ''' or Nothing if none were.
    ''' </summary>
    Function importCSVtoDT(ByVal mFile As String) As DataTable
        Dim dt As New System.Data.DataTable
        Try
            Dim count As Integer
            ' Items are removed from the end backwards, so the remaining indexes stay valid during
            ' the loop.
            For index As Integer = cmbColumnName.Properties.Items.Count - 1 To 0 Step -1
                cmbColumnName.Properties.Items.Remove(cmbColumnName.Properties.Items(index))
            Next


            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(mFile)
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                Do Until MyReader.EndOfData
                    Try
                        Dim currentRow As String() = MyReader.ReadFields()

                        ' flag is 0 until the header row has been read. It is set back to 0
                        ' after the read loop finishes or fails, so it must be 0 when this method is
                        ' entered for the first line to be used as column names.
                        If flag = 0 Then
                            For intCount As Integer = 0 To currentRow.Count - 1

                                ' A blank header cell is named ColumnN. N starts at the cell's
                                ' index plus 1 and rises until no cell in the header has that
                                ' name. For example, with the header "a,,Column2" the second cell
                                ' first tries Column2, finds it taken, and becomes Column3.
                                If currentRow(intCount).ToString.Trim = "" Then
                                    count = intCount
                                    Do
                                        count = count + 1
                                    Loop While currentRow.Contains("Column" & count)
                                    currentRow(intCount) = "Column" & count
                                End If
                                dt.Columns.Add(currentRow(intCount).ToString)
                                cmbColumnName.Properties.Items.Add(currentRow(intCount).ToString)
                            Next
                            flag = 1
                        Else
                            ' Values fill the columns in order, and a shorter record leaves the
                            ' last columns empty. A record with more fields than headers throws
                            ' ArgumentException, which the inner catch does not handle, so the
                            ' import ends in the outer catch.
                            dt.Rows.Add(currentRow)
                        End If

                    Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                        ' The parser has already moved past the bad line, so the loop continues
                        ' with the next one.
                        MsgBox("Line " & ex.Message & "is not valid and will be skipped.")
                    End Try
                Loop
                ' flag is reset so the next import reads its own header.
                flag = 0
            End Using
            Return dt

        Catch ex As Exception
            flag = 0
            WriteLogServer(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
            If (dt.Rows.Count > 0) Then
                Return dt
            Else
                Return Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' The dialog filter can be bypassed by typing a file name, so the extension is checked again.
    ''' Only a .csv path is put in txtCSVFileName and parsed into dtt, and cancelling leaves dtt as
    ''' it was.
    ''' </summary>
    Private Sub btnBrowseCSV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseCSV.Click
        Try
            Dim fd As FileDialog = New OpenFileDialog

            fd.Filter = "CSV Files (*.csv)|*.csv"

            If fd.ShowDialog() = DialogResult.OK Then
                Dim extension = System.IO.Path.GetExtension(fd.FileName.ToString).ToLowerInvariant
                If Not extension = ".csv" Then
                    XtraMessageBox.Show(Message("EX4"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    txtCSVFileName.Text = fd.FileName.ToString()
                End If
                If extension = ".csv" Then
                    dtt = importCSVtoDT(txtCSVFileName.Text.Trim)
                End If


            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region
End Class
