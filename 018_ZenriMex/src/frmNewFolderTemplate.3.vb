' Supports the folder template form's icon picker, its profile grid and its property grid. The
' icon panel's card view outlines selected cards, and a double-click passes the focused card's
' icon to ChangeIcon, which either sets the folder icon or sets the general icon and writes it
' into the FOLDERTEMPLATE row. CreateProfileTable must run before ProfileData, because ProfileData
' fills dtProfile by column position and addresses grid columns by name. Profile choices come
' either from the radio group or from a chosen profile template, whose key is kept in
' pbxDeletePT.Tag. Most handlers set APPLYCHANGE on the focused tree node, but only when
' strFormMode is "Edit" and blnFillTemplate is False.
Imports DevExpress.Utils.Layout
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views

Imports DevExpress.XtraSpellChecker
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraGrid.Views.Grid, System.Threading
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Layout

Imports DevExpress.XtraNavBar


Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Draws a 2-pixel blue frame around each field value of a selected card, enlarged by 2 pixels
    ''' on every side; for example, bounds at (10,20) sized 50x30 give a frame at (8,18) sized
    ''' 54x34.
    ''' </summary>
    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal Sender As Object, ByVal e As RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            If layoutIcon.IsRowSelected(e.RowHandle) Then
                Using borderPen As New Pen(Color.Blue, 2)
                    e.Graphics.DrawRectangle(
                        borderPen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                End Using
            End If

        Catch ex As Exception
            ' Errors are always logged, and are shown to the user only when show_error is True;
            ' every handler in this class follows this pattern.
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub layoutIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles layoutIcon.DoubleClick
        Try
            ' The panel is hidden after the icon is applied, so a double-click both picks the icon
            ' and closes the picker.
            ChangeIcon(sender)
            pnlIcon.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless a card is selected, and the icon is applied only when iconType is "F";
    ''' the panel is hidden whenever a selection exists. Values are read from the focused row, not
    ''' from the selected rows.
    ''' </summary>
    Private Sub ChangeIcon(ByVal sender As Object)
        Try
            Dim DrFolderTemplate() As DataRow
            If layoutIcon.SelectedRowsCount > 0 Then
                If iconType = "F" Then
                    If blnRestriction Then
                        ' Restricted mode keeps the icon bytes in the folder picture edit and the
                        ' raw ICONID in its Tag, and leaves the dataset untouched.
                        PictIconFolder.Properties.PictureStoreMode = PictureStoreMode.ByteArray
                        PictIconFolder.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                        PictIconFolder.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")

                    Else

                        PictIconGen.Properties.PictureStoreMode = PictureStoreMode.ByteArray
                        PictIconGen.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
                        ' The general icon's Tag holds the position of "AUM" plus ICONID within
                        ' IconArrayMain, not the ID itself; for ICONID 7 the lookup key is "AUM7".
                        PictIconGen.Tag = IconArrayMain.IndexOf("AUM" & layoutIcon.GetFocusedRowCellValue("ICONID"))
                        ActualIcon = CInt(layoutIcon.GetFocusedRowCellValue("ICONID"))
                        ' Writes the choice back to the template row whose FOLTEMPLATEID equals
                        ' strFolderID: ICON gets the list position and ACTUALICON gets the ID. If
                        ' no row matches, only the picture edit changes.
                        DrFolderTemplate = dsFolderTemplate.Tables("FOLDERTEMPLATE").Select("FOLTEMPLATEID ='" & strFolderID & "'")
                        If DrFolderTemplate.Length <> 0 Then
                            DrFolderTemplate(0)("ICON") = PictIconGen.Tag
                            DrFolderTemplate(0)("ACTUALICON") = layoutIcon.GetFocusedRowCellValue("ICONID")
                        End If
                    End If
                    ' Flags the focused folder node as changed; this is skipped while
                    ' blnFillTemplate is True or the form is not in Edit mode.
                    If (strFormMode = "Edit" And blnFillTemplate = False) Then
                        If trvFolder.FocusedNode IsNot Nothing Then
                            trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
                        End If

                    End If
                End If
                pnlIcon.Visible = False

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub hypAddRemove_OpenLink(ByVal sender As Object, ByVal e As OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        Try


            ' Opening the icon manager requires the CUSTOMIZEFLAGS_ICONS right; without it,
            ' message A49 is shown instead.
            If Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) = True Then
                Dim frmobj As FrmIcon
                frmobj = New FrmIcon(2)
                ' FrmIcon is shown modally with argument 2 and is disposed before LoadIcon runs,
                ' so the icon list is reloaded only after the dialog closes.
                frmobj.ShowDialog()
                frmobj.Dispose()
                LoadIcon()
            Else
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closes the icon picker without changing the current icon.
    ''' </summary>
    Private Sub cmdIconClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Leaving the panel closes it, just as the close button does.
    ''' </summary>
    Private Sub pnlIcon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlIcon.LostFocus
        pnlIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Builds the profile grid's table and editors. Columns are added only while dtProfile has
    ''' none, so repeated calls do not duplicate them, but the editors and grid options are set
    ''' again on each call.
    ''' </summary>
    Private Sub CreateProfileTable()
        Try
            If dtProfile.Columns.Count = 0 Then
                ' Column order matters: ProfileData writes values by position, with 0 for ADD, 1
                ' for PROFILEID, 2 for PROFILENAME, 3 for DESCRIPTION and 4 for DEFAULT.
                Dim cols(5) As DataColumn
                cols(0) = New DataColumn("ADD", Type.GetType("System.String"))
                cols(1) = New DataColumn("PROFILEID", Type.GetType("System.String"))
                cols(2) = New DataColumn("PROFILENAME", Type.GetType("System.String"))
                cols(3) = New DataColumn("DESCRIPTION", Type.GetType("System.String"))
                cols(4) = New DataColumn("DEFAULT", Type.GetType("System.String"))
                dtProfile.Columns.AddRange(cols)
            End If
            gdProfile.DataSource = dtProfile
            ' Both check editors store the strings "1" and "0", and a null value is drawn as
            ' unchecked, so the string columns can hold the flags directly.
            rpiChkReq = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiChkReq.NullStyle = StyleIndeterminate.Unchecked
            rpiChkReq.ValueChecked = "1"
            rpiChkReq.ValueUnchecked = "0"
            rpiChkReq.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiChkReq)
            gvProfile.Columns("ADD").ColumnEdit = rpiChkReq
            gvProfile.Columns("DEFAULT").VisibleIndex = 4
            rpiDefault = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
            rpiDefault.NullStyle = StyleIndeterminate.Unchecked
            rpiDefault.CheckStyle = CheckStyles.Standard
            rpiDefault.ValueChecked = "1"
            rpiDefault.ValueUnchecked = "0"
            rpiDefault.ValueGrayed = DBNull.Value
            gdProfile.RepositoryItems.Add(rpiDefault)
            gvProfile.Columns("DEFAULT").ColumnEdit = rpiDefault
            ' A VisibleIndex of -1 hides PROFILEID, but the value stays available for matching in
            ' ProfileData.
            gvProfile.Columns("PROFILEID").VisibleIndex = -1
            gvProfile.Columns("ADD").Caption = My.Resources.Grid_Cap_Add
            gvProfile.Columns("PROFILENAME").Caption = My.Resources.Profile_Text
            gvProfile.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
            gvProfile.Columns("DEFAULT").Caption = My.Resources.Default_Text
            gvProfile.Columns("ADD").Width = 40
            gvProfile.Columns("PROFILENAME").Width = 100
            gvProfile.Columns("DESCRIPTION").Width = 200
            gvProfile.Columns("DEFAULT").Width = 55

            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowEdit = True
            gvProfile.Columns("ADD").OptionsColumn.AllowEdit = True
            gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
            gvProfile.Columns("ADD").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.Columns("DEFAULT").SortOrder = DevExpress.Data.ColumnSortOrder.None
            gvProfile.OptionsCustomization.AllowGroup = False


            gvProfile.OptionsView.ShowFilterPanel = False
            gvProfile.OptionsView.ShowGroupPanel = False
            gvProfile.OptionsMenu.EnableColumnMenu = False
            gvProfile.OptionsMenu.EnableFooterMenu = False
            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowFocus = False
            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROFILENAME").OptionsColumn.AllowMove = False
            gvProfile.Columns("DESCRIPTION").OptionsColumn.AllowEdit = False
            gvProfile.Columns("ADD").OptionsColumn.AllowMove = False
            gvProfile.Columns("DEFAULT").OptionsColumn.AllowMove = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reloads every profile from the PROFILE table into dtProfile, with only the General profile
    ''' preset to added and default. When blnProfileTemplet is True, all flags are cleared and the
    ''' template's rows then set them again.
    ''' </summary>
    Private Sub ProfileData(Optional ByVal blnProfileTemplet As Boolean = False, Optional ByVal strProfileTemplateID As String = Nothing)
        Try
            Dim ds As New DataSet
            Dim dr As DataRow
            dtProfile.Rows.Clear()
            ds = objDB.cmdDataset("SELECT PROFILEID,PROFILENAME,PROFILEDESC FROM PROFILE ")
            For ProfileCount As Integer = 0 To ds.Tables(0).Rows.Count - 1
                dr = dtProfile.NewRow
                ' If CreateProfileTable has not yet added columns, the sub leaves with an empty
                ' table. Because this check sits inside the loop, it applies only when the query
                ' returns rows; the Finally block still runs.
                If dtProfile.Columns.Count = 0 Then
                    Exit Sub
                End If
                If ds.Tables(0).Rows(ProfileCount)("PROFILENAME") = My.Resources.General_Profile Then
                    dr(0) = 1
                    dr(4) = 1
                Else
                    dr(0) = 0
                    dr(4) = 0
                End If
                dr(1) = ds.Tables(0).Rows(ProfileCount)("PROFILEID")
                dr(2) = ds.Tables(0).Rows(ProfileCount)("PROFILENAME")
                dr(3) = ds.Tables(0).Rows(ProfileCount)("PROFILEDESC")
                dtProfile.Rows.Add(dr)
            Next
            If blnProfileTemplet Then
                ' Resets ADD (column 0) and DEFAULT (column 4) on every grid row before the
                ' template's flags are applied.
                For itr As Integer = 0 To gvProfile.RowCount - 1
                    gvProfile.SetRowCellValue(itr, gvProfile.Columns(0), 0)
                    gvProfile.SetRowCellValue(itr, gvProfile.Columns(4), 0) 'DEFAULT
                Next
                Dim dtProfileTemplate As DataTable
                dtProfileTemplate = New DataTable
                ' Single quotes in the template ID are doubled so the ID stays inside the SQL
                ' string literal.
                dtProfileTemplate = objDB.cmdDataTable("SELECT * FROM PROFILETEMPLATE WHERE PROFTEMPID ='" & Replace(strProfileTemplateID, "'", "''") & "'")
                For ProfileTemplateCount As Integer = 0 To dtProfileTemplate.Rows.Count - 1
                    ' Rows are matched by PROFILEID, so grid order and sorting do not affect which
                    ' profile is marked. A matched profile is always added, and it is default only
                    ' when DEFAULTPROFILE is "1".
                    For ProfileCount As Integer = 0 To gvProfile.RowCount - 1
                        If gvProfile.GetRowCellValue(ProfileCount, gvProfile.Columns("PROFILEID")) = dtProfileTemplate.Rows(ProfileTemplateCount)("PROFILEID") Then

                            gvProfile.SetRowCellValue(ProfileCount, gvProfile.Columns("ADD"), 1)
                            If dtProfileTemplate.Rows(ProfileTemplateCount)("DEFAULTPROFILE") = "1" Then
                                gvProfile.SetRowCellValue(ProfileCount, gvProfile.Columns("DEFAULT"), 1)
                            Else
                                gvProfile.SetRowCellValue(ProfileCount, gvProfile.Columns("DEFAULT"), 0)
                            End If

                        End If


                    Next

                Next
                dtProfileTemplate.Dispose()
            End If

            ' Sorting is applied through the table's default view after loading. Because the
            ' marking above matches by ID, it works whatever the current sort is.
            dtProfile.DefaultView.Sort = "PROFILENAME"

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            ' Runs on both success and failure, releasing the command object used by the two
            ' queries.
            objDB.sqlcmd.Dispose()
        End Try
    End Sub

    Private Sub rdoProfileOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoProfileOption.SelectedIndexChanged
        Try

            ' The first selection change after blnShowLookUp becomes False is ignored; that change
            ' only turns the flag back on.
            If blnShowLookUp <> True Then
                blnShowLookUp = True
                Exit Sub
            End If

            ' Index 0 disables the grid, index 1 enables it and reloads with the General profile
            ' preselected, and index 2 opens the profile template list.
            If rdoProfileOption.SelectedIndex = 0 Then
                'NoProfile
                gdProfile.Enabled = False
                rdoProfileOption.BringToFront()
            ElseIf rdoProfileOption.SelectedIndex = 1 Then
                'GeneralProfile
                gdProfile.Enabled = True

                rdoProfileOption.BringToFront()
                ProfileData()
            ElseIf rdoProfileOption.SelectedIndex = 2 Then
                'ProfileTemplates
                ShowTemplateList("Profile")
            End If
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If trvFolder.FocusedNode IsNot Nothing Then
                    trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the profile area in step with the chosen template and is called from
    ''' lkupProfieTemplate_Closed. Empty text clears the template key, shows the radio group again
    ''' and selects "no profile"; any other text loads the template's profiles into a read-only
    ''' grid.
    ''' </summary>
    Private Sub pbxDeletePT_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If pbxDeletePT.Text = "" Then
                pbxDeletePT.Tag = Nothing
                lblPTTitle.Visible = False
                pbxDeletePT.Visible = False
                pbxDeletePT.Visible = False
                rdoProfileOption.Visible = True
                ' Setting the index can raise rdoProfileOption_SelectedIndexChanged, which
                ' disables the grid for index 0.
                rdoProfileOption.SelectedIndex = 0
            Else
                lkupProfieTemplate.Visible = False
                rdoProfileOption.Visible = False
                lblPTTitle.Visible = True
                gdProfile.Enabled = False
                pbxDeletePT.Visible = True
                ' The template key is read from Tag, which lkupProfieTemplate_EditValueChanged
                ' sets, so the grid reflects the last value picked in the lookup.
                ProfileData(True, pbxDeletePT.Tag)
                FillProfileLookup()
                pbxDeletePT.ToolTip = pbxDeletePT.Text.ToString
            End If
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If trvFolder.FocusedNode IsNot Nothing Then
                    trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProfieTemplate_Closed(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles lkupProfieTemplate.Closed
        Try
            lkupProfieTemplate.Visible = False
            ' Reuses the text-change logic so the panel is refreshed once the lookup closes, even
            ' when the handler is not raised by a text change.
            pbxDeletePT_TextChanged(sender, e)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupProfieTemplate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkupProfieTemplate.EditValueChanged
        Try
            ' Tag is set before Text because pbxDeletePT_TextChanged reads the template key from
            ' Tag.
            pbxDeletePT.Tag = lkupProfieTemplate.EditValue
            pbxDeletePT.Text = lkupProfieTemplate.Text
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If trvFolder.FocusedNode IsNot Nothing Then
                    trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub


#Region "Property Grid Event"
    ''' <summary>
    ''' When blnhandle is set, the DEFAULTVALUE of row inthandle is cut to the text before its first
    ''' space; for example, "10 kg" becomes "10". After that, every change is checked with
    ''' CheckPropertyValue.
    ''' </summary>
    Private Sub gvProperty_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProperty.CellValueChanged
        Try
            If blnhandle Then
                If (System.DBNull.Value).Equals(gvProperty.GetRowCellValue(CInt(inthandle), "DEFAULTVALUE")) = False Then
                    Dim nullCheck As String = CStr(gvProperty.GetRowCellValue(CInt(inthandle), "DEFAULTVALUE"))
                    If Not nullCheck = Nothing Then
                        Dim s As String() = New String(2) {}
                        s = nullCheck.Split(New Char() {" "c})
                        ' The flag is cleared before SetRowCellValue because that call raises this
                        ' handler again; clearing it first stops the trim from repeating. The
                        ' later resets make the trim happen only once, even when nothing is
                        ' trimmed.
                        blnhandle = False
                        gvProperty.SetRowCellValue(CInt(inthandle), "DEFAULTVALUE", s(0).ToString())
                    End If
                    blnhandle = False
                End If
                blnhandle = False
            End If
            ' When CheckPropertyValue returns True for the new value, the cell is blanked and
            ' message A11 is shown with 150 filled into its placeholder.
            If CheckPropertyValue(gvProperty.GetRowCellValue(e.RowHandle, "DEFAULTVALUE").ToString) = True Then
                gvProperty.SetRowCellValue(e.RowHandle, "DEFAULTVALUE", "")
                XtraMessageBox.Show(String.Format(Message("A11"), 150), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            If (strFormMode = "Edit" And blnFillTemplate = False) Then
                If trvFolder.FocusedNode IsNot Nothing Then
                    trvFolder.FocusedNode.SetValue("APPLYCHANGE", True)
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Changes only the displayed text, not the stored values. Data is read by list-source row
    ''' index, so the right row is used whatever the grid's sort or filter.
    ''' </summary>
    Private Sub gvProperty_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProperty.CustomColumnDisplayText
        Try
            If e.Column Is gvProperty.Columns.ColumnByFieldName("DEFAULTVALUE") Then
                ' Column 4 of the same data row holds the property type; only "DATE" rows are
                ' reformatted.
                Dim str As String = gvProperty.GetListSourceRowCellValue(e.ListSourceRowIndex, gvProperty.Columns.Item(4))

                Dim DefaultdateValue As DateTime = New DateTime()
                If str = "DATE" Then
                    ' DBNull or blank dates leave the default text unchanged; other values are
                    ' parsed with CDate and shown as a short date.
                    If (Not IsDBNull(gvProperty.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column))) AndAlso gvProperty.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column).trim <> "" Then
                        DefaultdateValue = CDate(gvProperty.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column))
                    Else
                        Exit Sub
                    End If
                    e.DisplayText = DefaultdateValue.ToShortDateString

                End If
            End If

            ' Shows "Yes" only for the stored value "1"; null, "0" or any other value shows "No".
            If e.Column Is gvProperty.Columns.ColumnByFieldName("REQUIREDFIELD") Then
                Dim str As String = Convert.ToString(gvProperty.GetListSourceRowCellValue(e.ListSourceRowIndex, gvProperty.Columns.ColumnByFieldName("REQUIREDFIELD")))
                If str = "1" Then
                    e.DisplayText = "Yes"
                Else
                    e.DisplayText = "No"
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region




End Class
