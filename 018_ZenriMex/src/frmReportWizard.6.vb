Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon

''' <summary>
''' The report wizard's pages (Next / Previous / Finish), its categories, the report kept and read
''' back (REPORTMASTER with its columns and index conditions), and the search page's helpers and
''' handlers, which are those of the search window for the same fields.
''' </summary>
Partial Public Class frmReportWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>The report saved by Finish (its id).</summary>
    Public ReadOnly Property ReportID As String
        Get
            Return strreportid
        End Get
    End Property

#Region "Pages"
    Private Sub ShowPageButtons()
        Dim intPage As Integer = tcReport.SelectedTabPageIndex
        btnPrev.Enabled = intPage > 0
        btnNext.Enabled = intPage < tcReport.TabPages.Count - 1
        btnfinish.Enabled = True
    End Sub

    ''' <summary>The first page needs the report's name before the next is shown.</summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNext.Click
        Try
            If tcReport.SelectedTabPageIndex = 0 AndAlso txtReportname.Text.Trim = "" Then
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtReportname.Focus()
                Exit Sub
            End If
            If tcReport.SelectedTabPageIndex < tcReport.TabPages.Count - 1 Then tcReport.SelectedTabPageIndex += 1
            ShowPageButtons()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrev.Click
        If tcReport.SelectedTabPageIndex > 0 Then tcReport.SelectedTabPageIndex -= 1
        ShowPageButtons()
    End Sub

    ''' <summary>
    ''' Keeps the report: its name (A21 without), description, category and who may run it, what it
    ''' searches, its columns (at least one) and their order, sort, page and colours.
    ''' </summary>
    Private Sub btnfinish_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnfinish.Click
        Try
            gvProfPropSearch.PostEditor()
            If txtReportname.Text.Trim = "" Then
                tcReport.SelectedTabPageIndex = 0
                XtraMessageBox.Show(Me, Message("A21"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtReportname.Focus()
                Exit Sub
            End If
            Dim objSame As Object = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM REPORTMASTER WHERE UPPER(REPORTNAME) = UPPER(@NAME) AND REPORTID <> @ID",
                                                           New ArrayList From {"NAME", "ID"}, New ArrayList From {txtReportname.Text.Trim, If(strreportid, "")})
            If objSame IsNot Nothing AndAlso Not IsDBNull(objSame) AndAlso CInt(objSame) > 0 Then
                tcReport.SelectedTabPageIndex = 0
                XtraMessageBox.Show(Me, txtReportname.Text.Trim & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If dsAssgProp.Tables.Count = 0 OrElse dsAssgProp.Tables(0).Rows.Count = 0 Then
                tcReport.SelectedTabPageIndex = tcReport.TabPages.Count - 1
                XtraMessageBox.Show(Me, Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            SaveReport()
            DialogResult = DialogResult.OK
            Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Categories"
    ''' <summary>The report categories, a blank first.</summary>
    Private Sub FillCatLookup()
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT CATEGORYID, CATEGORYNAME FROM REPORTCATEGORY ORDER BY CATEGORYNAME")
            Dim dr As DataRow = dt.NewRow
            dr("CATEGORYID") = ""
            dr("CATEGORYNAME") = ""
            dt.Rows.InsertAt(dr, 0)
            Dim objOld As Object = lkpCategory.EditValue
            lkpCategory.Properties.Columns.Clear()
            lkpCategory.Properties.DataSource = dt
            lkpCategory.Properties.DisplayMember = "CATEGORYNAME"
            lkpCategory.Properties.ValueMember = "CATEGORYID"
            lkpCategory.Properties.Columns.Add(New LookUpColumnInfo("CATEGORYNAME"))
            lkpCategory.Properties.ShowHeader = False
            lkpCategory.Properties.NullText = ""
            lkpCategory.EditValue = objOld
            btnEditCat.Enabled = dt.Rows.Count > 1
            btnDeleteCat.Enabled = dt.Rows.Count > 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Function AskCategoryName(ByVal strOld As String) As String
        Dim strName As String = XtraInputBox.Show("Category name:", strDVTitleClient, strOld)
        If strName Is Nothing Then Return Nothing
        strName = strName.Trim
        If strName = "" Then Return Nothing
        Dim objSame As Object = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM REPORTCATEGORY WHERE UPPER(CATEGORYNAME) = UPPER(@NAME) AND CATEGORYID <> @ID",
                                                       New ArrayList From {"NAME", "ID"}, New ArrayList From {strName, Convert.ToString(lkpCategory.EditValue)})
        If objSame IsNot Nothing AndAlso Not IsDBNull(objSame) AndAlso CInt(objSame) > 0 Then
            XtraMessageBox.Show(Me, strName & " " & Message("A7"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return Nothing
        End If
        Return strName
    End Function

    Private Sub btnAddCat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddCat.Click
        Try
            Dim strName As String = AskCategoryName("")
            If strName Is Nothing Then Exit Sub
            Dim strId As String = NextId("REPORTCATEGORY", "CATEGORYID", "RC")
            objDB.cmdExecuteNonQuery("INSERT INTO REPORTCATEGORY (CATEGORYID, CATEGORYNAME, OWNERID) VALUES (@ID, @NAME, @UID)",
                                     New ArrayList From {"ID", "NAME", "UID"}, New ArrayList From {strId, strName, strUserId}, Nothing, Nothing)
            FillCatLookup()
            lkpCategory.EditValue = strId
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnEditCat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEditCat.Click
        Try
            Dim strId As String = Convert.ToString(lkpCategory.EditValue)
            If strId = "" Then Exit Sub
            Dim strName As String = AskCategoryName(lkpCategory.Text)
            If strName Is Nothing Then Exit Sub
            objDB.cmdExecuteNonQuery("UPDATE REPORTCATEGORY SET CATEGORYNAME = @NAME WHERE CATEGORYID = @ID",
                                     New ArrayList From {"NAME", "ID"}, New ArrayList From {strName, strId}, Nothing, Nothing)
            FillCatLookup()
            lkpCategory.EditValue = strId
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Removes the chosen category after asking (A14); its reports keep no category.</summary>
    Private Sub btnDeleteCat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDeleteCat.Click
        Try
            Dim strId As String = Convert.ToString(lkpCategory.EditValue)
            If strId = "" Then Exit Sub
            If XtraMessageBox.Show(Me, Message("A14") & " " & lkpCategory.Text & "?", strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            objDB.cmdExecuteNonQuery("UPDATE REPORTMASTER SET CATEGORYID = NULL WHERE CATEGORYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strId}, Nothing, Nothing)
            objDB.cmdExecuteNonQuery("DELETE FROM REPORTCATEGORY WHERE CATEGORYID = @ID", New ArrayList From {"ID"}, New ArrayList From {strId}, Nothing, Nothing)
            lkpCategory.EditValue = ""
            FillCatLookup()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The next id of a table: the prefix and a number one above the highest (RP00000001...).</summary>
    Private Shared Function NextId(ByVal strTable As String, ByVal strColumn As String, ByVal strPrefix As String) As String
        Dim intMax As Integer = 0
        Dim dt As DataTable = objDB.cmdDataTable("SELECT " & strColumn & " FROM " & strTable)
        For Each dr As DataRow In dt.Rows
            Dim intN As Integer
            Dim strId As String = dr(0).ToString.Trim
            If strId.StartsWith(strPrefix) AndAlso Integer.TryParse(strId.Substring(strPrefix.Length), intN) AndAlso intN > intMax Then intMax = intN
        Next
        Return strPrefix & (intMax + 1).ToString("00000000")
    End Function
#End Region

#Region "Keeping the report"
    Private Shared Function Bit(ByVal blnValue As Boolean) As Integer
        Return If(blnValue, 1, 0)
    End Function

    Private Sub SaveReport()
        Dim blnNew As Boolean = String.IsNullOrEmpty(strreportid)
        If blnNew Then strreportid = NextId("REPORTMASTER", "REPORTID", "RP")
        Dim us As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        Dim fields As New List(Of KeyValuePair(Of String, Object)) From {
            New KeyValuePair(Of String, Object)("REPORTNAME", txtReportname.Text.Trim),
            New KeyValuePair(Of String, Object)("REPORTDESC", MemoDesc.Text),
            New KeyValuePair(Of String, Object)("CATEGORYID", If(Convert.ToString(lkpCategory.EditValue) = "", DBNull.Value, lkpCategory.EditValue)),
            New KeyValuePair(Of String, Object)("PUBLICPRIVATE", Math.Max(0, rdgSecurity.SelectedIndex)),
            New KeyValuePair(Of String, Object)("PAPERSIZE", cmbpapersize.Text),
            New KeyValuePair(Of String, Object)("ORIENTATION", cmbOrientation.Text),
            New KeyValuePair(Of String, Object)("REPORTTITLE", txtReportTitle.Text),
            New KeyValuePair(Of String, Object)("REPORTHEADER", txtReportHeader.Text),
            New KeyValuePair(Of String, Object)("REPORTFOOTER", txtReportFooter.Text),
            New KeyValuePair(Of String, Object)("ODDROWCOLOR", clrOddRows.Color.ToArgb),
            New KeyValuePair(Of String, Object)("EVENROWCOLOR", clrEvenRows.Color.ToArgb),
            New KeyValuePair(Of String, Object)("SORTCOLUMN1", Convert.ToString(lkpSelectcolumns1.EditValue)),
            New KeyValuePair(Of String, Object)("SORTORDER1", cmbsortorder1.Text),
            New KeyValuePair(Of String, Object)("SORTCOLUMN2", Convert.ToString(lkpSelectcolumns2.EditValue)),
            New KeyValuePair(Of String, Object)("SORTORDER2", cmbsortorder2.Text),
            New KeyValuePair(Of String, Object)("SEARCHTEXT", txtsearch.Text.Trim),
            New KeyValuePair(Of String, Object)("CONDFLG", Math.Max(0, rdoOption.SelectedIndex)),
            New KeyValuePair(Of String, Object)("SFNAME", Bit(cbkFileName.Checked)),
            New KeyValuePair(Of String, Object)("SDESC", Bit(cbkDescription.Checked)),
            New KeyValuePair(Of String, Object)("SCONT", Bit(cbkInsideFile.Checked)),
            New KeyValuePair(Of String, Object)("SNOTE", Bit(ChkAnnotation.Checked)),
            New KeyValuePair(Of String, Object)("SVERSION", Bit(cbkversionnote.Checked)),
            New KeyValuePair(Of String, Object)("VERSIONOPT", Math.Max(0, rdoVersion.SelectedIndex)),
            New KeyValuePair(Of String, Object)("SPATH", If(strSearchPath(0), "")),
            New KeyValuePair(Of String, Object)("SPATHNAME", btnEdit.Text),
            New KeyValuePair(Of String, Object)("CURRENTFOLDER", Bit(chkcrntfolder.Checked)),
            New KeyValuePair(Of String, Object)("SEARCHFOR", Math.Max(0, cmbsearchfor.SelectedIndex)),
            New KeyValuePair(Of String, Object)("ARCHIVED", Bit(chkarchive.Checked)),
            New KeyValuePair(Of String, Object)("CHECKEDBY", Convert.ToString(lkupCheckout.EditValue)),
            New KeyValuePair(Of String, Object)("SOWNERID", Convert.ToString(lkupOwner.EditValue)),
            New KeyValuePair(Of String, Object)("SDATE", Bit(cbkDate.Checked)),
            New KeyValuePair(Of String, Object)("FILEMODE", cmdDateMode.Text),
            New KeyValuePair(Of String, Object)("DATEOPT", If(rdoDate.SelectedIndex = 0, 0, If(rdoDays.SelectedIndex = 0, 1, -1))),
            New KeyValuePair(Of String, Object)("FROM_DT", If(dtpFrom.EditValue Is Nothing OrElse dtpFrom.EditValue.ToString = "", "", CDate(dtpFrom.EditValue).ToString("MM/dd/yyyy", us))),
            New KeyValuePair(Of String, Object)("THROUGH_DT", If(dtpThrough.EditValue Is Nothing OrElse dtpThrough.EditValue.ToString = "", "", CDate(dtpThrough.EditValue).ToString("MM/dd/yyyy", us))),
            New KeyValuePair(Of String, Object)("DAYS", CInt(spnDays.Value)),
            New KeyValuePair(Of String, Object)("SSIZE", Bit(cbkSize.Checked)),
            New KeyValuePair(Of String, Object)("SIZEMODE", cmbSize.Text),
            New KeyValuePair(Of String, Object)("FSIZE", CDbl(spnSize.Value)),
            New KeyValuePair(Of String, Object)("SFLAG", Bit(cbkflag.Checked)),
            New KeyValuePair(Of String, Object)("FLAGNAME", Convert.ToString(imgCmbFlag.EditValue)),
            New KeyValuePair(Of String, Object)("SPROFILE", Bit(chkProfileSearch.Checked)),
            New KeyValuePair(Of String, Object)("PROFILECOND", Math.Max(0, rdgProfileProp.SelectedIndex))}
        Dim arrNames As New ArrayList
        Dim arrValues As New ArrayList
        For Each kv As KeyValuePair(Of String, Object) In fields
            arrNames.Add(kv.Key)
            arrValues.Add(kv.Value)
        Next
        arrNames.Add("REPORTID")
        arrValues.Add(strreportid)
        If blnNew Then
            arrNames.Add("OWNERID")
            arrValues.Add(strUserId)
            objDB.cmdExecuteNonQuery("INSERT INTO REPORTMASTER (" & String.Join(",", arrNames.ToArray) & ", CREATEDDATE) VALUES (@" & String.Join(",@", arrNames.ToArray) & ", CURRENT_TIMESTAMP)",
                                     arrNames, arrValues, Nothing, Nothing)
        Else
            Dim sets As New List(Of String)
            For Each kv As KeyValuePair(Of String, Object) In fields
                sets.Add(kv.Key & "=@" & kv.Key)
            Next
            objDB.cmdExecuteNonQuery("UPDATE REPORTMASTER SET " & String.Join(",", sets) & " WHERE REPORTID=@REPORTID", arrNames, arrValues, Nothing, Nothing)
        End If

        objDB.cmdExecuteNonQuery("DELETE FROM REPORTCOLUMNS WHERE REPORTID=@ID", New ArrayList From {"ID"}, New ArrayList From {strreportid}, Nothing, Nothing)
        Dim intOrder As Integer = 0
        For Each dr As DataRow In dsAssgProp.Tables(0).Select("", "ORDERID")
            intOrder += 1
            Dim intWidth As Integer
            Integer.TryParse(dr("COL_WIDTH").ToString, intWidth)
            objDB.cmdExecuteNonQuery("INSERT INTO REPORTCOLUMNS (REPORTID, PROPERTYID, COLUMNNAME, ORDERID, COLUMN_SIZE, DATATYPE) VALUES (@ID, @PID, @NAME, @ORD, @W, @TYPE)",
                                     New ArrayList From {"ID", "PID", "NAME", "ORD", "W", "TYPE"},
                                     New ArrayList From {strreportid, dr("PROPERTYID").ToString, dr("FILE ATTRIBUTES").ToString, intOrder, intWidth, dr("DATATYPE").ToString}, Nothing, Nothing)
        Next

        objDB.cmdExecuteNonQuery("DELETE FROM REPORTPROFILESEARCH WHERE REPORTID=@ID", New ArrayList From {"ID"}, New ArrayList From {strreportid}, Nothing, Nothing)
        If chkProfileSearch.Checked Then
            Dim intSeq As Integer = 0
            For Each dr As DataRow In dtSearchProfile.Rows
                If dr.RowState = DataRowState.Deleted Then Continue For
                intSeq += 1
                objDB.cmdExecuteNonQuery("INSERT INTO REPORTPROFILESEARCH (REPORTID, SEQ, CONDITION, PROFILEID, PROPERTYID, CRITERIA, PROPERTYVALUE, DATATYPE) VALUES (@ID, @SEQ, @COND, @PROF, @PROP, @CRIT, @VAL, @TYPE)",
                                         New ArrayList From {"ID", "SEQ", "COND", "PROF", "PROP", "CRIT", "VAL", "TYPE"},
                                         New ArrayList From {strreportid, intSeq, dr("CONDITION").ToString, dr("PROFILENAME").ToString, dr("PROPERTYNAME").ToString,
                                                             dr("CRITERIA").ToString, dr("PROPERTYVALUE").ToString, dr("DATATYPE").ToString}, Nothing, Nothing)
            Next
        End If
    End Sub

    ''' <summary>Puts a kept report (REPORTMASTER, its columns and index conditions) into the wizard's pages.</summary>
    Private Sub FillReportInfo(ByVal strReportId As String)
        Try
            Dim dt As DataTable = objDB.cmdDataTable("SELECT * FROM REPORTMASTER WHERE REPORTID=@ID", New ArrayList From {"ID"}, New ArrayList From {strReportId})
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
            Dim r As DataRow = dt.Rows(0)
            Dim S As Func(Of String, String) = Function(c) If(IsDBNull(r(c)), "", r(c).ToString)
            Dim N As Func(Of String, Integer) = Function(c) If(IsDBNull(r(c)), 0, Convert.ToInt32(r(c)))
            txtReportname.Text = S("REPORTNAME")
            MemoDesc.Text = S("REPORTDESC")
            lkpCategory.EditValue = S("CATEGORYID")
            rdgSecurity.SelectedIndex = N("PUBLICPRIVATE")
            If S("PAPERSIZE") <> "" Then cmbpapersize.Text = S("PAPERSIZE")
            If S("ORIENTATION") <> "" Then cmbOrientation.Text = S("ORIENTATION")
            txtReportTitle.Text = S("REPORTTITLE")
            txtReportHeader.Text = S("REPORTHEADER")
            txtReportFooter.Text = S("REPORTFOOTER")
            If Not IsDBNull(r("ODDROWCOLOR")) Then clrOddRows.Color = Color.FromArgb(N("ODDROWCOLOR"))
            If Not IsDBNull(r("EVENROWCOLOR")) Then clrEvenRows.Color = Color.FromArgb(N("EVENROWCOLOR"))
            txtsearch.Text = S("SEARCHTEXT")
            rdoOption.SelectedIndex = N("CONDFLG")
            cbkFileName.Checked = N("SFNAME") = 1
            cbkDescription.Checked = N("SDESC") = 1
            cbkInsideFile.Checked = N("SCONT") = 1
            ChkAnnotation.Checked = N("SNOTE") = 1
            cbkversionnote.Checked = N("SVERSION") = 1
            rdoVersion.SelectedIndex = N("VERSIONOPT")
            strSearchPath(0) = S("SPATH")
            strSearchPath(1) = ""
            btnEdit.Text = If(S("SPATHNAME") = "", openVaultMainNodeName, S("SPATHNAME"))
            chkcrntfolder.Checked = N("CURRENTFOLDER") = 1
            cmbsearchfor.SelectedIndex = N("SEARCHFOR")
            chkarchive.Checked = N("ARCHIVED") = 1
            If S("CHECKEDBY") <> "" Then lkupCheckout.EditValue = S("CHECKEDBY")
            If S("SOWNERID") <> "" Then lkupOwner.EditValue = S("SOWNERID")
            cbkDate.Checked = N("SDATE") = 1
            If S("FILEMODE") <> "" Then cmdDateMode.Text = S("FILEMODE")
            Select Case N("DATEOPT")
                Case 0
                    rdoDate.SelectedIndex = 0
                    rdoDays.SelectedIndex = -1
                Case 1
                    rdoDays.SelectedIndex = 0
                    rdoDate.SelectedIndex = -1
                Case Else
                    rdoDate.SelectedIndex = -1
                    rdoDays.SelectedIndex = -1
            End Select
            Dim us As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            If S("FROM_DT") <> "" Then dtpFrom.EditValue = Date.ParseExact(S("FROM_DT"), "MM/dd/yyyy", us)
            If S("THROUGH_DT") <> "" Then dtpThrough.EditValue = Date.ParseExact(S("THROUGH_DT"), "MM/dd/yyyy", us)
            spnDays.Value = N("DAYS")
            cbkSize.Checked = N("SSIZE") = 1
            If S("SIZEMODE") <> "" Then cmbSize.Text = S("SIZEMODE")
            If Not IsDBNull(r("FSIZE")) Then spnSize.Value = CDec(r("FSIZE"))
            cbkflag.Checked = N("SFLAG") = 1
            If S("FLAGNAME") <> "" Then imgCmbFlag.EditValue = S("FLAGNAME")
            rdgProfileProp.SelectedIndex = N("PROFILECOND")

            ' The columns chosen leave the list of those that can be.
            Dim dtCols As DataTable = objDB.cmdDataTable("SELECT PROPERTYID, COLUMNNAME, ORDERID, COLUMN_SIZE, DATATYPE FROM REPORTCOLUMNS WHERE REPORTID=@ID ORDER BY ORDERID",
                                                         New ArrayList From {"ID"}, New ArrayList From {strReportId})
            If dsAssgProp.Tables.Count > 0 Then
                dsAssgProp.Tables(0).Rows.Clear()
                For Each dc As DataRow In dtCols.Rows
                    dsAssgProp.Tables(0).Rows.Add(dc("PROPERTYID").ToString.Trim, dc("COLUMNNAME"), dc("ORDERID"), dc("COLUMN_SIZE"), dc("DATATYPE"))
                    For Each tbl As DataTable In New DataTable() {If(dsAvailProp.Tables.Count > 0, dsAvailProp.Tables(0), Nothing), If(dsDefProp.Tables.Count > 0, dsDefProp.Tables(0), Nothing)}
                        If tbl Is Nothing Then Continue For
                        For Each drUsed As DataRow In tbl.Select("PROPERTYID='" & dc("PROPERTYID").ToString.Trim.Replace("'", "''") & "'")
                            tbl.Rows.Remove(drUsed)
                        Next
                    Next
                Next
                dsAssgProp.Tables(0).AcceptChanges()
            End If
            lkpSelectcolumns1.EditValue = S("SORTCOLUMN1")
            If S("SORTORDER1") <> "" Then cmbsortorder1.Text = S("SORTORDER1")
            lkpSelectcolumns2.EditValue = S("SORTCOLUMN2")
            If S("SORTORDER2") <> "" Then cmbsortorder2.Text = S("SORTORDER2")

            dtSearchProfile.Rows.Clear()
            Dim dtCond As DataTable = objDB.cmdDataTable("SELECT CONDITION, PROFILEID, PROPERTYID, CRITERIA, PROPERTYVALUE, DATATYPE FROM REPORTPROFILESEARCH WHERE REPORTID=@ID ORDER BY SEQ",
                                                         New ArrayList From {"ID"}, New ArrayList From {strReportId})
            For Each dc As DataRow In dtCond.Rows
                Dim drNew As DataRow = dtSearchProfile.NewRow
                drNew("CONDITION") = dc("CONDITION")
                drNew("PROFILENAME") = dc("PROFILEID")
                drNew("PROPERTYNAME") = dc("PROPERTYID")
                drNew("CRITERIA") = dc("CRITERIA")
                drNew("PROPERTYVALUE") = dc("PROPERTYVALUE")
                drNew("DATATYPE") = dc("DATATYPE")
                drNew("REMOVE") = My.Resources.icon_cross
                dtSearchProfile.Rows.Add(drNew)
            Next
            dtSearchProfile.AcceptChanges()
            chkProfileSearch.Checked = N("SPROFILE") = 1
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub
#End Region

#Region "Search page (as the search window's)"
    Public Sub GetOwner()
        Try
            Dim ds As DataSet = MainModule.objDB.cmdDataset("SELECT USERNAME,USERID FROM USERMASTER WHERE DELFLAG='1' ORDER BY USERNAME")
            ' The checkout table is copied before the owner's blank row is added, so each table
            ' gets its own extra rows. The owner list ends with one blank entry. The checkout list
            ' ends with an "all" entry valued "000000" and then a blank.
            Dim dt As DataSet = ds.Copy
            ' Extra rows are added only when the query returns users. With no users both lists
            ' stay empty.
            If ds.Tables(0).Rows.Count > 0 Then
                Dim drCheck2 As DataRow = ds.Tables(0).NewRow
                drCheck2.Item(0) = ""
                drCheck2.Item(1) = ""
                ds.Tables(0).Rows.Add(drCheck2)
                ' AcceptChanges marks the added rows as unchanged, so the table does not hold them
                ' as pending inserts.
                ds.Tables(0).AcceptChanges()
            End If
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
            ' Each lookup is bound only on the first call. Later calls still query the database,
            ' but the results are not used.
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

    ''' <summary>
    ''' Numeric is checked first, so "12" is Numeric and never a date. Dates must be month/day/year.
    ''' </summary>
    Private Function finddatatype(ByVal strval As String) As String

        Try
            If IsNumeric(strval) Then
                Return "Numeric"
            End If

            If strval.Contains("/") And strval.Split("/").Count = 3 Then
                Dim arr() As String = strval.Split("/")
                Try
                    ' A part that is not a number, or a day that does not exist in that month such
                    ' as month 2 day 30, throws here and gives "Text".
                    Dim date1 As New DateTime(arr(2), arr(0), arr(1))
                    Return "Date"
                Catch ex As Exception
                    Return "Text"
                End Try
            End If
            Return "Text"
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' If any row's value is the "empty" text, every other search option is turned off. They come
    ''' back only when no row holds that value.
    ''' </summary>
    Private Sub ENABLE_DISABLE_EMPTYVALUE()
        Try
            Dim isEmpty As Boolean = False
            For i As Integer = 0 To gvProfPropSearch.RowCount - 1
                If gvProfPropSearch.GetRowCellValue(i, "PROPERTYVALUE") IsNot Nothing Then
                    If gvProfPropSearch.GetRowCellValue(i, "PROPERTYVALUE").ToString = My.Resources.strEmpty Then
                        isEmpty = True
                        Exit For
                    End If
                End If
            Next
            If isEmpty = False Then
                cbkFileName.Enabled = True
                cbkDescription.Enabled = True
                cbkInsideFile.Enabled = True
                ChkAnnotation.Enabled = True
                cbkversionnote.Enabled = True
                cbkDate.Enabled = True
                cbkSize.Enabled = True
                cbkflag.Enabled = True
                lkupCheckout.Enabled = True
                lkupOwner.Enabled = True
                txtsearch.Enabled = True
                rdoOption.Enabled = True
            Else
                cbkFileName.Enabled = False
                cbkDescription.Enabled = False
                cbkInsideFile.Enabled = False
                ChkAnnotation.Enabled = False
                cbkversionnote.Enabled = False
                cbkDate.Enabled = False
                cbkSize.Enabled = False
                cbkflag.Enabled = False
                lkupCheckout.Enabled = False
                lkupOwner.Enabled = False
                txtsearch.Enabled = False
                rdoOption.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub SetTableSearchProfile()
        'SET THE DATATABLE OF SEARCHPROFILE TO DATAGRID FOR ADVANCED SEARCH
        Try
            ' The column lookups below use dtSearchProfile's field names. The grid must have those
            ' columns once it is bound.
            gdProfilePropSearch.DataSource = dtSearchProfile
            gvProfPropSearch.OptionsCustomization.AllowFilter = False
            gvProfPropSearch.OptionsCustomization.AllowSort = False
            gvProfPropSearch.OptionsCustomization.AllowColumnMoving = False
            gvProfPropSearch.OptionsCustomization.AllowGroup = False
            gvProfPropSearch.OptionsCustomization.AllowQuickHideColumns = False
            gvProfPropSearch.OptionsMenu.EnableColumnMenu = False
            gvProfPropSearch.OptionsMenu.EnableGroupPanelMenu = False
            gvProfPropSearch.Columns("DATATYPE").Visible = False
            repCondition.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            repCriteria.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            gvProfPropSearch.Columns("CONDITION").ColumnEdit = repCondition
            gvProfPropSearch.Columns("PROFILENAME").ColumnEdit = replkupProfile
            gvProfPropSearch.Columns("PROPERTYNAME").ColumnEdit = replkupProperty
            gvProfPropSearch.Columns("CRITERIA").ColumnEdit = repCriteria
            gvProfPropSearch.Columns("REMOVE").ColumnEdit = reppicremove
            gvProfPropSearch.Columns("REMOVE").Width = 18
            gvProfPropSearch.Columns("REMOVE").Caption = ""
            gvProfPropSearch.Columns("REMOVE").OptionsColumn.ShowCaption = False
            gvProfPropSearch.Columns("CONDITION").Caption = My.Resources.Search_GVProf_CONDITION_Cap
            gvProfPropSearch.Columns("PROFILENAME").Caption = My.Resources.Profile_Cap_Name
            gvProfPropSearch.Columns("PROPERTYNAME").Caption = My.Resources.Search_GVProf_INDEXNAME_Cap
            gvProfPropSearch.Columns("CRITERIA").Caption = My.Resources.Search_GVProf_CRITERIA_Cap
            gvProfPropSearch.Columns("PROPERTYVALUE").Caption = My.Resources.Search_GVProf_INDEXVAL_Cap

            Dim dtCon As New DataTable
            Dim dcCon As DataColumn
            Dim dcCon1 As DataColumn
            ' "English" is the stored value and "Reg_Lang" the localized display. This keeps the
            ' stored keyword the same whatever language the resources use.
            dcCon = New DataColumn("English", Type.GetType("System.String"))
            dcCon1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
            dtCon.Columns.Add(dcCon)
            dtCon.Columns.Add(dcCon1)
            repCondition.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            Dim dr1 As DataRow = dtCon.NewRow
            dr1(0) = "AND"
            dr1(1) = My.Resources.Search_Cond_AND
            dtCon.Rows.Add(dr1)
            Dim dr2 As DataRow = dtCon.NewRow
            dr2(0) = "OR"
            dr2(1) = My.Resources.Search_Cond_OR
            dtCon.Rows.Add(dr2)
            dtCon.AcceptChanges()
            repCondition.DataSource = dtCon
            repCondition.PopulateColumns()

            ' Only the localized column is shown in the drop-down.
            repCondition.Columns(0).Visible = False
            repCondition.DisplayMember = "Reg_Lang"
            repCondition.ValueMember = "English"
            repCondition.HotTrackItems = True
            repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            ' Two rows fit the two entries, AND and OR.
            repCondition.DropDownRows = 2
            repCondition.NullText = ""
            repCondition.ReadOnly = False
            repCondition.ShowFooter = False
            repCondition.ShowHeader = False

            Dim dtCrit As New DataTable
            Dim dcCrit As DataColumn
            Dim dcCrit1 As DataColumn
            dcCrit = New DataColumn("English", Type.GetType("System.String"))
            dcCrit1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
            dtCrit.Columns.Add(dcCrit)
            dtCrit.Columns.Add(dcCrit1)
            Dim dr3 As DataRow = dtCrit.NewRow
            dr3(0) = "IS"
            dr3(1) = My.Resources.Search_Crit_IS
            dtCrit.Rows.Add(dr3)
            Dim dr4 As DataRow = dtCrit.NewRow
            dr4(0) = "CONTAINS"
            dr4(1) = My.Resources.Search_Crit_CONTAINS
            dtCrit.Rows.Add(dr4)
            Dim dr5 As DataRow = dtCrit.NewRow
            dr5(0) = "="
            dr5(1) = My.Resources.Search_Crit_Eq
            dtCrit.Rows.Add(dr5)
            Dim dr6 As DataRow = dtCrit.NewRow
            dr6(0) = ">"
            dr6(1) = My.Resources.Search_Crit_GT
            dtCrit.Rows.Add(dr6)
            Dim dr7 As DataRow = dtCrit.NewRow
            dr7(0) = "<"
            dr7(1) = My.Resources.Search_Crit_LT
            dtCrit.Rows.Add(dr7)
            Dim dr8 As DataRow = dtCrit.NewRow
            dr8(0) = "IN"
            dr8(1) = My.Resources.Search_IN
            dtCrit.Rows.Add(dr8)
            Dim dr9 As DataRow = dtCrit.NewRow
            dr9(0) = "WITHIN"
            ' This caption is not taken from resources, so it shows in English in every language.
            dr9(1) = "Within"
            dtCrit.Rows.Add(dr9)

            repCriteria.DataSource = dtCrit
            repCriteria.PopulateColumns()

            repCriteria.Columns(0).Visible = False
            repCriteria.DisplayMember = "Reg_Lang"
            repCriteria.ValueMember = "English"
            repCriteria.HotTrackItems = True
            repCriteria.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            repCriteria.NullText = ""
            repCriteria.ReadOnly = False
            repCriteria.ShowFooter = False
            repCriteria.ShowHeader = False

            repCriteria.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor

            ' FilldtDate's table is bound the same way as the others: column 0 is hidden, with
            ' English as the value and Reg_Lang as the display.
            dtdate = FilldtDate()
            repdateLookupedit.DataSource = dtdate
            repdateLookupedit.PopulateColumns()
            repdateLookupedit.Columns(0).Visible = False
            repdateLookupedit.DisplayMember = "Reg_Lang"
            repdateLookupedit.ValueMember = "English"
            repdateLookupedit.HotTrackItems = True
            repdateLookupedit.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
            repdateLookupedit.NullText = ""
            repdateLookupedit.ReadOnly = False
            repdateLookupedit.ShowFooter = False
            repdateLookupedit.ShowHeader = False
            repdateLookupedit.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ' The profile and property lookups are filled last, after the grid columns already
            ' have these editors attached.
            GetProfile() ' FILL PROFILE COMBOBOX
            FillPropertyLukups()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the editor used while a cell is actually being edited. It goes by the focused column
    ''' rather than e.Column.
    ''' </summary>
    Private Sub gvProfPropSearch_CustomRowCellEditForEditing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfPropSearch.CustomRowCellEditForEditing
        Try
            Dim gridview As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim dt As DataTable
            Dim dc As DataColumn
            Dim dc1 As DataColumn
            If gridview.FocusedColumn.FieldName = "CONDITION" Then
                dt = New DataTable
                dc = New DataColumn("English", Type.GetType("System.String"))
                dc1 = New DataColumn("Reg_Lang", Type.GetType("System.String"))
                dt.Columns.Add(dc)
                dt.Columns.Add(dc1)

                ' The first row's CONDITION gets a single blank entry, since it has nothing before
                ' it to join. ShowingEditor also blocks editing it.
                If e.RowHandle <> 0 Then
                    repCondition.TextEditStyle = TextEditStyles.HideTextEditor
                    Dim dr1 As DataRow
                    dr1 = dt.NewRow
                    ' The English word is the stored value and the resource text is what is shown.
                    ' The saved condition is therefore "AND" or "OR" in any UI language.
                    dr1(0) = "AND"
                    dr1(1) = My.Resources.Search_Cond_AND
                    dt.Rows.Add(dr1)
                    Dim dr2 As DataRow
                    dr2 = dt.NewRow
                    dr2(0) = "OR"
                    dr2(1) = My.Resources.Search_Cond_OR
                    dt.Rows.Add(dr2)
                    dt.AcceptChanges()
                    ' repCondition is shared by all rows, so it is fully reconfigured on every
                    ' call.
                    repCondition.DataSource = dt
                    repCondition.PopulateColumns()
                    repCondition.Columns(0).Visible = False
                    repCondition.DisplayMember = "Reg_Lang"
                    repCondition.ValueMember = "English"
                    repCondition.HotTrackItems = True
                    repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
                    ' Two rows fit the two choices exactly, so no scroll bar appears.
                    repCondition.DropDownRows = 2
                    repCondition.NullText = ""
                    repCondition.ReadOnly = False
                    repCondition.ShowFooter = False
                    repCondition.ShowHeader = False
                    e.RepositoryItem = Me.repCondition
                Else
                    Dim dr1 As DataRow
                    dr1 = dt.NewRow
                    dr1(0) = ""
                    dr1(1) = ""
                    dt.Rows.Add(dr1)
                    dt.AcceptChanges()
                    repCondition.DataSource = dt
                    repCondition.PopulateColumns()
                    repCondition.Columns(0).Visible = False
                    repCondition.DisplayMember = "Reg_Lang"
                    repCondition.ValueMember = "English"
                    repCondition.HotTrackItems = True
                    repCondition.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.OnlyInPopup
                    repCondition.NullText = ""
                    repCondition.ReadOnly = False
                    repCondition.ShowFooter = False
                    repCondition.ShowHeader = False
                    e.RepositoryItem = Me.repCondition
                End If
            End If

            If gridview.FocusedColumn.FieldName = "PROPERTYVALUE" Then

                Dim strprop As String = gridview.GetRowCellValue(gridview.FocusedRowHandle, "PROPERTYNAME")
                Dim strdatatype As String = gridview.GetRowCellValue(e.RowHandle, "DATATYPE").ToString
                Dim strcriteria As String = gridview.GetRowCellValue(e.RowHandle, "CRITERIA").ToString

                If strprop <> "-99" And strprop <> "" Then
                    ' Properties that are neither DATE nor USERGROUP get a list of values already
                    ' stored for them on files or folders. UNION removes values found in both
                    ' tables.
                    If strdatatype.ToUpper(Cl_En) <> "DATE" AndAlso strdatatype.ToUpper(Cl_En) <> "USERGROUP" Then
                        strpropID = gridview.GetRowCellValue(gridview.FocusedRowHandle, "PROPERTYID")
                        Dim ds As New DataSet()
                        ' Both columns carry the same value. PROPVAL is the hidden value member
                        ' and PROPERTYVALUE is the shown text, so the saved value equals what the
                        ' user picked.
                        objDB.cmdDataset("SELECT DISTINCT(PROPERTYVALUE),PROPERTYVALUE PROPVAL FROM FILEPROPERTIES WHERE PROPERTYID ='" & Replace(strprop.Trim(), "'", "''") & "' UNION SELECT DISTINCT(PROPERTYVALUE),PROPERTYVALUE PROPVAL FROM FOLDERPROPERTIES WHERE PROPERTYID ='" & Replace(strprop.Trim(), "'", "''") & "' ORDER BY PROPERTYVALUE", ds, "PROPVAL1")

                        Dim dr1 As DataRow
                        ' In this new DataSet the only table is PROPVAL1, so Tables(0) and
                        ' Tables("PROPVAL1") are the same table.
                        dr1 = ds.Tables(0).NewRow
                        dr1("PROPVAL") = My.Resources.Search_Any
                        dr1("PROPERTYVALUE") = My.Resources.Search_Any
                        ' "Any" is fixed at index 0. With show_emptycondition on, "Empty" follows
                        ' at index 1.
                        ds.Tables("PROPVAL1").Rows.InsertAt(dr1, 0)
                        If strprop <> "-99" And show_emptycondition() Then
                            Dim dr2 As DataRow
                            dr2 = ds.Tables(0).NewRow
                            dr2("PROPVAL") = My.Resources.strEmpty
                            dr2("PROPERTYVALUE") = My.Resources.strEmpty
                            ds.Tables("PROPVAL1").Rows.InsertAt(dr2, 1)
                        End If

                        ' Keeps the cell's current value as a choice even when it is no longer
                        ' stored anywhere, so the cell does not show blank. It goes in at index 1,
                        ' ahead of "Empty".
                        Dim strval As String = gvProfPropSearch.GetRowCellValue(e.RowHandle, e.Column)
                        If strval <> My.Resources.Search_Any And strval <> My.Resources.strEmpty Then
                            ' The filter is an ADO.NET expression, so quotes are doubled the same
                            ' way as in SQL.
                            If ds.Tables("PROPVAL1").Select("PROPVAL='" & Replace(strval, "'", "''") & "'").Count = 0 Then
                                Dim dr2 As DataRow
                                dr2 = ds.Tables(0).NewRow
                                dr2("PROPVAL") = strval
                                dr2("PROPERTYVALUE") = strval
                                ds.Tables("PROPVAL1").Rows.InsertAt(dr2, 1)
                            End If
                        End If
                        ' Marks the added rows unchanged so the table holds no pending edits.
                        ds.Tables("PROPVAL1").AcceptChanges()

                        replkupPropVal.DataSource = Nothing
                        replkupPropVal.DataSource = ds.Tables("PROPVAL1")
                        replkupPropVal.PopulateColumns()
                        replkupPropVal.Columns("PROPVAL").Visible = False
                        replkupPropVal.Columns("PROPERTYVALUE").Caption = My.Resources.Property_Value
                        replkupPropVal.ValueMember = ds.Tables(0).Columns("PROPVAL").ColumnName
                        replkupPropVal.DisplayMember = ds.Tables(0).Columns("PROPERTYVALUE").ColumnName
                        replkupPropVal.TextEditStyle = TextEditStyles.Standard
                        replkupPropVal.ImmediatePopup = False
                        replkupPropVal.AutoHeight = False
                        replkupPropVal.CaseSensitiveSearch = False
                        replkupPropVal.HotTrackItems = True
                        replkupPropVal.NullText = ""
                        replkupPropVal.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
                        replkupPropVal.ReadOnly = False
                        replkupPropVal.ShowFooter = False
                        replkupPropVal.ShowHeader = False
                        replkupPropVal.SortColumnIndex = 1
                        e.RepositoryItem = Me.replkupPropVal
                    End If
                Else
                    ' With no property chosen, DATATYPE is cleared so the row keeps no data type
                    ' from an earlier property.
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", "")
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Blocks editing the CONDITION of the first row, which has no row before it to combine with.
    ''' </summary>
    Private Sub gvProfPropSearch_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles gvProfPropSearch.ShowingEditor
        Try
            Dim gridview As DevExpress.XtraGrid.Views.Grid.GridView = sender
            If gridview.FocusedColumn.FieldName = "CONDITION" And gridview.FocusedRowHandle = 0 Then
                e.Cancel = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString)
            Else
                Exit Sub
            End If
        End Try
    End Sub

    Private Sub repCriteria_EditValueChanged(sender As Object, e As EventArgs) Handles repCriteria.EditValueChanged
        Try
            Dim propval As String = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE")
            If ((propval <> My.Resources.Search_Any) And (propval <> "")) Then
                validate_propval(propval)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub replkupProperty_EditValueChanged(sender As Object, e As EventArgs) Handles replkupProperty.EditValueChanged
        Try
            Dim luData As DevExpress.XtraEditors.LookUpEdit
            ' The sender is the grid's active in-place editor, not the repository item.
            luData = CType(sender, DevExpress.XtraEditors.LookUpEdit)
            Dim dr As DataRowView
            If luData.EditValue <> "-99" Then
                Dim strPropName As String
                strPropName = luData.Text.ToString
                If strPropName <> "-99" And strPropName <> "" Then
                    ' This is the property list row for the chosen key, which supplies PROPERTYID
                    ' and DATATYPE.
                    dr = replkupProperty.GetDataSourceRowByKeyValue(luData.EditValue)
                    For x As Integer = 0 To gvProfPropSearch.RowCount - 1
                        If x <> gvProfPropSearch.FocusedRowHandle Then
                            ' A property can't be chosen if another row already asks for that
                            ' property to have the value "Empty". The pick is reset to -99 and
                            ' Search is disabled until the user changes it.
                            If gvProfPropSearch.GetRowCellValue(x, "PROPERTYNAME").ToString = dr("PROPERTYID").ToString And gvProfPropSearch.GetRowCellValue(x, "PROPERTYVALUE").ToString = My.Resources.strEmpty Then
                                luData.EditValue = "-99"
                                btnfinish.Enabled = False
                                XtraMessageBox.Show(Me, MainModule.Message("A468"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return
                            End If
                        End If
                    Next
                    strpropID = dr("PROPERTYID").ToString
                    strDataType = dr("DATATYPE").ToString
                    ' STATIC properties are handled as Text for criteria and display.
                    If strDataType.ToUpper(Cl_En) = "STATIC" Then
                        strDataType = "Text"
                    End If
                    ' DATATYPE is written to the focused row first, because the CellValueChanged
                    ' handler reads it from that row to choose the criteria.
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", strDataType)
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)

                    ' DATE and NUMERIC properties default to "="; all other types default to "IS".
                    If strDataType.ToUpper(Cl_En) = "DATE" Or strDataType.ToUpper(Cl_En) = "NUMERIC" Then
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "=")
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
                    Else
                        gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "IS")
                    End If

                End If
            Else
                ' Choosing -99 clears the data type, so the row has no type until a property is
                ' picked.
                gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE", "")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvProfPropSearch_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfPropSearch.CellValueChanged
        Try
            Dim gv As DevExpress.XtraGrid.Views.Grid.GridView
            gv = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' The data type is read from the focused row, not the row that raised the event.
            strDataType = gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "DATATYPE").ToString
            If strDataType.ToUpper(Cl_En) = "STATIC" Then
                strDataType = "Text"
            End If
            ' Only a property change resets the criteria. Edits to other cells keep what the user
            ' chose.
            If e.Column.FieldName.ToUpper(Cl_En) = "PROPERTYNAME" Then
                Dim strDataType1 As String = gv.GetRowCellValue(gv.FocusedRowHandle, "DATATYPE").ToString
                If strDataType1.ToUpper(Cl_En) = "DATE" Or strDataType1.ToUpper(Cl_En) = "NUMERIC" Then
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "=")
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "PROPERTYVALUE", My.Resources.Search_Any)
                Else
                    gvProfPropSearch.SetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA", "IS")

                End If
            End If
            ' The Search button state is rechecked after every cell edit.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub gvProfPropSearch_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfPropSearch.CustomColumnDisplayText
        Try
            ' Only date conditions compared with a literal value are reformatted. IS, IN and
            ' WITHIN rows are skipped, and so is a cell still showing the "any" text.
            If e.Column Is gvProfPropSearch.Columns("PROPERTYVALUE") And e.DisplayText <> My.Resources.Search_Any And Not (gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "IS" Or gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "IN" Or gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, "CRITERIA").ToString.ToUpper = "WITHIN") Then
                Dim strFormat As String = CStr(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, gvProfPropSearch.Columns("DATATYPE")))
                Dim dateTimeCustom As Date
                dateTimeCustom = Nothing
                If strFormat.ToUpper(Cl_En) = "DATE" Then
                    ' A DBNull or empty value returns early and keeps the default text.
                    If Not IsDBNull(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column)) Then
                        If gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column) <> "" Then
                            Try
                                dateTimeCustom = CDate(gvProfPropSearch.GetListSourceRowCellValue(e.ListSourceRowIndex, e.Column))
                            Catch ex As Exception
                                dateTimeCustom = Nothing
                            End Try
                        Else
                            Return
                        End If
                    Else
                        Return
                    End If
                    ' In VB, Nothing for a Date is its minimum value. A value that fails to parse,
                    ' or that equals that minimum, keeps its default display text.
                    If Not dateTimeCustom = Nothing Then
                        ' Shown as month/day/year without leading zeros, so 5 March appears as 3/5
                        ' followed by the four-digit year. The stored value is left unchanged.
                        e.DisplayText = dateTimeCustom.Month & "/" & dateTimeCustom.Day & "/" & dateTimeCustom.Year
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbkFlag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbkflag.CheckedChanged
        Try
            If Me.cbkflag.Checked = True Then
                Me.imgCmbFlag.Enabled = True
                ' Enabling the filter preselects the first flag. Setting -1 below clears the
                ' selection, so strFlagName becomes "".
                Me.imgCmbFlag.SelectedIndex = 0
                Me.lblflag.Enabled = True
            Else
                Me.imgCmbFlag.Enabled = False
                Me.lblflag.Enabled = False
                Me.imgCmbFlag.SelectedIndex = -1
            End If
            ' The search button state depends on the flag filter, so it is re-evaluated after
            ' every toggle.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub imgCmbFlag_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.EditValueChanged
    End Sub

    Private Sub imgCmbFlag_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgCmbFlag.SelectedIndexChanged
        Try
            ' Get Flag Name
            If Not Me.imgCmbFlag.SelectedItem Is Nothing Then
                ' The selected item's text is taken as the flag name.
                strFlagName = Me.imgCmbFlag.SelectedItem.ToString
            Else
                strFlagName = ""
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub chkProfileSearch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProfileSearch.CheckedChanged
        Try
            If chkProfileSearch.Checked = True Then
                btnAddPropCond.Enabled = True
                rdgProfileProp.Enabled = True
                gdProfilePropSearch.Enabled = True
                Me.LabelControl6.Enabled = True
                ' This is the default first condition. CONDITION is empty because no row comes
                ' before it to join with. "-99" matches the "Any" entry in the lookups.
                Dim drNew As DataRow = dtSearchProfile.NewRow()
                drNew("CONDITION") = ""
                drNew("PROFILENAME") = "-99"
                drNew("PROPERTYNAME") = "-99"
                drNew("CRITERIA") = "IS"
                drNew("DATATYPE") = ""
                drNew("PROPERTYVALUE") = My.Resources.Search_Any
                drNew("REMOVE") = My.Resources.icon_cross
                dtSearchProfile.Rows.Add(drNew)
                ' AcceptChanges marks the default row as unchanged.
                dtSearchProfile.AcceptChanges()
            Else
                btnAddPropCond.Enabled = False
                rdgProfileProp.Enabled = False
                gdProfilePropSearch.Enabled = False
                Me.LabelControl6.Enabled = False
                ' Unchecking drops every condition row, not just the default one.
                dtSearchProfile.Rows.Clear()
            End If
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub lkupOwner_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles lkupOwner.EditValueChanged
        Try
            ' If the key matches no row in the data source, strOwnerID keeps its previous value.
            If lkupOwner.EditValue = "" Then
                strOwnerID = ""
            Else
                Dim rowView As DataRowView = CType(lkupOwner.Properties.GetDataSourceRowByKeyValue(lkupOwner.EditValue), DataRowView)
                If Not rowView Is Nothing Then
                    strOwnerID = rowView.Item(1).ToString
                End If
            End If
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cbkversionnote_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbkversionnote.CheckedChanged
        Try
            ' The version choice stays usable while either version notes or file name search is
            ' checked.
            If cbkversionnote.Checked = True Then
                rdoVersion.Enabled = True
            ElseIf cbkFileName.Checked = True Then
                rdoVersion.Enabled = True
            Else
                rdoVersion.Enabled = False
            End If
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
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

    ''' <summary>The named periods a date index can be ("Is" criterion).</summary>
    Private dtdate As New DataTable

    ''' <summary>Finish needs a report name; the search page's changes keep it in step.</summary>
    Private Sub enable_disable_cmdsearch()
        btnfinish.Enabled = txtReportname.Text.Trim <> ""
    End Sub

    Public Sub GetProfile()
        Try
            Dim ds As DataSet = MainModule.objDB.cmdDataset("SELECT PROFILEID,PROFILENAME FROM PROFILE ORDER BY PROFILENAME")
            Dim dr As DataRow = ds.Tables(0).NewRow
            ' "-99" is the value of the leading "Any" entry, inserted at row 0 ahead of the sorted
            ' profile names.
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
            ' Hides the ID column so the dropdown shows profile names only.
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

    Public Sub FillPropertyLukups()
        Try
            Me.replkupProperty.Columns.Clear()
            Dim dsPropList As DataSet
            dsPropList = objDB.cmdDataset("SELECT P.PROPERTYID, p.PROPERTYNAME, p.DATATYPE  FROM PROPERTIES P ORDER BY PROPERTYNAME")
            Dim dr As DataRow
            dr = dsPropList.Tables(0).NewRow
            ' "-99" is the value behind "Any". Rows built in chkProfileSearch_CheckedChanged use
            ' the same value.
            dr("PROPERTYID") = "-99"
            dr("PROPERTYNAME") = My.Resources.Search_Any
            dr("DATATYPE") = ""
            ' "Any" is inserted at index 0 so it comes before the database rows.
            dsPropList.Tables(0).Rows.InsertAt(dr, 0)
            Me.replkupProperty.DataSource = dsPropList.Tables(0)

            Me.replkupProperty.PopulateColumns()
            Me.replkupProperty.Columns("PROPERTYID").Visible = False
            Me.replkupProperty.Columns("DATATYPE").Visible = False
            Me.replkupProperty.Columns("PROPERTYNAME").Caption = ""

            ' The lookup shows the name but stores PROPERTYID in the grid row.
            Me.replkupProperty.DisplayMember = dsPropList.Tables(0).Columns("PROPERTYNAME").ColumnName
            Me.replkupProperty.ValueMember = dsPropList.Tables(0).Columns("PROPERTYID").ColumnName

            Me.replkupProperty.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            Me.replkupProperty.HotTrackItems = True
            Me.replkupProperty.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoFilter
            Me.replkupProperty.NullText = ""
            Me.replkupProperty.ReadOnly = False

            Me.replkupProperty.ShowFooter = False
            Me.replkupProperty.ShowHeader = False

            ' Index 1 is PROPERTYNAME, going by the column order of the SELECT above.
            Me.replkupProperty.SortColumnIndex = 1

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The table is filled only once. Columns are added only when it has none and rows only when it
    ''' is empty, so repeated calls return the same rows without duplicates. dtdate must already be
    ''' assigned.
    ''' </summary>
    Private Function FilldtDate() As DataTable
        ' These columns are created on every call but added only the first time.
        Dim dtColD As New DataColumn("English", Type.GetType("System.String"))
        Dim dtColVD As New DataColumn("Reg_Lang", Type.GetType("System.String"))
        If dtdate.Columns.Count = 0 Then
            dtdate.Columns.Add(dtColD)
            dtdate.Columns.Add(dtColVD)
        End If
        If dtdate.Rows.Count = 0 Then
            Dim newRow As DataRow = dtdate.NewRow()
            ' Column 0 holds the fixed key and column 1 the localized label. Key checks should
            ' compare column 0.
            newRow(0) = "TODAY"
            newRow(1) = My.Resources.Search_Today
            dtdate.Rows.Add(newRow)

            Dim newRow8 As DataRow = dtdate.NewRow()
            newRow8(0) = "TOMORROW"
            newRow8(1) = My.Resources.Search_Tomorrow
            dtdate.Rows.Add(newRow8)

            Dim newRow1 As DataRow = dtdate.NewRow()
            newRow1(0) = "YESTERDAY"
            newRow1(1) = My.Resources.Search_Yesterday
            dtdate.Rows.Add(newRow1)

            Dim newRow2 As DataRow = dtdate.NewRow()
            newRow2(0) = "THISWEEK"
            newRow2(1) = My.Resources.Search_Thisweek
            dtdate.Rows.Add(newRow2)

            Dim newRow3 As DataRow = dtdate.NewRow()
            newRow3(0) = "LASTWEEK"
            newRow3(1) = My.Resources.Search_Lastweek
            dtdate.Rows.Add(newRow3)

            Dim newRow4 As DataRow = dtdate.NewRow()
            newRow4(0) = "NEXTWEEK"
            newRow4(1) = My.Resources.Search_Nextweek
            dtdate.Rows.Add(newRow4)


            Dim newRow5 As DataRow = dtdate.NewRow()
            newRow5(0) = "THISMONTH"
            newRow5(1) = My.Resources.Search_Thismonth
            dtdate.Rows.Add(newRow5)

            Dim newRow9 As DataRow = dtdate.NewRow()
            newRow9(0) = "NEXTMONTH"
            newRow9(1) = My.Resources.Search_Nextmonth
            dtdate.Rows.Add(newRow9)

            Dim newRow6 As DataRow = dtdate.NewRow()
            newRow6(0) = "LASTMONTH"
            newRow6(1) = My.Resources.Search_Lastmonth
            dtdate.Rows.Add(newRow6)

            ' The 3- and 6-month rows use fixed English labels, not resources.
            Dim newRowa10 As DataRow = dtdate.NewRow()
            newRowa10(0) = "NEXT3MONTHS"
            newRowa10(1) = "Next 3 months"
            dtdate.Rows.Add(newRowa10)

            Dim newRowa11 As DataRow = dtdate.NewRow()
            newRowa11(0) = "LAST3MONTHS"
            newRowa11(1) = "Last 3 months"
            dtdate.Rows.Add(newRowa11)

            Dim newRowa12 As DataRow = dtdate.NewRow()
            newRowa12(0) = "NEXT6MONTHS"
            newRowa12(1) = "Next 6 months"
            dtdate.Rows.Add(newRowa12)

            Dim newRowa13 As DataRow = dtdate.NewRow()
            newRowa13(0) = "LAST6MONTHS"
            newRowa13(1) = "Last 6 months"
            dtdate.Rows.Add(newRowa13)

            Dim newRow7 As DataRow = dtdate.NewRow()
            newRow7(0) = "THISYEAR"
            newRow7(1) = My.Resources.Search_Thisyear
            dtdate.Rows.Add(newRow7)

            Dim newRow17 As DataRow = dtdate.NewRow()
            newRow17(0) = "NEXTYEAR"
            newRow17(1) = My.Resources.Search_Nextyear
            dtdate.Rows.Add(newRow17)

            Dim newRow67 As DataRow = dtdate.NewRow()
            newRow67(0) = "LASTYEAR"
            newRow67(1) = My.Resources.Search_Lastyear
            dtdate.Rows.Add(newRow67)

            ' The last row is the "empty" choice, with the same resource text in both columns.
            Dim newRow10 As DataRow = dtdate.NewRow()
            newRow10(0) = My.Resources.strEmpty
            newRow10(1) = My.Resources.strEmpty
            dtdate.Rows.Add(newRow10)
        End If
        Return dtdate
    End Function

    ''' <summary>"Empty" is offered as a value only for an exact ("IS") match.</summary>
    Private Function show_emptycondition() As Boolean
        If gvProfPropSearch.FocusedRowHandle < 0 Then Return True
        Return CStr(gvProfPropSearch.GetRowCellValue(gvProfPropSearch.FocusedRowHandle, "CRITERIA")) = "IS"
    End Function

#End Region

End Class
