' Sets up, lays out and tears down the search window, and keeps the main window in step with it.
' On load it adds or reuses a main-window tab tagged "<Search>", resets the main window's side
' panels and toolbar, fills the flag, owner and checkout lookups, and calls formSetting.
' formSetting uses the shared flags blnFreeSearch, blnedit and blnrefine to pick the free-text or
' advanced layout and which criteria controls are enabled. Closing re-enables the main window and
' copies the session's search strings into its recent-search list. Each handler catches its own
' exceptions, writes them to the log and shows them only when show_error is set.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DVCommon.ModMain
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports OpenVault.frmOpenvault
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents frmOV As OpenVault.frmOpenvault

#Region "Form"

    ''' <summary>
    ''' Re-enables the main window's search controls on dispose unless the form was opened from a
    ''' report.
    ''' </summary>
    Private Sub frmSearch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If blnFromReport = False Then MainModule.objMain.enable_disableonsearch(True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the Disposed handler, this re-enables the main window whatever blnFromReport holds.
    ''' </summary>
    Private Sub frmSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            MainModule.objMain.Enabled = True
            MainModule.objMain.enable_disableonsearch(True)
            ' Copies the first column of each row of dtfilesrch into the main window's
            ' recent-search items, skipping any text already listed so repeated searches add no
            ' duplicates.
            For Each dr As DataRow In MainModule.dtfilesrch.Rows
                If Not MainModule.objMain.repmruSearch.Items.Contains(dr(0).ToString()) Then MainModule.objMain.repmruSearch.Items.Add(dr(0).ToString())
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a date string in month/day/year order. If it holds a time, the part after the first
    ''' space is dropped: "03/15/2021 10:30:00" gives "03/15/2021", and index 2 of the "/" split
    ''' gives 2021. On a bad string the exception is logged and the function returns 0, because no
    ''' Return is reached.
    ''' </summary>
    Private Function getyear(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(New Char() {" "c})(0)
            End If
            Return str.Split(New Char() {"/"c})(2)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as getyear, but takes index 0, so "03/15/2021" gives 3.
    ''' </summary>
    Private Function getmonth(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(New Char() {" "c})(0)
            End If
            Return str.Split(New Char() {"/"c})(0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as getyear, but takes index 1, so "03/15/2021" gives 15.
    ''' </summary>
    Private Function getday(ByVal str As String) As Integer
        Try
            If str.Contains(":") Then
                str = str.Split(New Char() {" "c})(0)
            End If
            Return str.Split(New Char() {"/"c})(1)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Function

    Private Sub frmSearch_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Try
            ' Escape closes the form, which runs the FormClosing handler.
            If e.KeyCode = Keys.Escape Then

                Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try

    End Sub


#End Region


    '*********************************************************************************
    'Procedure : Form.Load
    'Purpose   : Set the initial settings for form


    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Reuses the selected tab if it is already the search tab. Otherwise it adds a page
            ' and treats the second-to-last page (index Count - 2) as the new one: with five pages
            ' that is index 3. That page is tagged, cleared, selected and named with its index, so
            ' AddTabPage must insert the page just before the last one.
            If (MainModule.objMain.tcmain.SelectedTabPage.Tag <> "<Search>") Then
                MainModule.objMain.AddTabPage()
                MainModule.objMain.tcmain.TabPages.Item(MainModule.objMain.tcmain.TabPages.Count - 2).Tag = "<Search>"
                MainModule.objMain.tcmain.TabPages.Item(MainModule.objMain.tcmain.TabPages.Count - 2).Controls.Clear()
                MainModule.objMain.tcmain.SelectedTabPageIndex = MainModule.objMain.tcmain.TabPages.Count - 2
                MainModule.objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                MainModule.objMain.tcmain.SelectedTabPage.Name = MainModule.objMain.tcmain.SelectedTabPageIndex
                MainModule.objMain.setTabPageImage()
            End If

            MainModule.objMain.tbtnSaveSearch.Enabled = False
            LoadApplicationIcon(Me)
            ' Registers the condition, criteria, profile, property and property-value editors with
            ' the grid so its columns can use them as in-place editors.
            gdProfilePropSearch.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repCondition, Me.repCriteria, Me.replkupProfile, Me.replkupProperty, Me.replkupPropVal})
            ' formSetting may set a smaller height, but the 574 floor applied below runs
            ' afterwards.
            formSetting()
            ' Places the form one third of the way down the free vertical space and centres it
            ' horizontally: a 1000-high work area and a 574-high form give Top = 142.
            Top = ((Screen.PrimaryScreen.WorkingArea.Height - Height) / 3)
            Left = ((Screen.PrimaryScreen.WorkingArea.Width - Width) / 2)
            MainModule.objMain.FillMruFilesearch(mruSearchText)
            If Me.Height < 574 Then
                Me.Height = 574
            End If
            GetOwner()
            ' Makes the main window's search box look like an empty placeholder in italic light
            ' grey and clears its value.
            MainModule.objMain.repbtnSearch.Appearance.Font = New Font("Verdana", 8.25!, System.Drawing.FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
            MainModule.objMain.repbtnSearch.Appearance.ForeColor = Color.LightGray
            MainModule.objMain.tbtnSearchMain.EditValue = ""
            ' Shows the vault root name when the second path element is empty, and the first path
            ' element otherwise.
            If (strSearchPath(1).ToString = "") Then
                Me.btnEdit.Text = openVaultMainNodeName
            Else
                Me.btnEdit.Text = strSearchPath(0).ToString
            End If
            ' A fresh search starts with Search disabled until a criterion is chosen. Editing or
            ' refining keeps the earlier criteria, so the button stays usable.
            If blnedit = False And blnrefine = False Then
                Me.cmdSearch.Enabled = False
            End If
            If cbkversionnote.Checked = False Then Me.rdoVersion.Enabled = False

            blnSaveSearch = False

            ' Clears the main window's bottom tabs, thumbnail and grid-click state, property
            ' panel, note editing and task button, so nothing from the earlier selection can be
            ' edited while searching.
            MainModule.objMain.ClearBottomTabs()
            MainModule.blnthumbnail = False
            MainModule.blnClickOnGrid = False
            MainModule.objMain.visibility_GnrlTb_Bottom()

            MainModule.objMain.ProfPropRightPanel.clear_PropGrid()
            MainModule.objMain.ProfPropRightPanel.clear_lkpProfile(MainModule.strUserId, MainModule.connectionString)
            MainModule.objMain.ProfPropRightPanel.AllowEdit = False
            MainModule.objMain.ProfPropRightPanel.Show_lkpProfile = False
            MainModule.objMain.cmdEditProfile.Image = My.Resources.editProfile
            MainModule.objMain.cmdEditProfile.ToolTip = My.Resources.Profile_Hint

            MainModule.objMain.DocNoteWindow.EnableEditButton = False
            MainModule.objMain.picNewTask.Enabled = False
            ' The flag combo is filled only while empty, so loading again adds no duplicates. Each
            ' item takes FLGNAME as its value and FLAGIMAGEID as its index into the main window's
            ' flag image list. Items.Item(itr) matches the row at itr only because the list
            ' started empty.
            If imgCmbFlag.Properties.Items.Count = 0 Then
                dsFlag = New DataSet
                dsFlag = MainModule.objDB.cmdDataset("SELECT FLGNAME,FLAGIMAGEID FROM FLAGMASTER ORDER BY FLGNAME")
                Me.imgCmbFlag.Properties.SmallImages = MainModule.objMain.ImgFlag
                For itr As Integer = 0 To dsFlag.Tables(0).Rows.Count - 1

                    imgCmbFlag.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", dsFlag.Tables(0).Rows(itr)("FLGNAME"), CInt(dsFlag.Tables(0).Rows(itr)("FLAGIMAGEID")))})
                    imgCmbFlag.Properties.Items.Item(itr).Description = dsFlag.Tables(0).Rows(itr).Item(0)
                Next
            End If
            ' Defaults the profile/property choice to its first option. The archive checkbox is
            ' shown only in the enterprise edition.
            Me.rdgProfileProp.SelectedIndex = 0
            chkArchive.Visible = blnEnterpriseEdition
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between its two layouts. The free-text panel is used when blnFreeSearch is
    ''' set, and the advanced panel otherwise. In each layout Enter is bound to that layout's search
    ''' button.
    ''' </summary>
    Friend Sub formSetting()
        Try
            If blnFreeSearch = True Then
                AcceptButton = btnFreeTextSearch

                pnlAdvSearch.Visible = False
                txtFreeTextSearch.Focus()
                ' Sizes the form to end 68 pixels below the advanced-search link, offset by the
                ' free-text panel's position.
                Me.Height = HlnkAdvSearch.Size.Height + HlnkAdvSearch.Location.Y + Me.pnlFreeTextSearch.Location.Y + 68

                pnlFreeTextSearch.Visible = True
                Padding = New System.Windows.Forms.Padding(10)

                ' When editing or refining a saved search, Save is shown and the link to the
                ' advanced layout is hidden.
                If blnedit = True Or blnrefine = True Then
                    Me.btnSimSave.Visible = True
                    HlnkAdvSearch.Visible = False
                Else
                    Me.btnSimSave.Visible = False
                    HlnkAdvSearch.Visible = True
                End If

            Else
                SetTableSearchProfile()
                pnlFreeTextSearch.Visible = False
                AcceptButton = Me.cmdSearch
                Me.mruSearchText.Focus()

                ' The 48-pixel margin is scaled by the main window's scale factor, so at a factor
                ' of 1.5 the form is the panel height plus 72.
                Me.Height = Me.pnlAdvSearch.Height + (48 * MainModule.objMain.scaleFactor)
                Padding = New System.Windows.Forms.Padding(5)

                Me.pnlAdvSearch.Visible = True
                ' When editing or refining, each criteria group's controls follow its checkbox, so
                ' the restored criteria show as they were saved.
                If blnedit = True Or blnrefine = True Then
                    If cbkversionnote.Checked = True Then Me.rdoVersion.Enabled = True Else Me.rdoVersion.Enabled = False
                    If cbkSize.Checked = True Then Me.cmbSize.Enabled = True : Me.spnSize.Enabled = True : Me.Label4.Enabled = True Else Me.cmbSize.Enabled = False : Me.spnSize.Enabled = False : Me.Label4.Enabled = False
                    If cbkflag.Checked = True Then Me.lblflag.Enabled = True : Me.imgCmbFlag.Enabled = True Else Me.lblflag.Enabled = False : Me.imgCmbFlag.Enabled = False

                    'additional
                    If cbkDate.Checked = True Then
                        cmdDateMode.Enabled = True
                        rdoDate.Enabled = True
                        rdoDays.Enabled = True
                        ' The date-range pickers are enabled only when rdoDate has index 0. The
                        ' days spinner is enabled only when rdoDays has index 0, so at most one
                        ' mode's inputs are active when cbkDate_CheckedChanged has set one index
                        ' to -1.
                        If (Me.rdoDate.SelectedIndex = 0) Then
                            lblFrom.Enabled = True
                            lblthru.Enabled = True
                            dtpFrom.Enabled = True
                            dtpThrough.Enabled = True
                        Else
                            lblFrom.Enabled = False
                            lblthru.Enabled = False
                            dtpFrom.Enabled = False
                            dtpThrough.Enabled = False
                        End If
                        If (Me.rdoDays.SelectedIndex = 0) Then
                            spnDays.Enabled = True
                            lbldays.Enabled = True
                        Else
                            spnDays.Enabled = False
                            lbldays.Enabled = False
                        End If
                    Else
                        cmdDateMode.Enabled = False
                        rdoDate.Enabled = False
                        rdoDays.Enabled = False
                        lblFrom.Enabled = False
                        lblthru.Enabled = False
                        dtpFrom.Enabled = False
                        dtpThrough.Enabled = False
                        spnDays.Enabled = False
                        lbldays.Enabled = False
                        lblDaysTitle.Enabled = False

                    End If
                    Me.btnAdvSave.Visible = True
                    ENABLE_DISABLE_EMPTYVALUE()
                Else
                    ' For a new search every optional criterion is disabled and both radio groups
                    ' are left with no selection (-1). The file-name criterion is checked as the
                    ' default, and strSearchQuery is cleared.
                    cmdDateMode.Enabled = False
                    rdoDate.Enabled = False
                    rdoDays.Enabled = False
                    dtpFrom.Enabled = False
                    dtpThrough.Enabled = False
                    spnDays.Enabled = False
                    lblDaysTitle.Enabled = False

                    lblthru.Enabled = False
                    lblFrom.Enabled = False
                    lbldays.Enabled = False
                    lblflag.Enabled = False
                    imgCmbFlag.Enabled = False
                    cmbSize.Enabled = False
                    Label4.Enabled = False
                    spnSize.Enabled = False
                    LabelControl2.Enabled = False
                    rdoDate.SelectedIndex = -1
                    rdoDays.SelectedIndex = -1
                    cbkFileName.Checked = True
                    strSearchQuery = ""

                    Me.btnAdvSave.Visible = False
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub GetProfile()
        Try
            ' Inserts a "-99" row at index 0 so the "any profile" entry comes first in the lookup.
            Dim ds As DataSet = MainModule.objDB.cmdDataset("SELECT PROFILEID,PROFILENAME FROM PROFILE ORDER BY PROFILENAME")
            Dim dr As DataRow = ds.Tables(0).NewRow
            dr("PROFILEID") = "-99"
            dr("PROFILENAME") = My.Resources.Search_Any
            ds.Tables(0).Rows.InsertAt(dr, 0)
            Me.replkupProfile.DataSource = ds.Tables(0)
            Me.replkupProfile.TextEditStyle = TextEditStyles.HideTextEditor
            Me.replkupProfile.DisplayMember = "PROFILENAME"
            Me.replkupProfile.ValueMember = "PROFILEID"
            Me.replkupProfile.PopulateColumns()
            Me.replkupProfile.Columns("PROFILENAME").Caption = My.Resources.Profile_Cap_Name
            Me.replkupProfile.Columns("PROFILEID").Caption = My.Resources.Profile_Cap_ID
            ' Hides the ID column, so the list shows only profile names with case-insensitive
            ' auto-filtering.
            Me.replkupProfile.Columns(ds.Tables(0).Columns("PROFILEID").ToString).Visible = False
            Me.replkupProfile.HotTrackItems = True
            Me.replkupProfile.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
            Me.replkupProfile.ImmediatePopup = False
            Me.replkupProfile.AutoHeight = False
            Me.replkupProfile.CaseSensitiveSearch = False
            Me.replkupProfile.NullText = ""
            Me.replkupProfile.ReadOnly = False
            Me.replkupProfile.ShowFooter = False
            Me.replkupProfile.ShowHeader = False
            Me.replkupProfile.SortColumnIndex = 0
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Public Sub GetOwner()
        Try
            ' Lists users whose DELFLAG is '1'. The copy is taken before any row is added, so the
            ' two tables are built separately.
            Dim ds As DataSet = MainModule.objDB.cmdDataset("SELECT USERNAME,USERID FROM USERMASTER WHERE DELFLAG='1' ORDER BY USERNAME")
            Dim dt As DataSet = ds.Copy
            ' The owner list gets one blank row at its end, but only when the query returned
            ' users.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim drCheck2 As DataRow = ds.Tables(0).NewRow
                drCheck2.Item(0) = ""
                drCheck2.Item(1) = ""
                ds.Tables(0).Rows.Add(drCheck2)
                ds.Tables(0).AcceptChanges()
            End If
            ' The checkout list gets an "all" entry with ID "000000" followed by a blank row,
            ' again only when users exist.
            If dt.Tables(0).Rows.Count > 0 Then
                Dim drCheck As DataRow = dt.Tables(0).NewRow
                drCheck.Item(0) = My.Resources.Search_CheckOut_All
                drCheck.Item(1) = "000000"
                dt.Tables(0).Rows.Add(drCheck)

                Dim drCheck2 As DataRow = dt.Tables(0).NewRow
                drCheck2.Item(0) = ""
                drCheck2.Item(1) = ""
                dt.Tables(0).Rows.Add(drCheck2)
                dt.Tables(0).AcceptChanges()
            End If
            ' Each lookup is bound only while it has no data source, so calling again adds no
            ' second set of columns. Column 0 is the shown user name and column 1 is the hidden
            ' user ID used as the value.
            If Me.lkupOwner.Properties.DataSource Is Nothing Then
                Me.lkupOwner.Properties.DataSource = ds.Tables(0)
                Me.lkupOwner.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(0).ToString))
                Me.lkupOwner.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(ds.Tables(0).Columns(1).ToString))
                Me.lkupOwner.Properties.DisplayMember = ds.Tables(0).Columns(0).ToString
                Me.lkupOwner.Properties.ValueMember = ds.Tables(0).Columns(1).ToString
                Me.lkupOwner.Properties.Columns(0).Caption = My.Resources.clsGrid_UserName
                Me.lkupOwner.Properties.Columns(1).Caption = "User ID"
                Me.lkupOwner.Properties.Columns(ds.Tables(0).Columns(1).ToString).Visible = False
                Me.lkupOwner.Properties.GetDataSourceRowByDisplayValue(Me.lkupOwner.EditValue)
            End If

            If Me.lkupCheckout.Properties.DataSource Is Nothing Then
                Me.lkupCheckout.Properties.DataSource = dt.Tables(0)
                Me.lkupCheckout.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Tables(0).Columns(0).ToString))
                Me.lkupCheckout.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Tables(0).Columns(1).ToString))
                Me.lkupCheckout.Properties.DisplayMember = dt.Tables(0).Columns(0).ToString
                Me.lkupCheckout.Properties.ValueMember = dt.Tables(0).Columns(1).ToString
                Me.lkupCheckout.Properties.Columns(0).Caption = My.Resources.clsGrid_UserName
                Me.lkupCheckout.Properties.Columns(1).Caption = "User ID"
                Me.lkupCheckout.Properties.Columns(dt.Tables(0).Columns(1).ToString).Visible = False
                Me.lkupCheckout.Properties.GetDataSourceRowByDisplayValue(Me.lkupCheckout.EditValue)
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

#Region "other version"



    Private Sub cbkDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbkDate.CheckedChanged
        Try
            ' Checking the box selects date-range mode and clears days mode. So the range pickers
            ' are enabled and the days branch below is skipped. It also shows the created-date
            ' mode text, sets both dates to now and enables Search.
            If cbkDate.Checked = True Then

                Me.cmdDateMode.Enabled = True
                Me.rdoDate.Enabled = True
                Me.rdoDays.Enabled = True
                rdoDate.SelectedIndex = 0
                rdoDays.SelectedIndex = -1
                If (Me.rdoDate.SelectedIndex = 0) Then
                    dtpFrom.Enabled = True
                    dtpThrough.Enabled = True
                    lblthru.Enabled = True
                    lblFrom.Enabled = True
                End If
                If (Me.rdoDays.SelectedIndex = 0) Then
                    spnDays.Enabled = True
                    lblDaysTitle.Enabled = True
                    lbldays.Enabled = True
                End If

                cmdDateMode.Text = My.Resources.Grid_Cap_CreatedDt
                dtpFrom.DateTime = System.DateTime.Now
                dtpThrough.DateTime = System.DateTime.Now

                cmdSearch.Enabled = True
            Else
                ' Unchecking clears the date condition and resets both pickers to Date.MinValue.
                strDateCond = ""
                cmdDateMode.Enabled = False
                Me.rdoDate.Enabled = False
                lbldays.Enabled = False
                Me.rdoDays.Enabled = False
                dtpFrom.Enabled = False
                dtpThrough.Enabled = False
                spnDays.Enabled = False
                lblDaysTitle.Enabled = False
                lblthru.Enabled = False
                lblFrom.Enabled = False
                cmdDateMode.Text = ""
                dtpFrom.DateTime = Date.MinValue
                dtpThrough.DateTime = Date.MinValue

                ' Search stays enabled only if another criterion is still set: text, size, flag,
                ' profile, checkout user or owner.
                If ((mruSearchText.Text.Trim <> "") Or _
                   (cbkSize.Checked) Or _
                   (cbkflag.Checked) Or _
                   (Me.chkProfileSearch.Checked = True) Or _
                   (Me.lkupCheckout.EditValue <> "") Or _
                   (Me.lkupOwner.EditValue <> "") _
                    ) Then
                    cmdSearch.Enabled = True
                Else
                    cmdSearch.Enabled = False
                End If
            End If
            ' Runs after the choice above, so its own decision on the Search button takes effect
            ' last.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If DVCommon.ModMain.show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

End Class
