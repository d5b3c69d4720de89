Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MelranexBL

''' <summary>
''' Running a search from the dialog: the search settings handed to the Search class, the search
''' itself with its wait window, and the handlers of the date, size, location and property value
''' fields.
''' </summary>
Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Shows the main window's search panels again when a long search is cut short.</summary>
    Private Delegate Sub DisplayPnl()

    ''' <summary>Group the results by modified date (set by the caller).</summary>
    Friend AllowDateGrouping As Boolean

    Private Sub ShowSearchPanel()
        objMain.pnlsearchBottom.Visible = True
        objMain.pnlSpiltSearchBottom.Visible = True
    End Sub

    ''' <summary>Hands the dialog's advanced search settings to the Search class.</summary>
    Private Sub SetSearchProps()
        objclssearch = New Search
        objclssearch.UserID = strUserId
        objclssearch.CONDFLG = rdoOption.SelectedIndex
        objclssearch.SFNAME = If(cbkFileName.Checked, "Y", "N")
        objclssearch.SDESC = If(cbkDescription.Checked, "Y", "N")
        objclssearch.SCONT = If(cbkInsideFile.Checked, "Y", "N")
        objclssearch.SVERSION = If(cbkversionnote.Checked, "Y", "N")
        objclssearch.SNOTE = If(ChkAnnotation.Checked, "Y", "N")
        objclssearch.SPATH = If(strSearchPath.Length > 1 AndAlso strSearchPath(1) <> "", strSearchPath(1), strSearchPath(0))
        objclssearch.SRCH_IN_CURNT_FOLDER = chkcrntfolder.Checked
        objclssearch.CHECKEDBY = If(CStr(lkupCheckout.EditValue) <> "", strCheckoutby, "")
        objclssearch.FROM_DT = ""
        objclssearch.THROUGH_DT = ""
        objclssearch.DAYS = -1
        objclssearch.FILEMODE = ""
        If cbkDate.Checked Then
            objclssearch.FILEMODE = CStr(cmdDateMode.EditValue)
            If rdoDate.SelectedIndex = 0 Then
                If dtpFrom.EditValue IsNot Nothing AndAlso dtpFrom.EditValue.ToString <> "" Then objclssearch.FROM_DT = CDate(dtpFrom.EditValue).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
                If dtpThrough.EditValue IsNot Nothing AndAlso dtpThrough.EditValue.ToString <> "" Then objclssearch.THROUGH_DT = CDate(dtpThrough.EditValue).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
            ElseIf rdoDays.SelectedIndex = 0 Then
                objclssearch.DAYS = CInt(spnDays.Value)
            End If
        End If
        objclssearch.SIZEMODE = If(cbkSize.Checked, CStr(cmbSize.EditValue), "")
        objclssearch.FSIZE = If(cbkSize.Checked, CStr(spnSize.Value), "")
        objclssearch.OWNERID = If(CStr(lkupOwner.EditValue) <> "", strOwnerID, "")
        objclssearch.SFOLDERFILE = cmbsearchfor.SelectedIndex
        objclssearch.Archived = chkArchive.Checked
        objclssearch.NamePathRequired = blnNamePathRequired
        objclssearch.ShowRetentionRecords = blnShowRetentionRecords
        objclssearch.VERSION = If(cbkversionnote.Checked AndAlso rdoVersion.SelectedIndex <> 0, 1, 0)
        objclssearch.FLAGNAME = If(cbkflag.Checked, strFlagName, "")
        objclssearch.SEARCHTEXT = mruSearchText.Text.Trim
        If cbkInsideFile.Checked Then strsearchText = objclssearch.SEARCHTEXT
        objclssearch.TYPEOFSEARCH = If(blnFromProfileSearch, "2", If(blnFromNewTabSearch, "3", "1"))
        objclssearch.PS_TEXTINFILE = If(PS_TEXTINFILE, "")
        objclssearch.PS_DOCID = If(PS_DOCID, "")
        objclssearch.PS_CRDTCRITERIA = If(PS_CRDTCRITERIA, "")
        objclssearch.PS_CRDTVALUE = If(PS_CRDTVALUE, "")
        objclssearch.PS_MDDTCRITERIA = If(PS_MDDTCRITERIA, "")
        objclssearch.PS_MDDTVALUE = If(PS_MDDTVALUE, "")
        If chkProfileSearch.Checked Then
            ' The condition rows: PROFILENAME and PROPERTYNAME hold the IDs ("-99" any).
            objclssearch.SPROFILE = "1"
            objclssearch.ProfileConditions = CType(gdProfilePropSearch.DataSource, DataTable)
            objclssearch.ProfileWithAbove = If(rdgProfileProp.SelectedIndex = 0, "And", "Or")
            objclssearch.ProfileAny = My.Resources.Search_Any
            objclssearch.ProfileEmpty = My.Resources.strEmpty
        Else
            objclssearch.SPROFILE = "0"
        End If
    End Sub

    ''' <summary>
    ''' Runs the search off the UI thread behind the wait window (whose Cancel stops it) and adds
    ''' the result to the grid.
    ''' </summary>
    Private Async Function SearchFromDB() As Task
        ShowPanel = AddressOf ShowSearchPanel
        objfrmSearchWaitForm = New frmSearchWaitForm(objclssearch)
        If Not blnFromReport Then objfrmSearchWaitForm.Show(objMain)
        Dim search As Search = objclssearch
        Dim ds As DataSet = Await Task.Run(Function() search.SetSearchQueryFromDB())
        If Not objfrmSearchWaitForm.IsDisposed Then objfrmSearchWaitForm.Close()
        ' The result count's Abort (Refine Search clicked while the rows are added) refines once this search has ended
        ' (this dialog closed), so that the refined search runs as a search of its own.
        Dim refine As EventHandler = Sub() AddHandler Disposed, Sub() objMain.BeginInvoke(New MethodInvoker(AddressOf objMain.cmdRefineSrch.PerformClick))
        AddHandler objMain.cmdRefineSrch.Click, refine
        SetGridSearch(ds)
        RemoveHandler objMain.cmdRefineSrch.Click, refine
        ' The search is over (as its wait window's Cancel also says): the search tab may be left
        ' and another search, a saved one too, started.
        blnSearchThread = True
    End Function

    ''' <summary>The free-text search: the words in names, content and index values.</summary>
    Private Sub SearchFromDBforFreeSearch()
        objclssearch = New Search
        objclssearch.UserID = strUserId
        ' any word, all words or the phrase, as the user's Search Options keep it (SAVESEARCH row of the user's ID)
        objclssearch.CONDFLG = CInt(Val(DbScalarOrNothing("SELECT CONDFLG FROM SAVESEARCH WHERE SSNO=@P0", strUserId) & ""))
        objclssearch.SFNAME = If(chkTextField.Checked, "Y", "N")
        objclssearch.SDESC = If(chkTextField.Checked, "Y", "N")
        objclssearch.SCONT = If(chkContent.Checked, "Y", "N")
        objclssearch.SPROFILE = If(chkProfile.Checked, "1", "0")
        objclssearch.ProfileText = chkProfile.Checked
        objclssearch.SPATH = "Melranex"
        objclssearch.SFOLDERFILE = 0
        objclssearch.DAYS = -1
        objclssearch.SEARCHTEXT = txtFreeTextSearch.Text.Trim
        strsearchText = If(chkContent.Checked, objclssearch.SEARCHTEXT, "")
        objclssearch.TYPEOFSEARCH = "0"
        objfrmSearchWaitForm = New frmSearchWaitForm(objclssearch)
        ShowPanel = AddressOf ShowSearchPanel
        SetGridSearch(objclssearch.SetSearchQueryFromDB())
        ' over as the advanced search is (see SearchFromDB)
        blnSearchThread = True
    End Sub

    ''' <summary>Search is possible once any criterion is given.</summary>
    Private Sub enable_disable_cmdsearch()
        Dim blnText As Boolean = mruSearchText.Text.Trim <> "" AndAlso (cbkFileName.Checked OrElse cbkDescription.Checked OrElse cbkInsideFile.Checked OrElse cbkversionnote.Checked OrElse ChkAnnotation.Checked)
        cmdSearch.Enabled = blnText OrElse cbkDate.Checked OrElse cbkSize.Checked OrElse (cbkflag.Checked AndAlso imgCmbFlag.SelectedIndex >= 0) OrElse
            chkProfileSearch.Checked OrElse CStr(lkupCheckout.EditValue) <> "" OrElse CStr(lkupOwner.EditValue) <> ""
        btnAdvSave.Enabled = cmdSearch.Enabled
    End Sub

    ''' <summary>"Empty" is offered as a value only for an exact ("IS") match.</summary>
    Private Function show_emptycondition() As Boolean
        If gvProfPropSearch.FocusedRowHandle < 0 Then Return True
        Return CStr(gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA")) = "IS"
    End Function

    ''' <summary>
    ''' Checks a typed property value against its property's kind (NUMERIC or DATE); a wrong one
    ''' is reported and cleared.
    ''' </summary>
    Private Sub validate_propval(ByVal propval As Object)
        Dim strVal As String = CStr(propval)
        If strVal = "" OrElse strVal = My.Resources.Search_Any OrElse strVal = My.Resources.strEmpty Then Exit Sub
        Dim strType As String = CStr(gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE")).ToUpper(Cl_En)
        If strType = "" Then strType = finddatatype(strVal).ToUpper(Cl_En)
        Dim blnOk As Boolean = True
        If strType = "NUMERIC" Then
            blnOk = IsNumeric(strVal)
        ElseIf strType = "DATE" Then
            blnOk = IsDate(strVal) OrElse dtdate.Select("English='" & strVal.Replace("'", "''") & "' OR Reg_Lang='" & strVal.Replace("'", "''") & "'").Length > 0
        End If
        If Not blnOk Then
            XtraMessageBox.Show(Me, Message("A195"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", "")
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cbkSize_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbkSize.CheckedChanged
        cmbSize.Enabled = cbkSize.Checked
        spnSize.Enabled = cbkSize.Checked
        Label4.Enabled = cbkSize.Checked
        If cbkSize.Checked AndAlso cmbSize.SelectedIndex < 0 Then cmbSize.SelectedIndex = 0
        enable_disable_cmdsearch()
    End Sub

    Private Sub rdoDate_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoDate.SelectedIndexChanged
        ' A date range and a number of days exclude each other.
        Dim blnRange As Boolean = rdoDate.SelectedIndex = 0
        If blnRange Then rdoDays.SelectedIndex = -1
        dtpFrom.Enabled = blnRange
        dtpThrough.Enabled = blnRange
        lblFrom.Enabled = blnRange
        lblthru.Enabled = blnRange
        enable_disable_cmdsearch()
    End Sub

    Private Sub rdoDays_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoDays.SelectedIndexChanged
        Dim blnDays As Boolean = rdoDays.SelectedIndex = 0
        If blnDays Then rdoDate.SelectedIndex = -1
        spnDays.Enabled = blnDays
        lbldays.Enabled = blnDays
        lblDaysTitle.Enabled = blnDays
        enable_disable_cmdsearch()
    End Sub

    ''' <summary>Picks the folder to search in; the search path is its ID path and name path.</summary>
    Private Sub btnEdit_ButtonClick(ByVal sender As Object, ByVal e As ButtonPressedEventArgs) Handles btnEdit.ButtonClick
        Try
            frmOV = New OpenVault.frmOpenvault(strUserId, "SEARCH", "", False, "", "DV", True, OpenVault.frmOpenvault.OpenVaultCallFrom.None)
            frmOV.Text = strDVTitleClient & " - " & My.Resources.App_FolderBrowserDesc
            If frmOV.ShowDialog(Me) = DialogResult.OK AndAlso frmOV.arrIDPath.Count > 0 Then
                strSearchPath(0) = frmOV.arrIDPath(0).ToString
                If strSearchPath.Length > 1 Then strSearchPath(1) = ""
                btnEdit.Text = frmOV.arrNamePath(0).ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub replkupProfile_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles replkupProfile.EditValueChanged
        ' A new profile restarts the row's property at "Any".
        gvProfPropSearch.PostEditor()
        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYNAME", "-99")
        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
        enable_disable_cmdsearch()
    End Sub

    Private Sub replkupPropVal_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles replkupPropVal.EditValueChanged
        gvProfPropSearch.PostEditor()
        validate_propval(gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE"))
    End Sub

    ''' <summary>A value typed into the list that is not in it is taken as typed.</summary>
    Private Sub replkupPropVal_ProcessNewValue(ByVal sender As Object, ByVal e As ProcessNewValueEventArgs) Handles replkupPropVal.ProcessNewValue
        If e.DisplayValue Is Nothing OrElse CStr(e.DisplayValue).Trim = "" Then Exit Sub
        Dim lkup As LookUpEdit = TryCast(sender, LookUpEdit)
        Dim dt As DataTable = If(lkup IsNot Nothing, TryCast(lkup.Properties.DataSource, DataTable), Nothing)
        If dt IsNot Nothing Then
            Dim dr As DataRow = dt.NewRow
            dr(lkup.Properties.ValueMember) = CStr(e.DisplayValue)
            dr(lkup.Properties.DisplayMember) = CStr(e.DisplayValue)
            dt.Rows.Add(dr)
        End If
        e.Handled = True
    End Sub

End Class
