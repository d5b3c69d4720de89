' Runs a full-text search of stored documents for each line typed in the search box, and previews
' the results as one combined report. The run button first calls GenerateReport and then
' SetCriteria, which saves the chosen options as JSON in the user defaults; GetCriteria reads them
' back when the form loads. GenerateReport builds one search object per line and runs it on a
' worker task. It passes each resulting DataSet to FillSearchData, which drops files the user may
' not preview and flattens the rest into the table from BuildCOITable. One report is rendered per
' line, and all pages are collected into a single preview.
Imports MelranexBL
Imports DVCommon
Imports DevExpress.XtraReports.UI

Public Class frmCOISearch
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cmdClear_Click(sender As Object, e As EventArgs) Handles cmdClear.Click
        ' Resets every option to its default. Setting rdMatch to index 0 fires its
        ' SelectedIndexChanged handler, which enables the word-order group again.
        Try
            'clear all
            txtSearchFor.EditValue = Nothing
            rdMatch.SelectedIndex = 0
            rdWordOrder.SelectedIndex = 0
            ' 5 is the default proximity distance used for the "Near" word order.
            spnOrderwithin.Value = 5
            chkDocContent.Checked = False
            chkFilename.Checked = False
            chkDesc.Checked = False
            chkNotes.Checked = False
            chkIncludeCriteria.Checked = False
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    Private Sub cmdRunSearch_Click(sender As Object, e As EventArgs) Handles cmdRunSearch.Click
        Try
            ' EditValue is an Object, so Trim is late-bound. A whitespace-only entry is already
            ' turned into Nothing by txtSearchFor_EditValueChanged, and both cases stop here.
            If txtSearchFor.EditValue = Nothing OrElse txtSearchFor.EditValue.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Please enter search for.", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtSearchFor.Focus()
                Exit Sub
            End If

            ' GenerateReport is not awaited. SetCriteria therefore runs as soon as GenerateReport
            ' reaches its first Await, while the search is still in progress.
            GenerateReport()
            SetCriteria()
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    Private Sub frmCOISearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            cmdRunSearch.Appearance.BackColor = DevExpress.LookAndFeel.DXSkinColors.FillColors.Primary
            ' Restores the options saved on the last run. If anything fails, the error is logged
            ' and the controls keep their designer values.
            GetCriteria()
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current options under the COICriteria user property. SearchFields packs the four
    ''' checkbox states into one string with "♠" between them. For example, content and notes
    ''' checked gives "True♠False♠False♠True". GetCriteria depends on this exact order.
    ''' </summary>
    Private Sub SetCriteria()
        Try
            Dim objCOICrit As New COISearchCriteria
            objCOICrit.SearchFor = txtSearchFor.Text.Trim
            objCOICrit.Match = rdMatch.SelectedIndex
            objCOICrit.WordOrder = rdWordOrder.SelectedIndex
            objCOICrit.OrderWithin = spnOrderwithin.Value
            objCOICrit.SearchFields = chkDocContent.Checked & "♠" & chkFilename.Checked & "♠" & chkDesc.Checked & "♠" & chkNotes.Checked
            objCOICrit.IncludeSearch = chkIncludeCriteria.Checked
            Dim strCrit As String = ObjectToJson(objCOICrit)
            objUserDefaults.SetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.COICriteria, strCrit)
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses SetCriteria. The search text itself is not restored, so the box always starts
    ''' empty.
    ''' </summary>
    Private Sub GetCriteria()
        Try
            Dim strCrit = objUserDefaults.GetTagCodeValue(MelranexUserSettings.UserSettings.UserProperty.COICriteria, Nothing)
            Dim objCOICrit As COISearchCriteria = JsonToObject(Of COISearchCriteria)(strCrit)
            txtSearchFor.Text = Nothing
            rdMatch.SelectedIndex = objCOICrit.Match
            rdWordOrder.SelectedIndex = objCOICrit.WordOrder
            spnOrderwithin.Value = objCOICrit.OrderWithin
            ' Splitting on "♠" gives the four flags in the order SetCriteria wrote them. Each
            ' "True"/"False" string converts implicitly to Boolean when assigned to Checked.
            Dim strSearchFields() = objCOICrit.SearchFields.Split("♠"c)
            chkDocContent.Checked = strSearchFields(0)
            chkFilename.Checked = strSearchFields(1)
            chkDesc.Checked = strSearchFields(2)
            chkNotes.Checked = strSearchFields(3)
            chkIncludeCriteria.Checked = objCOICrit.IncludeSearch
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Defines the flat row shape that the report binds to. FillSearchData fills it, and
    ''' GenerateReport binds each column by name, so renaming a column here means updating both.
    ''' </summary>
    Private Function BuildCOITable() As DataTable
        Try
            Dim dtCOI As New DataTable("COIReport")
            dtCOI.Columns.Add("GroupName", GetType(String))
            dtCOI.Columns.Add("DocName", GetType(String))
            dtCOI.Columns.Add("Description", GetType(String))
            dtCOI.Columns.Add("FilePath", GetType(String))
            dtCOI.Columns.Add("OptField1", GetType(String))
            dtCOI.Columns.Add("OptField2", GetType(String))
            dtCOI.Columns.Add("Version", GetType(String))
            dtCOI.Columns.Add("ModifiedDate", GetType(Date))
            Return dtCOI
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts one raw search result into report rows. It first names the result tables by their
    ''' columns, because the DataSet arrives with unnamed tables. It then filters FILE rows by
    ''' preview rights and attaches grouping and optional property values from PROPVALUE. Any
    ''' exception returns an empty table, so that search still produces an empty report section.
    ''' </summary>
    Private Function FillSearchData(dstemp As DataSet, objCOI As COIReportSettings) As DataTable
        Try
            Dim dtCOI As DataTable = BuildCOITable()
            Dim dtSecurity As DataTable = New DataTable
            Dim bIsProps As Boolean = False
            If dstemp.Tables.Count > 0 Then
                For i = 0 To dstemp.Tables.Count - 1
                    ' The checks run in order, so a table with both FFID and FNAME is always named
                    ' FILE, even if it also has PROPERTYID.
                    If dstemp.Tables(i).Columns.Contains("FFID") And dstemp.Tables(i).Columns.Contains("FNAME") Then
                        dstemp.Tables(i).TableName = "FILE"
                    ElseIf dstemp.Tables(i).Columns.Contains("SECURITYID") Then
                        dstemp.Tables(i).TableName = "SECURITY"
                    ElseIf dstemp.Tables(i).Columns.Contains("PROPERTYNAME") Then
                        dstemp.Tables(i).TableName = "PROPERTIES"
                    ElseIf dstemp.Tables(i).Columns.Contains("FFID") And dstemp.Tables(i).Columns.Contains("PROPERTYID") Then
                        dstemp.Tables(i).TableName = "PROPVALUE"
                        bIsProps = True
                    End If
                    ' Reassigned on every pass. After the loop it holds the table named SECURITY,
                    ' or Nothing if no table had a SECURITYID column.
                    dtSecurity = dstemp.Tables("SECURITY")
                Next
            End If
            If dtSecurity Is Nothing Then dtSecurity = SecurityTableSchema()

            ' dsSecurityRight is shared outside this form and is only created here if absent. Each
            ' call merges this result's security rows into it, so it grows across searches.
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                Dim dtSecurityTemp As DataTable = New DataTable
                dtSecurityTemp = SecurityTableSchema()
                dsSecurityRight.Merge(dtSecurityTemp)
            End If
            dsSecurityRight.Merge(dtSecurity)

            Dim arlSeluserList As New ArrayList
            Dim strNamePath() As String
            ' Rows are checked for rights only when the user is not the owner. arlSeluserList
            ' caches security IDs that already passed the PREVIEW check, so later rows with the
            ' same ID skip the check. Rows that fail are left out of the report.
            For i As Long = 0 To dstemp.Tables("FILE").Rows.Count - 1
                If strUserId <> dstemp.Tables("FILE").Rows(i)("OWNERID") AndAlso Not arlSeluserList.Contains(dstemp.Tables("FILE").Rows(i)("SEID")) Then
                    Dim dtrIdRows() As DataRow = dtSecurity.Select("SECURITYID='" & dstemp.Tables("FILE").Rows(i)("SEID") & "'")
                    If Not FileFolderRight(dstemp.Tables("FILE").Rows(i)("SEID"), dstemp.Tables("FILE").Rows(i)("OWNERID"), MainModule.RIGHT.PREVIEW, Nothing, dtrIdRows) Then
                        Continue For
                    End If
                    arlSeluserList.Add(dstemp.Tables("FILE").Rows(i)("SEID"))
                End If

                If dstemp.Tables("FILE").Rows(i)("IDNAMEPATH").ToString <> "" Then
                    ' IDNAMEPATH is split on ">". The second part is a full path, and its folder
                    ' is kept below. For example, "7>C:\Docs\a.doc" gives "C:\Docs".
                    strNamePath = dstemp.Tables("FILE").Rows(i)("IDNAMEPATH").Split(">")
                End If

                Dim dr As DataRow = dtCOI.NewRow
                dr.Item("DocName") = dstemp.Tables("FILE").Rows(i)("FNAME")
                ' Blank descriptions are stored as DBNull so the report shows nothing rather than
                ' an empty string.
                dr.Item("Description") = IIf(String.IsNullOrEmpty(dstemp.Tables("FILE").Rows(i)("FDESC").ToString), DBNull.Value, dstemp.Tables("FILE").Rows(i)("FDESC").ToString)
                If dstemp.Tables("FILE").Rows(i)("IDNAMEPATH").ToString <> "" Then
                    dr.Item("FilePath") = strNamePath(1).Substring(0, strNamePath(1).LastIndexOf("\"))
                Else
                    dr.Item("FilePath") = DBNull.Value
                End If
                dr.Item("Version") = dstemp.Tables("FILE").Rows(i)("VERSIONS")
                dr.Item("ModifiedDate") = dstemp.Tables("FILE").Rows(i)("MDDATE")

                ' Gathers every PROPVALUE row for this file and the configured group property. The
                ' first non-blank value starts the cell, and later values are appended with
                ' commas. For example, values "A" and "B" give "A,B". A blank first value leaves
                ' the cell DBNull, so the next value starts it instead.
                If bIsProps AndAlso objCOI.GroupID <> "" Then
                    Dim dr1 = (From N In dstemp.Tables("PROPVALUE")
                               Where N("FFID") = dstemp.Tables("FILE").Rows(i)("FFID") And N("PROPERTYID") = objCOI.GroupID
                               Select N)

                    For Each item As DataRow In dr1
                        If dr.Item("GroupName") Is DBNull.Value Then
                            dr.Item("GroupName") = IIf(item("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, item("PROPERTYVALUE"))
                        ElseIf dtCOI.Columns("GroupName").DataType.ToString = "System.String" Then
                            dr.Item("GroupName") = dr.Item("GroupName") + "," + IIf(item("PROPERTYVALUE").ToString.Trim = "", "", item("PROPERTYVALUE"))
                        End If
                    Next
                End If
                ' Same merging as the group column, but for the first optional property.
                If objCOI.OptField1 <> "" Then
                    Dim dr1 = (From N In dstemp.Tables("PROPVALUE")
                               Where N("FFID") = dstemp.Tables("FILE").Rows(i)("FFID") And N("PROPERTYID") = objCOI.OptField1
                               Select N)

                    For Each item As DataRow In dr1
                        If dr.Item("OptField1") Is DBNull.Value Then
                            dr.Item("OptField1") = IIf(item("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, item("PROPERTYVALUE"))
                        ElseIf dtCOI.Columns("OptField1").DataType.ToString = "System.String" Then
                            dr.Item("OptField1") = dr.Item("OptField1") + "," + IIf(item("PROPERTYVALUE").ToString.Trim = "", "", item("PROPERTYVALUE"))
                        End If
                    Next

                End If
                ' Same merging again, for the second optional property.
                If objCOI.OptField2 <> "" Then
                    Dim dr1 = (From N In dstemp.Tables("PROPVALUE")
                               Where N("FFID") = dstemp.Tables("FILE").Rows(i)("FFID") And N("PROPERTYID") = objCOI.OptField2
                               Select N)

                    For Each item As DataRow In dr1
                        If dr.Item("OptField2") Is DBNull.Value Then
                            dr.Item("OptField2") = IIf(item("PROPERTYVALUE").ToString.Trim = "", DBNull.Value, item("PROPERTYVALUE"))
                        ElseIf dtCOI.Columns("OptField2").DataType.ToString = "System.String" Then
                            dr.Item("OptField2") = dr.Item("OptField2") + "," + IIf(item("PROPERTYVALUE").ToString.Trim = "", "", item("PROPERTYVALUE"))
                        End If
                    Next
                End If
                dtCOI.Rows.Add(dr)
            Next

            ' The DataSet is disposed here, after its rows have been copied into dtCOI.
            ' GenerateReport disposes the same object again later in its loop.
            dstemp.Dispose()
            'physically fire a memory refresh to cleanup memory
            objDB.MemoryRefresh()
            Return dtCOI
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
            ' Returns a fresh empty table so the caller can still bind and render a report for
            ' this search.
            Return BuildCOITable()
        End Try
    End Function

    Private Sub cmdReportSettings_Click(sender As Object, e As EventArgs) Handles cmdReportSettings.Click
        Try
            Dim objSettings As New frmCOISettings
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
            ' explicitly.
            objSettings.ShowDialog()
            objSettings.Dispose()
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Word order only applies to "All words" (index 0). For any other match mode, the group is
    ''' disabled and forced to index 2, "Any order". GenerateReport then sends CONDFLG 0 with no
    ''' proximity distance.
    ''' </summary>
    Private Sub rdMatch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rdMatch.SelectedIndexChanged
        Try
            If rdMatch.SelectedIndex = 0 Then
                gpWordOrder.Enabled = True
            Else
                gpWordOrder.Enabled = False
                rdWordOrder.SelectedIndex = 2
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    Private Sub txtSearchFor_EditValueChanged(sender As Object, e As EventArgs) Handles txtSearchFor.EditValueChanged
        Try
            ' Normalises whitespace-only text to Nothing so the empty-input check in cmdRunSearch
            ' catches it.
            If txtSearchFor.Text.Trim = "" Then
                txtSearchFor.Text = Nothing
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait dialog, runs one search per non-empty line of the search box, and previews all
    ''' the results. Every exit path closes the wait dialog.
    ''' </summary>
    Private Async Function GenerateReport() As Task(Of Boolean)
        WaitDialogFrm("Preparing report...", Nothing)
        Try
            ' The report settings (group and optional property IDs, names, logo, organisation
            ' name) are read fresh from SERVERSETTINGS on each run.
            Dim strCOISetting As String = objDB.cmdExecuteScalar("SELECT TAGVAL FROM SERVERSETTINGS WHERE TAGNAME='COIRPTSETTINGS'", False)
            Dim objCOI As COIReportSettings = JsonToObject(Of COIReportSettings)(strCOISetting)

            Dim lstSearchResult As New ArrayList
            ' Each non-empty line becomes a separate search and a separate report section. Blank
            ' lines are dropped, so strSearch and lstSearchResult stay index-aligned.
            Dim strSearch() As String = txtSearchFor.Text.Split(New String() {Environment.NewLine, vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            For Each srch As String In strSearch
                Dim objS As New Search
                ' The search object takes "Y"/"N" strings for each field it should look in.
                ' Version search is always off.
                If chkFilename.Checked Then
                    objS.SFNAME = "Y"
                Else
                    objS.SFNAME = "N"
                End If
                If chkDesc.Checked Then
                    objS.SDESC = "Y"
                Else
                    objS.SDESC = "N"
                End If
                If chkDocContent.Checked Then
                    objS.SCONT = "Y"
                Else
                    objS.SCONT = "N"
                End If
                objS.SVERSION = "N"
                If chkNotes.Checked Then
                    objS.SNOTE = "Y"
                Else
                    objS.SNOTE = "N"
                End If

                'For COI report
                '0- Cond Or 1- Cond And  2-Near, any order
                '1 - Exact phrase  "world peace"
                '0-Or  1-And  +-and *Near within
                If rdMatch.SelectedIndex = 0 Then
                    objS.CONDFLG = 1   'And 
                Else
                    objS.CONDFLG = 0 ' OR
                End If

                If rdWordOrder.SelectedIndex = 1 Then 'Exact order
                    objS.CONDFLG = 2
                    srch = """" & srch & """"
                End If
                If rdWordOrder.SelectedIndex = 0 Then 'Near
                    objS.CONDFLG = 2
                    ' For "Near", the spinner value becomes the proximity distance. Every other
                    ' word order sends -1.
                    objS.COI_Near = spnOrderwithin.EditValue
                    ' Text-in-file search is only filled when document contents is checked.
                    If chkDocContent.Checked Then
                        objS.PS_TEXTINFILE = srch
                    Else
                        objS.PS_TEXTINFILE = ""
                    End If

                Else
                    objS.COI_Near = -1
                    If chkDocContent.Checked Then
                        objS.PS_TEXTINFILE = srch
                    Else
                        objS.PS_TEXTINFILE = ""
                    End If
                End If

                objS.SPATH = "MELRANEX"
                objS.FILECREATED = ""
                objS.CHECKEDBY = ""
                objS.FROM_DT = ""
                objS.THROUGH_DT = ""
                objS.FILEMODE = ""
                objS.DAYS = -1
                objS.SIZEMODE = ""
                objS.FSIZE = ""
                objS.OWNERID = ""
                objS.SFOLDERFILE = 1
                objS.NamePathRequired = objCOI.IncludePath
                objS.Archived = True
                objS.UserID = strUserId
                objS.ShowRetentionRecords = False
                objS.SPROFILE = "0"
                objS.VERSION = 0
                objS.FLAGNAME = ""
                objS.SEARCHTEXT = srch
                objS.TYPEOFSEARCH = "1"
                objS.PS_CRDTCRITERIA = ""
                objS.PS_CRDTVALUE = ""
                objS.PS_MDDTCRITERIA = ""
                objS.PS_MDDTVALUE = ""
                objS.PS_DOCID = ""
                objS.SRCH_IN_CURNT_FOLDER = False
                objS.CalledFrom = Search.eCalledFrom.COI
                objS.COI = True
                Dim strPropIDs As String = ""
                ' The property IDs are joined with commas in group, field 1, field 2 order. If
                ' GroupID is blank, the string starts with a comma, for example ",P1,P2".
                If objCOI.GroupID <> "" Then strPropIDs = objCOI.GroupID
                If objCOI.OptField1 <> "" Then strPropIDs &= "," & objCOI.OptField1
                If objCOI.OptField2 <> "" Then strPropIDs &= "," & objCOI.OptField2

                objS.COI_PROPIDs = strPropIDs

                ' The database search runs on a worker task so the UI thread stays free. Each line
                ' is awaited before the next one starts, so searches run one at a time.
                Dim tskSearch As Task(Of DataSet) = Task.Run(Function() objS.SetSearchQueryFromDB())
                Await tskSearch
                Dim dst As New DataSet
                dst = tskSearch.Result
                lstSearchResult.Add(dst)
            Next
            Dim xrReport As New XtraReport
            ' Builds and renders one rptCOISearch per search line, then copies its pages into
            ' xrReport so the preview shows every line in sequence.
            For itemIndex As Short = 0 To lstSearchResult.Count - 1
                Dim dt As DataTable = FillSearchData(lstSearchResult(itemIndex), objCOI)
                Dim rpt As New rptCOISearch
                rpt.DataSource = dt
                rpt.DataMember = ""
                Try
                    'Handle logo
                    Dim imageBytes As Byte() = Convert.FromBase64String(objCOI.Logo)
                    Using stream As New System.IO.MemoryStream(imageBytes)
                        Using img As Image = Image.FromStream(stream)
                            rpt.xrLogo.Image = New Bitmap(img)
                        End Using
                    End Using
                Catch ex As Exception

                End Try
                rpt.xrFirmName.Text = objCOI.OrgName
                ' This uses the unquoted line from strSearch, so exact-order searches are shown
                ' without the added quotes.
                rpt.xrSearchfor.Text = strSearch(itemIndex)
                rpt.xrGenerated.Text = "Generated: " & Now.ToString("g")
                If rdMatch.SelectedIndex = 0 Then rpt.xrMatch.Text = "All words" Else rpt.xrMatch.Text = "Any word"
                If rdWordOrder.SelectedIndex = 0 Then
                    rpt.xrWordOrder.Text = "Near, Within " & spnOrderwithin.Value
                ElseIf rdWordOrder.SelectedIndex = 1 Then
                    rpt.xrWordOrder.Text = "Exact order"
                Else
                    rpt.xrWordOrder.Text = "Any order"
                End If

                Dim searchFields As New List(Of String)
                If chkDocContent.Checked Then searchFields.Add("Document contents")
                If chkFilename.Checked Then searchFields.Add("Filename")
                If chkDesc.Checked Then searchFields.Add("Description")
                If chkNotes.Checked Then searchFields.Add("Notes")


                Dim searchFieldsString As String = String.Join(", ", searchFields)
                rpt.xrSearchfields.Text = searchFieldsString
                rpt.xrSearchCriteriaLabel.Visible = chkIncludeCriteria.Checked
                rpt.xtSearchCriteria.Visible = chkIncludeCriteria.Checked

                ' Grouping is only added when a group property is configured. Otherwise the group
                ' header band is hidden.
                If objCOI.GroupID <> "" Then
                    rpt.xrGroupIndexName.Text = objCOI.GroupName & ": "
                    rpt.GroupHeader1.GroupFields.Add(New GroupField("GroupName"))
                    rpt.xrGroupName.DataBindings.Add("Text", dt, "GroupName")
                Else
                    rpt.GroupHeader1.Visible = False
                End If

                If objCOI.OptField1 <> "" Then
                    rpt.xrOptField1Caption.Text = objCOI.OptField1Name
                    rpt.xrOptField1.DataBindings.Add("Text", dt, "OptField1")
                Else
                    rpt.xrOptField1Caption.Text = ""
                    rpt.xrOptField1.Visible = False
                End If
                If objCOI.OptField2 <> "" Then
                    rpt.xrOptField2Caption.Text = objCOI.OptField2Name
                    rpt.xrOptField2.DataBindings.Add("Text", dt, "OptField2")
                Else
                    rpt.xrOptField2Caption.Text = ""
                    rpt.xrOptField2.Visible = False
                End If
                ' When only the second optional field is set, the first column is shrunk to zero
                ' width. The second column then moves into its position so no gap is left.
                If objCOI.OptField1 = "" And objCOI.OptField2 <> "" Then
                    rpt.xrOptField1Caption.WidthF = 0
                    rpt.xrOptField1.WidthF = 0
                    rpt.xrOptField2Caption.LeftF = rpt.xrOptField1Caption.LeftF
                    rpt.xrOptField2.LeftF = rpt.xrOptField1.LeftF
                End If
                rpt.xrDocument.DataBindings.Add("Text", dt, "DocName")
                rpt.xrDesc.DataBindings.Add("Text", dt, "Description")
                rpt.xrPath.DataBindings.Add("Text", dt, "FilePath")
                rpt.xrVer.DataBindings.Add("Text", dt, "Version")
                rpt.xrModified.DataBindings.Add("Text", dt, "ModifiedDate", "{0:d}")
                rpt.xrRunBy.Text = "Run by: " & strUserFullName

                ' The pages are rendered now, while dt is still alive. The table and DataSet can
                ' then be disposed before the next search.
                rpt.CreateDocument()
                xrReport.Pages.AddRange(rpt.Pages)

                dt.Dispose()
                CType(lstSearchResult(itemIndex), DataSet).Dispose()
            Next
            lstSearchResult.Clear()

            ' The wait dialog is closed before the modal preview opens; otherwise it would stay on
            ' screen while the preview is shown.
            WaitDialogFormClose(False)
            Dim printTool As ReportPrintTool = New ReportPrintTool(xrReport)
            printTool.ShowPreviewDialog()

        Catch ex As Exception
            ' Closes the wait dialog on failure too, so a failed search does not leave it open.
            WaitDialogFormClose(False)
            WriteLogError(LogLocation.DB, ex)
        End Try
    End Function

End Class
