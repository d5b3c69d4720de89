' Maintains profiles, index properties and locally collected watch folders on the options form.
' Each button handler checks the focused grid row, opens an editing dialog or asks for
' confirmation, writes through objDB, then reloads the affected DataSet and rebinds its grid. The
' handlers share form-level state: dsProperty and dsProfile are the grid sources, intRowhandle
' carries a focused row across a reload so focus can be put back, and strProfID and strPropertyID
' hold the id of the row being deleted. Every property reload reissues the same five-column
' PROPERTIES query, so the property grid keeps one column layout. Every method catches any
' exception, writes it to the log and shows it only when show_error is set.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Windows.Forms
Imports System.IO.File
Imports System.Reflection.MethodInfo
Imports System.Resources
Imports System.IO.DirectoryInfo
Imports DVCommon.ModMain
Imports System.Collections
Imports System.Text
Imports DevExpress.XtraEditors
Partial Public Class frmOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Profiles "
    ''' <summary>
    ''' Opens frmAddProperties modally to create a property, then reloads the property list and
    ''' tries to focus the row whose PROPERTYNAME matches the name the dialog reports.
    ''' </summary>
    Private Sub cmdAddProp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddProp.Click
        Dim strPropertyname As String = ""
        Try
            frmobjProperty = New frmAddProperties
            frmobjProperty.Text = strDVTitleClient & " - " & My.Resources.Create_Indexes
            frmobjProperty.ShowDialog()
            ' The name has to be read from the dialog before it is disposed on the next line.
            strPropertyname = frmobjProperty.strPropFinal

            frmobjProperty.Dispose()
            dsProperty = New DataSet
            dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,PROPERTYFLAG FROM PROPERTIES")
            gdProperty.DataSource = dsProperty.Tables(0)
            gvProfile.RefreshData()
            gdProperty.Focus()
            ' Edit and delete are only switched on here; this handler never switches them off.
            If gvProperty.SelectedRowsCount > 0 Then
                cmdEditProp.Enabled = True
                cmdDelProp.Enabled = True
            End If
            ' When no row has the returned name, LocateByValue gives an invalid row handle, so no
            ' row is left focused after MoveFirst.
            gvProperty.MoveFirst()
            gvProperty.FocusedRowHandle = gvProperty.LocateByValue("PROPERTYNAME", strPropertyname)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the focused profile in frmAddProfile, passing 1 and the profile id from the first
    ''' column. Both focused row handles are saved first, because rebinding a grid's DataSource
    ''' moves focus. They are restored by handle, which picks the same row only while the reloaded
    ''' row order is unchanged.
    ''' </summary>
    Private Sub cmdEditProf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditProf.Click

        Try
            If gvProfile.SelectedRowsCount > 0 Then
                intRowhandle = gvProfile.FocusedRowHandle
                Dim intPropRowhandle As Integer = gvProperty.FocusedRowHandle
                frmobjProfile = New frmAddProfile(1, gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0)))
                frmobjProfile.Text = strDVTitleClient & " - " & My.Resources.Profile_Hint
                frmobjProfile.ShowDialog()
                ' The property grid is reloaded only when the dialog reports that properties were
                ' added; the profile grid is always reloaded.
                If frmobjProfile.PropAdded = True Then
                    dsProperty = New DataSet
                    dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,PROPERTYFLAG FROM PROPERTIES")
                    gdProperty.DataSource = dsProperty.Tables(0)

                    gvProfile.RefreshData()
                    gdProperty.Focus()

                    gvProperty.FocusedRowHandle = intPropRowhandle
                End If
                frmobjProfile.Dispose()
                dsProfile = New DataSet
                dsProfile = objDB.cmdDataset("SELECT PROFILEID,PROFILENAME,PROFILEDESC FROM PROFILE")
                gdProfile.DataSource = dsProfile.Tables(0)
                gvProfile.RefreshData()

                gvProfile.FocusedRowHandle = CType(intRowhandle, Integer)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes the focused profile after guards and reference counts. Profile PF0001 and the
    ''' profile named Profile_Email are refused with a message. Otherwise five counts decide which
    ''' confirmation is shown, but both confirmations lead to the same DELPROFNEW call.
    ''' </summary>
    Private Sub cmdDeleteProf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteProf.Click
        Dim intCount, intCountProfFolderStruct, intCountProfTemp, intCountProfileTrigger, intCountProfileAvailable As Integer
        Dim arlstProperty, arlstValue As ArrayList
        Try
            If gvProfile.SelectedRowsCount > 0 Then

                strProfID = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(0))
                Dim strname As String = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1))

                If strProfID = "PF0001" Then
                    XtraMessageBox.Show(MainModule.Message("A350"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If strname = My.Resources.Profile_Email Then
                    XtraMessageBox.Show(String.Format(MainModule.Message("A393"), gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, gvProfile.Columns(1))), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Each single quote in the id is doubled so it stays inside the quoted SQL
                ' literal. For example, a ' becomes ''.
                Dim strProfIDSql As String = Microsoft.VisualBasic.Replace(strProfID, "'", "''")
                ' intCountProfFolderStruct counts FOLDERSTRUCTURE rows and intCount counts
                ' CONTAINER rows. These two counts are also passed to the stored procedure below.
                intCountProfFolderStruct = objDB.cmdExecuteScalar("SELECT COUNT(PROFID) FROM FOLDERSTRUCTURE WHERE PROFID='" & strProfIDSql & "'", False)
                intCount = objDB.cmdExecuteScalar("SELECT COUNT(PROFID) FROM CONTAINER WHERE PROFID='" & strProfIDSql & "'", False)
                intCountProfTemp = objDB.cmdExecuteScalar("SELECT COUNT(PROFTEMPID) FROM PROFILETEMPLATE WHERE PROFILEID='" & strProfIDSql & "'", False)

                intCountProfileTrigger = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE PROFILETRIGGER='" & strProfIDSql & "'", False)
                ' AVAILABLEPROFILES is matched with LIKE '%id%', so a workflow counts when the id
                ' appears anywhere in that column's text.
                intCountProfileAvailable = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE AVAILABLEPROFILES LIKE '%" & strProfIDSql & "%'", False)
                'if profileid not present in any of the above tables
                If intCountProfFolderStruct = 0 And intCount = 0 And intCountProfTemp = 0 And intCountProfileTrigger = 0 And intCountProfileAvailable = 0 Then

                    ' Used only when all five counts are zero. It is a Yes/No question whose
                    ' default button is No.
                    If XtraMessageBox.Show(MainModule.Message("A347"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The names and values lists are matched by position. FLCNT gets the
                        ' CONTAINER count, FDRCNT gets the FOLDERSTRUCTURE count and PRFID gets
                        ' the profile id.
                        arlstProperty = New ArrayList
                        arlstProperty.Add("FLCNT")
                        arlstProperty.Add("FDRCNT")
                        arlstProperty.Add("PRFID")

                        arlstValue = New ArrayList
                        arlstValue.Add(intCount)
                        arlstValue.Add(intCountProfFolderStruct)
                        arlstValue.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arlstProperty, arlstValue)

                        ' The row is removed from the grid directly instead of being reloaded from
                        ' the database, and the first remaining row is then selected.
                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)
                        End If
                    End If

                Else

                    ' Used when any count is nonzero. For example, with 3 containers and no folder
                    ' structures, W11 is shown, and OK calls DELPROFNEW with FLCNT=3 and FDRCNT=0.
                    If XtraMessageBox.Show(MainModule.Message("W11"), strDVTitleClient, MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        arlstProperty = New ArrayList
                        arlstProperty.Add("FLCNT")
                        arlstProperty.Add("FDRCNT")
                        arlstProperty.Add("PRFID")

                        arlstValue = New ArrayList
                        arlstValue.Add(intCount)
                        arlstValue.Add(intCountProfFolderStruct)
                        arlstValue.Add(strProfID)

                        objDB.storeProcedureNonQuery("DELPROFNEW", arlstProperty, arlstValue)

                        gvProfile.DeleteRow(gvProfile.FocusedRowHandle)
                        If gvProfile.RowCount > 0 Then
                            gvProfile.SelectRow(0)
                        End If
                    End If

                End If
            End If

            ' Runs whether or not anything was deleted, so the profile buttons follow the grid's
            ' current row count.
            If gvProfile.RowCount > 0 Then
                cmdEditProf.Enabled = True
                cmdDeleteProf.Enabled = True
            Else
                cmdEditProf.Enabled = False
                cmdDeleteProf.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Properties "
    ''' <summary>
    ''' Edits the focused property in frmAddProperties, then reloads the property grid and restores
    ''' focus through the saved handle.
    ''' </summary>
    Private Sub cmdEditProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditProp.Click
        Dim frmAddprop As frmAddProperties
        Dim strName As String
        Try
            If gvProperty.SelectedRowsCount > 0 Then
                intRowhandle = gvProperty.FocusedRowHandle
                ' The flag column is found by field name and compared as text, so a row whose
                ' PROPERTYFLAG is "2" cannot be edited.
                If gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns("PROPERTYFLAG")).ToString = "2" Then
                    XtraMessageBox.Show(MainModule.Message("A387"), strDVCommonTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                strName = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(1)).ToString()
                ' The six email property names taken from resources are refused by name, even when
                ' their flag is not "2".
                If strName = My.Resources.Prop_FromName _
                OrElse strName = My.Resources.Prop_FromEmail _
                OrElse strName = My.Resources.Prop_to _
                OrElse strName = My.Resources.Prop_CC _
                OrElse strName = My.Resources.Prop_Subject _
                OrElse strName = My.Resources.Prop_Received _
                 Then
                    XtraMessageBox.Show(String.Format(MainModule.Message("A396"), strName), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If


                ' The dialog gets 1 and the property id from the first column.
                frmAddprop = New frmAddProperties(1, gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0)))

                frmAddprop.Text = strDVTitleClient & " - " & My.Resources.Edit_Indexes
                frmAddprop.ShowDialog()
                frmAddprop.Dispose()
                dsProperty = New DataSet
                dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,PROPERTYFLAG FROM PROPERTIES")
                gdProperty.DataSource = dsProperty.Tables(0)
                gvProfile.RefreshData()
                gdProperty.Focus()
                gvProperty.FocusedRowHandle = CType(intRowhandle, Integer)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' Deletes the focused property. Flag "2" rows and the six email properties are refused, as in
    ''' edit but with message A397. A property used by any profile is refused with A17. Workflow
    ''' usage only changes the confirmation text.
    ''' </summary>
    Private Sub cmdDelProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelProp.Click
        Dim intCount As Integer
        Dim strname As String
        Dim strToStore As String
        Try
            If gvProperty.SelectedRowsCount > 0 Then

                ' strPropertyID keeps the raw id. The quote-doubled copy below is used only inside
                ' SQL text.
                strPropertyID = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(0))
                If gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns("PROPERTYFLAG")).ToString = "2" Then
                    XtraMessageBox.Show(MainModule.Message("A387"), strDVCommonTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                strname = gvProperty.GetRowCellValue(gvProperty.FocusedRowHandle, gvProperty.Columns(1)).ToString

                If strname = My.Resources.Prop_FromName _
               OrElse strname = My.Resources.Prop_FromEmail _
               OrElse strname = My.Resources.Prop_to _
               OrElse strname = My.Resources.Prop_CC _
               OrElse strname = My.Resources.Prop_Subject _
               OrElse strname = My.Resources.Prop_Received _
                Then
                    XtraMessageBox.Show(String.Format(MainModule.Message("A397"), strname), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Dim strPropertyIDSql As String = Microsoft.VisualBasic.Replace(strPropertyID, "'", "''")
                ' Any PROFILEPROPERTIES row that references the id blocks deletion outright.
                intCount = objDB.cmdExecuteScalar("SELECT COUNT(PROPERTYID) FROM  PROFILEPROPERTIES WHERE PROPERTYID= '" & strPropertyIDSql & "'", False)
                If intCount <> 0 Then
                    XtraMessageBox.Show(MainModule.Message("A17"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Only whether a reference exists matters, so WFSTEPTRANSITIONS is queried only
                ' when WFMASTER has none. For example, a WFMASTER count of 2 skips the second
                ' query and selects A348A.
                intCount = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFMASTER WHERE TRANSINDEXIDS LIKE '%" & strPropertyIDSql & "%'", False)
                If intCount = 0 Then
                    intCount = objDB.cmdExecuteScalar("SELECT COUNT(*) FROM WFSTEPTRANSITIONS WHERE TRANSINDEXIDS LIKE '%" & strPropertyIDSql & "%'", False)
                End If

                If intCount = 0 Then
                    strToStore = MainModule.Message("A348")
                Else
                    strToStore = MainModule.Message("A348A")
                End If
                ' Default button is No. Nothing is deleted unless the user answers Yes.
                If XtraMessageBox.Show(strToStore, strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The three deletes run as separate statements in this order. PROPERTYVALUE
                    ' and FOLDERSETTING rows for the id are removed along with the PROPERTIES row.
                    objDB.cmdExecuteNonQuery("DELETE FROM PROPERTYVALUE WHERE PROPERTYID='" & strPropertyIDSql & "'", Nothing, Nothing, Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("DELETE FROM PROPERTIES WHERE PROPERTYID='" & strPropertyIDSql & "'", Nothing, Nothing, Nothing, Nothing)
                    objDB.cmdExecuteNonQuery("DELETE FROM FOLDERSETTING WHERE PROPERTYID='" & strPropertyIDSql & "'", Nothing, Nothing, Nothing, Nothing)
                    Dim arlstProperty, arlstValue As ArrayList
                    arlstProperty = New ArrayList
                    arlstValue = New ArrayList
                    arlstProperty.Add("INDEXID")
                    arlstValue.Add(strPropertyID)
                    ' After the table deletes, the id is handed to WF_REMOVETRANSINDEX as INDEXID.
                    objDB.storeProcedureNonQuery("WF_REMOVETRANSINDEX", arlstProperty, arlstValue)
                    arlstProperty = Nothing
                    arlstValue = Nothing

                    ' The property grid is reloaded, but focus is not restored after a delete.
                    dsProperty = New DataSet
                    dsProperty = objDB.cmdDataset("SELECT PROPERTYID,PROPERTYNAME, PROPERTYDESC,DATATYPE,PROPERTYFLAG FROM PROPERTIES")

                    gdProperty.DataSource = dsProperty.Tables(0)

                    gvProfile.RefreshData()
                    gdProperty.Focus()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MsgBox(ex.ToString)

        End Try


    End Sub
#End Region

#Region "Folder Collection "
	''' <summary>
	''' Loads the WATCHFOLDER rows with LOCAL_GLOBALWATCHFOLDER = 0 for the current user and
	''' computer, sorted by FOLDERNAME. It binds them to the collect-folder grid, hides most columns
	''' and captions the rest. Its edit and delete buttons follow whether any rows came back.
	''' </summary>
	Private Sub getwatchfolderdata()
		Try
			' The previously bound set is emptied before it is replaced by the new query result.
			dsLWF.Clear()
			' User id and computer name have their quotes doubled before going into the SQL
			' literals.
			dsLWF = objDB.cmdDataset("SELECT * FROM WATCHFOLDER WHERE LOCAL_GLOBALWATCHFOLDER = 0 AND USERID = '" & Microsoft.VisualBasic.Replace(strUserId, "'", "''") & "' AND COMPUTERNAME = '" & Microsoft.VisualBasic.Replace(strComputerName, "'", "''") & "' ORDER BY FOLDERNAME ")
			gdCollectFolder.DataSource = dsLWF.Tables(0)
			' Columns are looked up by field name from SELECT *, so each named column must be
			' present in the result. If one is missing, an exception skips the rest of the setup.
			gvCollectFolder.Columns("WFID").Visible = False
			gvCollectFolder.Columns("LOCAL_GLOBALWATCHFOLDER").Visible = False
			gvCollectFolder.Columns("USERID").Visible = False
			gvCollectFolder.Columns("COMPUTERNAME").Visible = False
			gvCollectFolder.Columns("PRESERVEFOL").Visible = False
			gvCollectFolder.Columns("FOLDERNAME").Caption = My.Resources.Grid_Cap_Foldername
			gvCollectFolder.Columns("FOLDERPATH").Caption = My.Resources.clsGrid_Cap_Path
			gvCollectFolder.Columns("KEEPORIGINALDATE").Caption = My.Resources.Grid_Cap_OriginalDt
			gvCollectFolder.Columns("INCLUDESUBFOL").Caption = My.Resources.Grid_Cap_IncSubFolder
			' INCLUDESUBFOL and PRESERVEFOL get captions, yet both are hidden. The columns left
			' visible are folder name, path, original date, delete-from-source and description.
			gvCollectFolder.Columns("PRESERVEFOL").Caption = My.Resources.Grid_Cap_PresStructure
			gvCollectFolder.Columns("DELETEFROMSOURCE").Caption = My.Resources.Grid_Cap_DelFromSource
			gvCollectFolder.Columns("LASTMODIFYDATETIME").Visible = False
			gvCollectFolder.Columns("WF_DELETED_MARKED").Visible = False
			gvCollectFolder.Columns("CHECKMINUTES").Visible = False
			gvCollectFolder.Columns("DESCRIPTION").Caption = My.Resources.clsGrid_Cap_FDesc
			gvCollectFolder.Columns("INCLUDESUBFOL").Visible = False
			gvCollectFolder.Columns("KEEPORIGINALOBJ").Visible = False
			gvCollectFolder.Columns("LOCATION").Visible = False
			gvCollectFolder.Columns("IMPORTOWNER").Visible = False
			gvCollectFolder.Columns("SAMPLEINDEXFILENAME").Visible = False
			gvCollectFolder.Columns("SAMPLEINDEXFILE").Visible = False
			gvCollectFolder.Columns("INDEXFILEFORMAT").Visible = False
			gvCollectFolder.Columns("INDEXFILELOCATION").Visible = False
			gvCollectFolder.Columns("INDEXFILENAME").Visible = False
			gvCollectFolder.Columns("IMPORTINDEXFILE").Visible = False
			gvCollectFolder.Columns("FOLDERLOCATION").Visible = False
			gvCollectFolder.Columns("FILENAME").Visible = False
			gvCollectFolder.Columns("TIFFTOPDF").Visible = False
			gvCollectFolder.Columns("MAINTAINFOLDERSTRUC").Visible = False
			gvCollectFolder.Columns("LASTMODIFYDATETIME_MOD").Visible = False
			gvCollectFolder.Columns("FILENAMEFIELD").Visible = False
			gvCollectFolder.Columns("READINDEXFILEFIRST").Visible = False
			gvCollectFolder.Columns("CAPTUREDPATHTOREPLACE").Visible = False
			gvCollectFolder.Columns("SKIPFIRSTLEVELFLDR").Visible = False
			gvCollectFolder.Columns("FILTEREXTENSION").Visible = False
			gvCollectFolder.Columns("ADVANCEDIMPORT").Visible = False
			gvCollectFolder.Columns("ENCODING").Visible = False
			gvCollectFolder.Columns("PROFILEID").Visible = False
			gvCollectFolder.Columns("VALUESEPARATOR").Visible = False
			gvCollectFolder.Columns("EMAILMETADATA").Visible = False
			' An empty result disables edit and delete. Any row enables both.
			If dsLWF.Tables(0).Rows.Count = 0 Then
				cmdEditLWF.Enabled = False
				cmdDeleteLWF.Enabled = False
			Else
				cmdEditLWF.Enabled = True
				cmdDeleteLWF.Enabled = True
			End If
		Catch ex As Exception
			WriteLog(ex.ToString)
			If show_error = True Then MsgBox(ex.ToString)

		End Try

	End Sub

#End Region

End Class
