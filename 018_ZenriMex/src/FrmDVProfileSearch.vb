' Hosts a profile-search control and turns the criteria entered in it into a configured frmSearch,
' which then either runs the search at once or fills a saved search. The parameterised constructor
' passes connection and user settings into the embedded control. Its edit and refine flags later
' choose between two paths in the save handler: overwriting an existing saved search, or opening
' the save dialog. FillSearchForm is shared by the search and save/refine buttons and closes this
' form when it finishes. Load, Cancel and Closing all make sure the main window's selected tab is
' a "<Search>" page, and they restore the main window's toolbar and panel state.
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors


Public Class frmDVProfileSearch
    ''' <summary>
    ''' Set only by the parameterised constructor, so they stay False when the parameterless one is
    ''' used. The save/refine handler reads them to decide whether to overwrite an existing saved
    ''' search.
    ''' </summary>
    Dim blnrefine, blnedit As Boolean

    ''' <summary>
    ''' Runs only the designer setup and gives the embedded control no connection string, user or
    ''' saved search.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Configures the embedded control from shared main-window state before the form is shown.
    ''' dssavesrch goes to the control, while blnedt and blnrefn are kept for the save/refine
    ''' handler.
    ''' </summary>
    Public Sub New(ByVal dssavesrch As DataSet, ByVal blnedt As Boolean, ByVal blnrefn As Boolean)
        ' This call is required by the designer.
        InitializeComponent()
        Dim strCon As String

        ' Builds the SQL connection string from the shared server, password and database globals,
        ' and the control uses it for its own queries.
        strCon = DVCommon.ModMain.GetSQLConnectionStringBuilder(strDBServerName, "DVSBSA", dbPwd, dbName, "True", "True", Nothing, Nothing, "True")
        DvProfileSearch1.ConString = strCon
        DvProfileSearch1.ScaleFactor = objMain.scaleFactor
        DvProfileSearch1.StrUserID = strUserId
        DvProfileSearch1.dsSaveSearch = dssavesrch
        blnedit = blnedt
        DvProfileSearch1.ImgFlag = objMain.ImgFlag
        blnrefine = blnrefn
    End Sub

    ''' <summary>
    ''' Re-enables the main window and makes the current tab a search page before closing. Closing
    ''' the form also raises the Closing handler, which runs the same tab check again.
    ''' </summary>
    Private Sub DvProfileSearch1_btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DvProfileSearch1.btnCancel_Click
        Try
            objMain.Enabled = True
            ' When the selected tab is not tagged "<Search>", a new page is added and the page at
            ' Count - 2 is selected. With 5 pages after the add, that is index 3, which is renamed
            ' "3" and tagged so later checks find it.
            If Not CType(objMain.tcmain.SelectedTabPage.Tag, String) = "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex.ToString
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
                objMain.tbtnSaveSearch.Enabled = False
            End If
            Me.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Copies the control's criteria into a new frmSearch. When blncallsavesearch is True it calls
    ''' FillSaveSearch; otherwise it runs the search through cmdSearch_Click. Either way this form
    ''' is closed afterwards, even when called from the save/refine handler, which goes on using
    ''' shared state.
    ''' </summary>
    Private Sub FillSearchForm(ByVal blncallsavesearch As Boolean)
        Try
            Dim frmsrch As frmSearch
            Dim gdProfileDataSrc As DataTable
            frmsrch = New frmSearch(">", False, False)
            frmsrch.blnFromReport = False
            frmsrch.blnFromProfileSearch = True
            frmsrch.strreportid = ""
            frmsrch.rdoOption.SelectedIndex = 2

            Dim drarr() As DataRow
            Dim gdContentDataSrc As DataTable
            gdContentDataSrc = DvProfileSearch1.gdContentSearchDataSource
            ' A non-empty VALUE in the DV0008 row sets PS_DOCID and skips every other criterion;
            ' the Else branch at the end clears all the checkboxes.
            drarr = gdContentDataSrc.Select("ID='DV0008'")
            Dim blnDocid As Boolean = False

            If drarr.Length > 0 Then
                If Not drarr(0)("VALUE").ToString = "" Then
                    blnDocid = True
                    frmsrch.PS_DOCID = drarr(0)("VALUE").ToString

                End If
            End If
            If blnDocid = False Then
                ' Each content row is matched by its ID, so row order only matters for fields that
                ' more than one ID writes to.
                For Each drsearch As DataRow In gdContentDataSrc.Rows
                    If drsearch("ID").ToString = "DV0001" Then
                        If Not drsearch("VALUE").ToString = "" Then
                            frmsrch.cbkFileName.Checked = True
                            frmsrch.cbkDescription.Checked = True
                            frmsrch.cbkversionnote.Checked = True
                            frmsrch.ChkAnnotation.Checked = True
                            frmsrch.mruSearchText.Text = drsearch("VALUE").ToString
                            frmsrch.rdoOption.SelectedIndex = 2
                        Else
                            frmsrch.cbkFileName.Checked = False
                            frmsrch.cbkDescription.Checked = False
                            frmsrch.cbkversionnote.Checked = False
                            frmsrch.ChkAnnotation.Checked = False
                            frmsrch.mruSearchText.Text = ""
                        End If

                    End If

                    ' A non-empty DV0004 value turns on search-inside-file and passes the text
                    ' through PS_TEXTINFILE.
                    If drsearch("ID").ToString = "DV0004" Then
                        If Not drsearch("VALUE").ToString = "" Then
                            frmsrch.cbkInsideFile.Checked = True
                            frmsrch.PS_TEXTINFILE = drsearch("VALUE").ToString
                        Else
                            frmsrch.cbkInsideFile.Checked = False
                            frmsrch.PS_TEXTINFILE = ""
                        End If

                    End If

                    ' Both DV0005 and DV0006 check cbkDate and take their criterion from CRITERIA
                    ' and their value from VALUE1, not VALUE. An empty DV0006 clears only its own
                    ' criterion and value and leaves the checkbox as it was.
                    If drsearch("ID").ToString = "DV0005" Then
                        If Not drsearch("VALUE").ToString = "" Then
                            frmsrch.cbkDate.Checked = True
                            frmsrch.PS_CRDTCRITERIA = drsearch("CRITERIA").ToString
                            frmsrch.PS_CRDTVALUE = drsearch("VALUE1").ToString
                        Else
                            frmsrch.cbkDate.Checked = False
                            frmsrch.PS_CRDTCRITERIA = ""
                            frmsrch.PS_CRDTVALUE = ""
                        End If
                    End If
                    If drsearch("ID").ToString = "DV0006" Then
                        If Not drsearch("VALUE").ToString = "" Then
                            frmsrch.cbkDate.Checked = True
                            frmsrch.PS_MDDTCRITERIA = drsearch("CRITERIA").ToString
                            frmsrch.PS_MDDTVALUE = drsearch("VALUE1").ToString
                        Else
                            frmsrch.PS_MDDTCRITERIA = ""
                            frmsrch.PS_MDDTVALUE = ""
                        End If
                    End If
                    ' An empty DV0007 value changes nothing, so the flag settings keep whatever
                    ' frmSearch started with.
                    If drsearch("ID").ToString = "DV0007" Then
                        If Not drsearch("VALUE").ToString = "" Then
                            frmsrch.cbkflag.Checked = True
                            frmsrch.imgCmbFlag.EditValue = drsearch("VALUE").ToString
                            frmsrch.strFlagName = drsearch("VALUE").ToString
                        End If
                    End If

                Next
                frmsrch.rdoVersion.SelectedIndex = 0

                ' Scopes the search to the "DV" root, with an empty second path element, and shows
                ' openVaultMainNodeName on the path button.
                frmsrch.strSearchPath(0) = "DV"
                frmsrch.strSearchPath(1) = ""
                frmsrch.btnEdit.Text = openVaultMainNodeName
                frmsrch.btnEdit.Tag = "DV"
                frmsrch.cmbsearchfor.SelectedIndex = 1
                frmsrch.chkProfileSearch.Checked = True
                frmsrch.rdgProfileProp.SelectedIndex = 0
                frmsrch.cmbsearchfor.SelectedIndex = 1
                frmsrch.chkArchive.Checked = False
                'Fill Profile property in search window

                Dim rwCounter As Integer = 0
                gdProfileDataSrc = DvProfileSearch1.gdProfileDataSource
                Dim blnsearchpr As Boolean = False
                ' Profile criteria are used only when the profile grid exists and the selected
                ' profile is not "PF-999". The first pass only checks whether any PROPERTYVALUE is
                ' non-blank after trimming.
                If Not gdProfileDataSrc Is Nothing AndAlso Not DvProfileSearch1.ProfileID = "PF-999" Then
                    For Each drSRCH As DataRow In gdProfileDataSrc.Rows

                        If Not drSRCH("PROPERTYVALUE").ToString.Trim = "" Then
                            blnsearchpr = True
                        End If
                    Next
                    If blnsearchpr Then
                        frmsrch.chkProfileSearch.Checked = True
                        ' Only properties with a non-blank value become rows. The first one
                        ' overwrites the existing row 0 of dtSearchProfile and later ones are
                        ' appended. With three filled properties, row 0 is reused and two rows are
                        ' added, for three rows in total.
                        For Each drSRCH As DataRow In gdProfileDataSrc.Rows
                            If Not drSRCH("PROPERTYVALUE").ToString.Trim = "" Then
                                blnsearchpr = True
                                Dim drSRCHRow As DataRow

                                If rwCounter = 0 Then
                                    drSRCHRow = frmsrch.dtSearchProfile.Rows(0)
                                Else
                                    drSRCHRow = frmsrch.dtSearchProfile.NewRow
                                End If

                                drSRCHRow("PROFILENAME") = DvProfileSearch1.ProfileID
                                drSRCHRow("DATATYPE") = drSRCH("DATATYPE")
                                drSRCHRow("PROPERTYNAME") = drSRCH("PROPERTYID")

                                ' Derives the criterion from the data type: TEXT gives CONTAINS;
                                ' STATIC gives IS and is passed on as Text; DATE and NUMERIC keep
                                ' their own CRITERIA; any other type gives "=".
                                If drSRCH("DATATYPE").ToString.ToUpperInvariant = "TEXT" Then
                                    drSRCHRow("CRITERIA") = "CONTAINS"
                                ElseIf drSRCH("DATATYPE").ToString.ToUpperInvariant = "STATIC" Then
                                    drSRCHRow("CRITERIA") = "IS"
                                    drSRCHRow("DATATYPE") = "Text"
                                ElseIf drSRCH("DATATYPE").ToString.ToUpperInvariant = "DATE" Or drSRCH("DATATYPE").ToString.ToUpperInvariant = "NUMERIC" Then
                                    drSRCHRow("CRITERIA") = drSRCH("CRITERIA")
                                Else
                                    drSRCHRow("CRITERIA") = "="
                                End If
                                If drSRCH("DATATYPE").ToString.ToUpperInvariant = "DATE" Then
                                    ' For the =, < and > date criteria, PROPERTYVALUE1 is parsed
                                    ' and rewritten as month/day/year without leading zeros, so
                                    ' month 3 and day 7 become "3/7/" followed by the year. A
                                    ' parse failure throws into the Catch below, and no search is
                                    ' run.
                                    If drSRCH("CRITERIA") = "=" Or drSRCH("CRITERIA") = "<" Or drSRCH("CRITERIA") = ">" Then
                                        Dim dt As DateTime = DateTime.Parse(drSRCH("PROPERTYVALUE1").ToString())
                                        drSRCHRow("PROPERTYVALUE") = dt.Month & "/" & dt.Day & "/" & dt.Year
                                    Else
                                        drSRCHRow("PROPERTYVALUE") = drSRCH("PROPERTYVALUE1").ToString
                                    End If
                                ElseIf drSRCH("DATATYPE").ToString.ToUpperInvariant = "NUMERIC" Then
                                    drSRCHRow("PROPERTYVALUE") = drSRCH("PROPERTYVALUE1").ToString
                                Else
                                    drSRCHRow("PROPERTYVALUE") = IIf(drSRCH("PROPERTYVALUE").ToString.Trim = "", My.Resources.Search_Any, drSRCH("PROPERTYVALUE").ToString.Trim)
                                End If

                                ' A blank CONDITION defaults to AND; any other value is
                                ' upper-cased, so "or" becomes "OR".
                                If drSRCH("CONDITION").ToString = "" Then
                                    drSRCHRow("CONDITION") = "AND"
                                Else
                                    drSRCHRow("CONDITION") = drSRCH("CONDITION").ToString.ToUpperInvariant()
                                End If
                                If rwCounter <> 0 Then
                                    frmsrch.dtSearchProfile.Rows.Add(drSRCHRow)
                                End If
                                ' Calling AcceptChanges after each row leaves the table with no
                                ' pending changes, including the edited row 0.
                                frmsrch.dtSearchProfile.AcceptChanges()
                                rwCounter = rwCounter + 1
                            End If
                        Next
                    Else
                        frmsrch.chkProfileSearch.Checked = False
                    End If

                Else
                    blnsearchpr = False
                    frmsrch.chkProfileSearch.Checked = False
                End If
                frmsrch.gdProfilePropSearch.DataSource = frmsrch.dtSearchProfile
            Else
                frmsrch.cbkFileName.Checked = False
                frmsrch.cbkDescription.Checked = False
                frmsrch.cbkversionnote.Checked = False
                frmsrch.ChkAnnotation.Checked = False
                frmsrch.cbkInsideFile.Checked = False
                frmsrch.cbkDate.Checked = False
                frmsrch.cbkflag.Checked = False
                frmsrch.rdoVersion.SelectedIndex = 0

                frmsrch.strSearchPath(0) = "DV"
                frmsrch.strSearchPath(1) = ""
                frmsrch.btnEdit.Text = openVaultMainNodeName
                frmsrch.btnEdit.Tag = "DV"
                frmsrch.cmbsearchfor.SelectedIndex = 1
                frmsrch.chkArchive.Checked = False
                frmsrch.chkProfileSearch.Checked = False

            End If
            ' Resets the shared flag before the search starts. The Closing handler reads this flag
            ' to decide whether the toolbar's save-search button may be enabled.
            blnSearchThread = False
            If blncallsavesearch = True Then
                frmsrch.FillSaveSearch()
            Else
                Call frmsrch.cmdSearch_Click(Nothing, Nothing)
            End If


            frmsrch = Nothing
            Me.Close()
            Exit Sub



        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the search form in saved-search mode first. When the form was opened for editing and
    ''' not refining, it overwrites the saved search identified by strSaveSearchNo; otherwise it
    ''' opens the save dialog.
    ''' </summary>
    Private Sub DvProfileSearch1_btnSaveRefineSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DvProfileSearch1.btnSaveRefineSearch_Click
        Try

            FillSearchForm(True)
            ' Stops quietly when the shared dsSaveSearch is Nothing after FillSearchForm has run.
            If dsSaveSearch Is Nothing Then Exit Sub
            If blnrefine = False And blnedit Then
                Dim frmsvesrch As frmSaveSearch
                Dim ds As DataSet
                frmsvesrch = New frmSaveSearch(False, True)
                ' Loads the saved search by number, with single quotes doubled before they are
                ' placed in the SQL literal.
                ds = objDB.cmdDataset("SELECT * FROM SAVESEARCH WHERE SSNO ='" & Replace(strSaveSearchNo, "'", "''") & "'")
                Dim IsMe As Boolean = False
                ' An admin may always overwrite. Anyone else must match the stored SOWNER,
                ' otherwise message A49 is shown and nothing is saved.
                If blnIsAdmin = True Then
                    IsMe = True
                ElseIf ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0).Item("SOWNER") = strUserId Then
                    IsMe = True
                End If
                If IsMe Then
                Else
                    XtraMessageBox.Show(me, Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    frmsvesrch.Dispose()
                    Exit Sub
                End If
                ' Copies the stored name, security and show-criteria settings into the dialog
                ' without showing it. SECURITY "0" selects index 0 and any other value selects 1,
                ' and only "Y" ticks show-criteria. When no row is found, the form closes without
                ' saving.
                If ds.Tables(0).Rows.Count > 0 Then
                    frmsvesrch.tbxSavesearch.Text = ds.Tables(0).Rows(0).Item("SSNAME").ToString
                    If ds.Tables(0).Rows(0).Item("SECURITY") = "0" Then
                        frmsvesrch.rdgSecurity.SelectedIndex = 0
                    Else
                        frmsvesrch.rdgSecurity.SelectedIndex = 1
                    End If
                    If ds.Tables(0).Rows(0).Item("SHOWCRITERIA") = "Y" Then
                        frmsvesrch.chkShowCriteria.Checked = True
                    Else
                        frmsvesrch.chkShowCriteria.Checked = False
                    End If
                Else
                    Me.Close()
                    frmsvesrch.Dispose()
                    Exit Sub
                End If
                ' Saves under the stored name, trimmed, and then shows confirmation message A292.
                frmsvesrch.SaveSearch(frmsvesrch.tbxSavesearch.Text.Trim)
                frmsvesrch.Dispose()
                XtraMessageBox.Show(me, Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                Dim frmsvesrch As frmSaveSearch
                frmsvesrch = New frmSaveSearch(False, False)
                ' Confirmation A292 is shown only when the user confirms the save dialog with OK.
                If frmsvesrch.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    XtraMessageBox.Show(me, Message("A292"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                frmsvesrch.Dispose()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the search straight away; FillSearchForm closes this form afterwards.
    ''' </summary>
    Private Sub DvProfileSearch1_btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DvProfileSearch1.btnSearch_Click
        Try
            FillSearchForm(False)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the selected profile ID, joined with "♠" and 1, as the user's SearchSelectedProfile
    ''' setting. It then re-enables the main window and makes sure a search tab is selected.
    ''' </summary>
    Private Sub frmDVProfileSearch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            objUserDefaults.SetTagCodeValue(MelranexBL.MelranexUserSettings.UserSettings.UserProperty.SearchSelectedProfile, DvProfileSearch1.ProfileID & "♠" & 1)
            objMain.Enabled = True
            If Not CType(objMain.tcmain.SelectedTabPage.Tag, String) = "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex.ToString
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
                objMain.tbtnSaveSearch.Enabled = False
            End If
            ' The inner Try lets toolbar and tab failures be logged on their own, after the
            ' setting has already been stored.
            Try
                ' After a search started from this form, the save-search button is enabled only if
                ' the search was not already a saved one and the selected tab holds result
                ' controls.
                If blnSearchThread = True Then
                    If blnSaveSearch = True Then
                        objMain.tbtnSaveSearch.Enabled = False
                    Else
                        If objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                            objMain.tbtnSaveSearch.Enabled = True
                        Else
                            objMain.tbtnSaveSearch.Enabled = False
                        End If
                    End If
                End If
                ' A second check that adds a search tab when needed, this time leaving the
                ' save-search button as set just above.
                If Not CType(objMain.tcmain.SelectedTabPage.Tag, String) = "<Search>" Then
                    objMain.AddTabPage()
                    objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                    objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                    objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex.ToString
                    objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                    objMain.tcmain.SelectedTabPage.Controls.Clear()
                    objMain.setTabPageImage()
                End If
                ' Turns the main window's search-related controls back on when the form closes.
                objMain.enable_disableonsearch(True)
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error = True Then
                    MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
                End If
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the main window for a new profile search and tags the new tab before selecting it.
    ''' It also turns off save-search, styles the search box as an empty placeholder, clears the
    ''' bottom tabs and profile panel, and disables profile and note editing.
    ''' </summary>
    Private Sub frmDVProfileSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If Not CType(objMain.tcmain.SelectedTabPage.Tag, String) = "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Tag = "<Search>"
                objMain.tcmain.TabPages(objMain.tcmain.TabPages.Count - 2).Controls.Clear()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex.ToString
                objMain.setTabPageImage()
            End If
            objMain.tbtnSaveSearch.Enabled = False
            LoadApplicationIcon(Me)
            strsearchText = ""

            ' Verdana 8.25 italic in light grey, together with the emptied edit value, gives the
            ' main search box its empty look.
            objMain.repbtnSearch.Appearance.Font = New Font("Verdana", 8.25!, FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
            objMain.repbtnSearch.Appearance.ForeColor = Color.LightGray
            objMain.tbtnSearchMain.EditValue = ""
            blnSaveSearch = False

            objMain.ClearBottomTabs()
            blnthumbnail = False
            blnClickOnGrid = False
            objMain.visibility_GnrlTb_Bottom()

            objMain.ProfPropRightPanel.clear_PropGrid()
            ' Clears the profile lookup for the current user before the panel is made read-only
            ' and its lookup hidden.
            objMain.ProfPropRightPanel.clear_lkpProfile(strUserId, connectionString)
            objMain.ProfPropRightPanel.AllowEdit = False
            objMain.ProfPropRightPanel.Show_lkpProfile = False
            objMain.cmdEditProfile.Image = My.Resources.editProfile
            objMain.cmdEditProfile.ToolTip = My.Resources.Profile_Hint
            objMain.DocNoteWindow.EnableEditButton = False
            objMain.picNewTask.Enabled = False

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            End If
        End Try
    End Sub
End Class
