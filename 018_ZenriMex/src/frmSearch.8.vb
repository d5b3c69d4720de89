' Turns the search dialog's current settings into one SAVESEARCH row, plus SSPROFILE rows for
' profile criteria, in the in-memory dsSaveSearch dataset. Both tables are keyed by the name of
' the main window's selected tab page, so each tab keeps at most one saved search. The event
' handlers keep shared fields (strOwnerID, strCheckoutby, strDateCond, blnAllVersion,
' strSearchPath) in step with the controls, and FillSaveSearch later reads those fields instead of
' the raw control values. The Closing handler sets the main window's Save Search button and makes
' sure the selected tab is tagged as a search tab.
Imports System.IO
Imports DVCommon.ModMain
Imports MelranexBL.modVariables
Imports MelranexBL.ModDataset
Imports DVUser.ModSysUsers
Imports DVCommon.ModuleProcedure
Imports DVProfileSearch

Partial Public Class frmSearch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Save Search"
    ' Function Name : FillSaveSearch
    ' Purpose       : Handles save search functionality. 
    '                 It takes user inputs like search text, search type, date range, size range, etc., 
    '                 and stores those values in a SAVESEARCH table in the local memory dataset.
    ' Parameters    : None 
    ' Return Type   : No return value (internally updates dsSaveSearch dataset)
    Friend Sub FillSaveSearch()
        Try
            ' The dataset is rebuilt by SetSaveSearchDs when it is missing or has no tables. The
            ' Nothing test must come first, because reading Tables.Count on Nothing would throw.
            If dsSaveSearch Is Nothing Then
                dsSaveSearch = SetSaveSearchDs()
            ElseIf dsSaveSearch.Tables.Count = 0 Then
                dsSaveSearch = SetSaveSearchDs()
            End If
            Dim intCnt As Short
            Dim rowSaveSearchItem As DataRow
            rowSaveSearchItem = dsSaveSearch.Tables("SAVESEARCH").NewRow()
            'delete existing row
            For intCnt = 0 To (dsSaveSearch.Tables("SAVESEARCH").Rows.Count - 1)
                ' Only the first SAVESEARCH row whose SEARCHTAB matches the current tab is
                ' deleted, and then the loop stops. Stopping is also needed because AcceptChanges
                ' removes the row at once, while the loop bound was fixed when the loop started.
                If dsSaveSearch.Tables("SAVESEARCH").Rows(intCnt)("SEARCHTAB") = objMain.tcmain.SelectedTabPage.Name Then
                    dsSaveSearch.Tables("SAVESEARCH").Rows(intCnt).Delete()
                    dsSaveSearch.Tables("SAVESEARCH").AcceptChanges()
                    Exit For
                End If
            Next
            ' The loop runs backwards because each matching row is removed immediately by
            ' AcceptChanges. Later rows then shift down, so walking from the end keeps the
            ' unvisited indexes valid. For example, with rows tagged A,B,A and current tab A,
            ' index 2 goes, index 1 stays and index 0 goes.
            For intCnt = (dsSaveSearch.Tables("SSPROFILE").Rows.Count - 1) To 0 Step -1
                ' An exception on one row is ignored so that the remaining SSPROFILE rows are
                ' still checked.
                Try
                    If dsSaveSearch.Tables("SSPROFILE").Rows(intCnt)("SEARCHTAB") = objMain.tcmain.SelectedTabPage.Name Then
                        dsSaveSearch.Tables("SSPROFILE").Rows(intCnt).Delete()
                        dsSaveSearch.Tables("SSPROFILE").AcceptChanges()
                    End If
                Catch ex As Exception
                End Try
            Next
            rowSaveSearchItem = dsSaveSearch.Tables("SAVESEARCH").NewRow()
            ' An empty strSaveSearchNo leaves number and name as DBNull. Otherwise the name is
            ' read from the database, with single quotes in the number doubled so it fits inside
            ' the SQL string literal.
            If strSaveSearchNo = "" Then
                rowSaveSearchItem("SSNO") = DBNull.Value
                rowSaveSearchItem("SSNAME") = DBNull.Value
            Else
                rowSaveSearchItem("SSNO") = strSaveSearchNo
                rowSaveSearchItem("SSNAME") = objDB.cmdExecuteScalar("SELECT SSNAME From SAVESEARCH WHERE SSNO='" & strSaveSearchNo.Replace("'", "''") & "'", False).ToString
            End If
            ' The advanced-search branch records every dialog option. The free-text branch fills
            ' fixed defaults, so the row always gets the same columns.
            If blnFreeSearch = False Then
                ' CONDFLG holds the raw radio index of rdoOption, while the five text-scope boxes
                ' below are stored as "Y"/"N" strings.
                rowSaveSearchItem("CONDFLG") = rdoOption.SelectedIndex
                If cbkFileName.Checked Then
                    rowSaveSearchItem("SFNAME") = "Y"
                Else
                    rowSaveSearchItem("SFNAME") = "N"
                End If
                If cbkDescription.Checked Then
                    rowSaveSearchItem("SDESC") = "Y"
                Else
                    rowSaveSearchItem("SDESC") = "N"
                End If
                If cbkInsideFile.Checked Then
                    rowSaveSearchItem("SCONT") = "Y"
                Else
                    rowSaveSearchItem("SCONT") = "N"
                End If
                If cbkversionnote.Checked Then
                    rowSaveSearchItem("SVERSION") = "Y"
                Else
                    rowSaveSearchItem("SVERSION") = "N"
                End If
                If ChkAnnotation.Checked Then
                    rowSaveSearchItem("SNOTE") = "Y"
                Else
                    rowSaveSearchItem("SNOTE") = "N"
                End If
                ' The second path entry wins when it is non-empty; otherwise the entry set by
                ' btnEdit_EditValueChanged is used. For example, ("MELRANEX", "") stores
                ' "MELRANEX".
                If strSearchPath(1).ToString = "" Then
                    rowSaveSearchItem("SPATH") = strSearchPath(0)
                Else
                    rowSaveSearchItem("SPATH") = strSearchPath(1)
                End If
                rowSaveSearchItem("FILECREATED") = DBNull.Value
                ' Checkout user and owner store the ids resolved by the lookup handlers below, not
                ' the displayed EditValue. An empty lookup stores DBNull.
                If lkupCheckout.EditValue <> "" Then
                    rowSaveSearchItem("CHECKEDBY") = strCheckoutby
                Else
                    rowSaveSearchItem("CHECKEDBY") = DBNull.Value
                End If
                ' date mode
                If cbkDate.Checked Then
                    ' Index 0 of rdoDate means an explicit From/Through range. Otherwise DAYS is
                    ' written only when rdoDays is at index 0. The columns of the unchosen mode
                    ' are not assigned and keep the new row's defaults, while FILEMODE is stored
                    ' in every mode.
                    If rdoDate.SelectedIndex = 0 Then
                        ' An empty or unset picker is saved as DBNull; a set one is passed through
                        ' String_to_Date.
                        If dtpFrom.EditValue Is Nothing OrElse dtpFrom.EditValue.ToString = "" Then
                            rowSaveSearchItem("FROM_DT") = DBNull.Value
                        Else
                            rowSaveSearchItem("FROM_DT") = String_to_Date(CType(dtpFrom.EditValue, Date))
                        End If
                        If dtpThrough.EditValue Is Nothing OrElse dtpThrough.EditValue.ToString = "" Then
                            rowSaveSearchItem("THROUGH_DT") = DBNull.Value
                        Else
                            rowSaveSearchItem("THROUGH_DT") = String_to_Date(CType(dtpThrough.EditValue, Date))
                        End If
                    ElseIf rdoDays.SelectedIndex = 0 Then
                        rowSaveSearchItem("DAYS") = spnDays.EditValue
                    End If
                    rowSaveSearchItem("FILEMODE") = cmdDateMode.EditValue
                Else
                    rowSaveSearchItem("FROM_DT") = DBNull.Value
                    rowSaveSearchItem("THROUGH_DT") = DBNull.Value
                    rowSaveSearchItem("FILEMODE") = DBNull.Value
                    rowSaveSearchItem("DAYS") = DBNull.Value
                End If
                ' Size mode and size are kept only when the size box is checked; both become
                ' DBNull otherwise.
                If cbkSize.Checked Then
                    rowSaveSearchItem("SIZEMODE") = cmbSize.EditValue
                    rowSaveSearchItem("FSIZE") = spnSize.EditValue
                Else
                    rowSaveSearchItem("SIZEMODE") = DBNull.Value
                    rowSaveSearchItem("FSIZE") = DBNull.Value
                End If
                If lkupOwner.EditValue <> "" Then
                    rowSaveSearchItem("OWNERID") = strOwnerID
                Else
                    rowSaveSearchItem("OWNERID") = DBNull.Value
                End If
                ' SFOLDERFILE stores the selected index of cmbsearchfor, and ARCHIVED is stored as
                ' 1 or 0 rather than Y/N.
                rowSaveSearchItem("SFOLDERFILE") = Me.cmbsearchfor.SelectedIndex
                If chkArchive.Checked Then
                    rowSaveSearchItem("ARCHIVED") = 1
                Else
                    rowSaveSearchItem("ARCHIVED") = 0
                End If
                'profile search
                If chkProfileSearch.Checked Then
                    rowSaveSearchItem("SPROFILE") = "1"
                    ' Each grid row becomes one SSPROFILE row tagged with the current tab name, so
                    ' the backward delete loop above will find and replace it on the next save.
                    For rowIndex As Integer = 0 To gvProfPropSearch.RowCount - 1
                        Dim rowSSPROFILE As DataRow
                        rowSSPROFILE = dsSaveSearch.Tables("SSPROFILE").NewRow()
                        rowSSPROFILE("SSNO") = DBNull.Value
                        rowSSPROFILE("CONDITION") = gvProfPropSearch.GetRowCellValue(rowIndex, "CONDITION")
                        ' A profile of "-99" or empty becomes "000000". A property of "-99" or
                        ' empty, and a value equal to the Search_Any text or empty, become DBNull.
                        ' IIf evaluates all three arguments every time, so each cell is read
                        ' several times.
                        rowSSPROFILE("PROFILEID") = IIf(gvProfPropSearch.GetRowCellValue(rowIndex, "PROFILENAME").ToString() = "-99" Or gvProfPropSearch.GetRowCellValue(rowIndex, "PROFILENAME").ToString() = "", "000000", gvProfPropSearch.GetRowCellValue(rowIndex, "PROFILENAME").ToString())
                        rowSSPROFILE("PROPERTYID") = IIf(gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYNAME").ToString() = "-99" Or gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYNAME").ToString() = "", DBNull.Value, gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYNAME").ToString())
                        rowSSPROFILE("PROPERTYVALUE") = IIf(gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYVALUE").ToString() = My.Resources.Search_Any Or gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYVALUE").ToString() = "", DBNull.Value, gvProfPropSearch.GetRowCellValue(rowIndex, "PROPERTYVALUE").ToString())
                        rowSSPROFILE("CRITERIA") = gvProfPropSearch.GetRowCellValue(rowIndex, "CRITERIA")

                        ' Every criteria row gets the same WITHABOVE value, "And" for index 0 and
                        ' "Or" otherwise, taken from the single rdgProfileProp choice.
                        If rdgProfileProp.SelectedIndex = 0 Then
                            rowSSPROFILE("WITHABOVE") = "And"
                        Else
                            rowSSPROFILE("WITHABOVE") = "Or"
                        End If
                        rowSSPROFILE("SEARCHTAB") = objMain.tcmain.SelectedTabPage.Name
                        dsSaveSearch.Tables("SSPROFILE").Rows.Add(rowSSPROFILE)
                    Next
                Else
                    rowSaveSearchItem("SPROFILE") = "0"
                End If
                ' VERSION is 1 only when the version-note box is checked and the second rdoVersion
                ' option is chosen; every other case stores 0.
                If cbkversionnote.Checked Then
                    If rdoVersion.SelectedIndex = 0 Then
                        rowSaveSearchItem("VERSION") = 0
                    Else
                        rowSaveSearchItem("VERSION") = 1
                    End If
                Else
                    rowSaveSearchItem("VERSION") = 0
                End If
                ' A flag is saved only when the flag box is checked and a flag name is set;
                ' otherwise FLAGNAME is DBNull.
                If cbkflag.Checked And strFlagName <> "" Then
                    rowSaveSearchItem("FLAGNAME") = strFlagName
                Else
                    rowSaveSearchItem("FLAGNAME") = DBNull.Value
                End If

                rowSaveSearchItem("SEARCHTEXT") = mruSearchText.Text.Trim
                ' TYPEOFSEARCH codes are "2" for a search started from profile search (all PS_
                ' fields kept), "3" for a new-tab search (text and document id kept), "1" for an
                ' ordinary advanced search, and "0" in the free-text branch. Every type except "2"
                ' blanks the four PS_ date fields.
                If blnFromProfileSearch = True Then
                    rowSaveSearchItem("TYPEOFSEARCH") = "2"
                    rowSaveSearchItem("PS_CRDTCRITERIA") = PS_CRDTCRITERIA
                    rowSaveSearchItem("PS_CRDTVALUE") = PS_CRDTVALUE
                    rowSaveSearchItem("PS_MDDTCRITERIA") = PS_MDDTCRITERIA
                    rowSaveSearchItem("PS_MDDTVALUE") = PS_MDDTVALUE
                    rowSaveSearchItem("PS_TEXTINFILE") = PS_TEXTINFILE
                    rowSaveSearchItem("PS_DOCID") = PS_DOCID
                Else
                    If blnFromNewTabSearch Then
                        rowSaveSearchItem("TYPEOFSEARCH") = "3"
                        rowSaveSearchItem("PS_TEXTINFILE") = PS_TEXTINFILE
                        rowSaveSearchItem("PS_DOCID") = PS_DOCID
                    Else
                        rowSaveSearchItem("TYPEOFSEARCH") = "1"
                        rowSaveSearchItem("PS_TEXTINFILE") = ""
                        rowSaveSearchItem("PS_DOCID") = ""
                    End If

                    rowSaveSearchItem("PS_CRDTCRITERIA") = ""
                    rowSaveSearchItem("PS_CRDTVALUE") = ""
                    rowSaveSearchItem("PS_MDDTCRITERIA") = ""
                    rowSaveSearchItem("PS_MDDTVALUE") = ""
                End If
                ' The current-folder choice is stored as the checkbox Boolean, and the free-text
                ' branch always stores False.
                rowSaveSearchItem("SRCH_IN_CURNT_FOLDER") = chkcrntfolder.Checked
            Else
                ' In the free-text branch only the text-field, content and profile boxes are read;
                ' every other column is fixed to "N", 0 or DBNull, and the path to "Melranex".
                rowSaveSearchItem("CONDFLG") = "0"
                If chkTextField.Checked Then
                    rowSaveSearchItem("SFNAME") = "Y"
                Else
                    rowSaveSearchItem("SFNAME") = "N"
                End If
                rowSaveSearchItem("SDESC") = "N"
                If chkContent.Checked Then
                    rowSaveSearchItem("SCONT") = "Y"
                Else
                    rowSaveSearchItem("SCONT") = "N"
                End If
                rowSaveSearchItem("SVERSION") = "N"
                rowSaveSearchItem("SNOTE") = "N"
                rowSaveSearchItem("SPATH") = "Melranex"
                rowSaveSearchItem("FILECREATED") = DBNull.Value
                rowSaveSearchItem("CHECKEDBY") = DBNull.Value
                rowSaveSearchItem("FROM_DT") = DBNull.Value
                rowSaveSearchItem("THROUGH_DT") = DBNull.Value
                rowSaveSearchItem("DAYS") = DBNull.Value
                rowSaveSearchItem("FILEMODE") = DBNull.Value
                rowSaveSearchItem("SIZEMODE") = DBNull.Value
                rowSaveSearchItem("FSIZE") = DBNull.Value
                rowSaveSearchItem("OWNERID") = DBNull.Value
                rowSaveSearchItem("SFOLDERFILE") = DBNull.Value

                If chkProfile.Checked Then
                    rowSaveSearchItem("SPROFILE") = "1"
                Else
                    rowSaveSearchItem("SPROFILE") = "0"
                End If
                rowSaveSearchItem("VERSION") = 0
                rowSaveSearchItem("FLAGNAME") = DBNull.Value
                ' The search text comes from the free-text box here, whereas the advanced branch
                ' reads mruSearchText.
                rowSaveSearchItem("SEARCHTEXT") = txtFreeTextSearch.Text.Trim
                rowSaveSearchItem("TYPEOFSEARCH") = "0"
                rowSaveSearchItem("SRCH_IN_CURNT_FOLDER") = False
            End If
            ' The tab name is stamped last, and the row is added without AcceptChanges, so it
            ' stays in the Added state.
            rowSaveSearchItem("SEARCHTAB") = objMain.tcmain.SelectedTabPage.Name
            dsSaveSearch.Tables("SAVESEARCH").Rows.Add(rowSaveSearchItem)
        Catch ex As Exception
            ' The deletions above were already accepted. An exception after them therefore leaves
            ' the tab with no saved entry; the error is logged and shown only when show_error is
            ' set.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Open dialog"


#End Region

#Region "Control Events"


    Private Sub lkupOwner_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles lkupOwner.EditValueChanged
        Try
            ' An empty lookup clears the id. Otherwise the id is the second column of the
            ' data-source row for the key. If no row matches, strOwnerID keeps its previous value.
            If lkupOwner.EditValue = "" Then
                strOwnerID = ""
            Else
                Dim rowView As DataRowView = CType(lkupOwner.Properties.GetDataSourceRowByKeyValue(lkupOwner.EditValue), DataRowView)
                If Not rowView Is Nothing Then
                    strOwnerID = rowView.Item(1).ToString
                End If
            End If
            ' The Search button state is re-evaluated after every owner change.
            enable_disable_cmdsearch()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lkupCheckout_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles lkupCheckout.EditValueChanged
        Try
            ' This mirrors the owner lookup: an empty value clears strCheckoutby, a matched row
            ' supplies its second column, and an unmatched key leaves the old id in place.
            If lkupCheckout.EditValue = "" Then
                strCheckoutby = ""
            Else
                Dim rowView As DataRowView = CType(lkupCheckout.Properties.GetDataSourceRowByKeyValue(lkupCheckout.EditValue), DataRowView)
                If Not rowView Is Nothing Then
                    strCheckoutby = rowView.Item(1).ToString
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

    Private Sub cmdDateMode_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmdDateMode.SelectedIndexChanged
        Try
            ' The displayed caption is mapped to a file date column name. Text matching neither
            ' caption leaves strDateCond unchanged.
            If cmdDateMode.Text = My.Resources.Grid_Cap_ModifiedDt Then
                strDateCond = "FILEMODIFIEDDATE"
            ElseIf cmdDateMode.Text = My.Resources.Grid_Cap_CreatedDt Then
                strDateCond = "FILECREATEDDATE"
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub rdoVersion_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles rdoVersion.SelectedIndexChanged
        Try
            ' Index 0 clears blnAllVersion and index 1 sets it. Any other index, such as -1 when
            ' nothing is selected, leaves it unchanged.
            If rdoVersion.SelectedIndex.ToString = "0" Then
                blnAllVersion = False
            ElseIf rdoVersion.SelectedIndex.ToString = "1" Then
                blnAllVersion = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub btnEdit_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles btnEdit.EditValueChanged
        Try
            ' Choosing the vault's main node, compared without case under Cl_En, is stored as the
            ' fixed path "MELRANEX" rather than the node's text.
            If btnEdit.Text.ToString.ToUpper(Cl_En) = openVaultMainNodeName.ToUpper(Cl_En) Then
                strSearchPath(0) = "MELRANEX"
            Else
                ' Any other text is stored exactly as typed in the first path entry, which
                ' FillSaveSearch uses when the second entry is empty.
                strSearchPath(0) = btnEdit.Text.ToString
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmOV_NewCabinetFolder(ByVal blnIsFolder As Boolean, ByVal strpath As String) Handles frmOV.NewCabinetFolder
        Try
            ' The cabinet/folder event is forwarded to NewCabinetFolder with the third argument
            ' fixed to True.
            NewCabinetFolder(blnIsFolder, strpath, True)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnSize_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles spnSize.KeyPress
        Try
            ' Typing a minus sign is swallowed. A negative that still arrives, for example by
            ' paste, is reset to 0 by the ValueChanged handler below.
            If e.KeyChar = "-" Then
                e.Handled = True
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnSize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spnSize.ValueChanged
        Try
            ' A negative size such as -5 is clamped to 0.
            If spnSize.Value < 0 Then
                spnSize.Value = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub frmSearch_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The Save Search button is touched only when blnSearchThread is set. It is disabled
            ' after a save or for a free search. It is enabled only when the current tab already
            ' holds controls.
            If blnSearchThread Then
                If blnSaveSearch Then
                    objMain.tbtnSaveSearch.Enabled = False
                Else
                    If Not blnFreeSearch Then
                        If objMain.tcmain.SelectedTabPage.Controls.Count > 0 Then
                            objMain.tbtnSaveSearch.Enabled = True
                        Else
                            objMain.tbtnSaveSearch.Enabled = False
                        End If
                    Else
                        objMain.tbtnSaveSearch.Enabled = False
                    End If
                End If
            End If
            ' If the selected tab is not tagged "<Search>", a page is added and the second-to-last
            ' page is selected (index 3 of 5 pages). That page is then captioned, named with its
            ' index as text, tagged "<Search>", emptied and given its image.
            If objMain.tcmain.SelectedTabPage.Tag <> "<Search>" Then
                objMain.AddTabPage()
                objMain.tcmain.SelectedTabPageIndex = objMain.tcmain.TabPages.Count - 2
                objMain.tcmain.SelectedTabPage.Text = My.Resources.App_SeachTabText
                objMain.tcmain.SelectedTabPage.Name = objMain.tcmain.SelectedTabPageIndex
                objMain.tcmain.SelectedTabPage.Tag = "<Search>"
                objMain.tcmain.SelectedTabPage.Controls.Clear()
                objMain.setTabPageImage()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Mru "

    Private Sub txtSearchText_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles mruSearchText.EditValueChanged
        Try
            ' Non-empty text enables Search directly. Clearing the text unchecks all five
            ' text-scope boxes and lets enable_disable_cmdsearch decide the button state.
            If mruSearchText.Text <> "" Then
                cmdSearch.Enabled = True
            Else
                cbkFileName.Checked = False
                cbkDescription.Checked = False
                cbkInsideFile.Checked = False
                ChkAnnotation.Checked = False
                cbkversionnote.Checked = False
                enable_disable_cmdsearch()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    Private Sub cbkversionnote_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles cbkversionnote.CheckedChanged
        Try
            ' The version choice is enabled when either the version-note box or the file-name box
            ' is checked, and disabled only when both are clear.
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

    Private Sub spnDays_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles spnDays.KeyPress
        Try
            ' Like the size box, a typed minus sign is rejected here, and negatives from other
            ' sources are clamped in the value handlers.
            If e.KeyChar = "-" Then
                e.Handled = True
                Exit Sub
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnDays_ValueChanged(sender As System.Object, e As System.EventArgs) Handles spnDays.ValueChanged
        Try
            ' A negative day count is reset to 0.
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdSearch_LostFocus(sender As Object, e As System.EventArgs) Handles cmdSearch.LostFocus
        Try
            ' Focus moves from Search to Close only while profile search is off.
            If chkProfileSearch.Checked = False Then
                cmdClose.Focus()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub spnDays_EditValueChanged(sender As Object, e As System.EventArgs) Handles spnDays.EditValueChanged
        Try
            ' The day count is also clamped on EditValueChanged, so a negative edit value is
            ' corrected even if ValueChanged has not fired.
            If spnDays.Value < 0 Then
                spnDays.Value = 0
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Class
