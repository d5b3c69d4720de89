' Handlers for the main form's toolbar and popup menu, plus two helpers they call. The export
' buttons find the grid shown in the active tab and pass it to GridExport with a format. Back and
' Forward walk the history list arrfoldersOpend, using icurrent_folder as a cursor, then refocus
' the explorer tree and call FillTabPage. The favorite items gather IDs or paths, either from the
' selected grid rows or from an OpenVault dialog, and send each one to MelranexBL's Favorites
' before rebuilding the favorites toolbar. Every handler logs exceptions with WriteLog and shows
' the raw text only when show_error is True.
Imports System.IO
Imports DevExpress.XtraSpellChecker
Imports System.Data.OleDb
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Xml
Imports MelranexBL
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid
Imports System.Net.Mail

Imports Outlook = Microsoft.Office.Interop.Outlook
Imports System.Data.Common
Imports OpenVault
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository

Imports Microsoft.Office.Interop
Imports DevExpress.Pdf
Imports System.Security

Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils.Serialization
Imports DevExpress.XtraGrid.Views.Base
Imports System.Threading.Tasks

Imports DevExpress.XtraCharts
Imports System.Runtime.InteropServices
Imports DevExpress.XtraReports.UI
Imports DevExpress.SpellChecker.NativeApi
Imports DevExpress.Utils.Win
Imports System.Threading.Thread

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

	Private Sub btnCSV_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCSV.ItemClick

		Try
			' selectedGC starts as Nothing, so a tab page with no controls falls through to
			' message A367. Controls("name") also returns Nothing when no control has that key,
			' which leads to the same message.
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			' A tab holding the nested tab control keeps its grid on that control's selected page.
			' Task and personal tabs, recognised by their Tag text, hold gdTask instead of
			' gdExplorer.
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				' The other export buttons repeat this grid lookup exactly and differ only in the
				' ExportType passed here.
				GridExport(selectedGC, frmMain.ExportType.CSV)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			' The user sees nothing unless show_error is True; the full exception text always goes
			' to the log.
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	''' <summary>
	''' The grid is chosen the same way as for CSV, then exported as PDF.
	''' </summary>
	Private Sub btnPDF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPDF.ItemClick

		Try
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				GridExport(selectedGC, frmMain.ExportType.PDF)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try

	End Sub

	''' <summary>
	''' The grid is chosen the same way as for CSV, then exported in the XLS format.
	''' </summary>
	Private Sub btnXLS_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXls.ItemClick

		Try
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				GridExport(selectedGC, frmMain.ExportType.XLS)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' The grid is chosen the same way as for CSV, then exported in the XLSX format.
	''' </summary>
	Private Sub btnxlsx_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXlsx.ItemClick
		Try
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				GridExport(selectedGC, frmMain.ExportType.XLSX)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' The grid is chosen the same way as for CSV, then exported as XML.
	''' </summary>
	Private Sub btnXML_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnXml.ItemClick
		Try
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				GridExport(selectedGC, frmMain.ExportType.XML)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try

	End Sub


	''' <summary>
	''' The grid is chosen the same way as for CSV, and GridExport receives the Report type.
	''' </summary>
	Private Sub btnShowReport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowReport.ItemClick
		Try
			Dim selectedGC As Object ' DevExpress.XtraGrid.GridControl
			If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") Then
				selectedGC = DirectCast(tcmain.SelectedTabPage.Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Controls("gdExplorer")
			ElseIf tcmain.SelectedTabPage.Controls.Count > 0 Then
				If tcmain.SelectedTabPage.Tag.ToString = "<Task In>" Or tcmain.SelectedTabPage.Tag.ToString = "<Task Out>" Or tcmain.SelectedTabPage.Tag.ToString = "<Personal>" Then
					selectedGC = tcmain.SelectedTabPage.Controls("gdTask")
				Else
					selectedGC = tcmain.SelectedTabPage.Controls("gdExplorer")
				End If
			End If
			If Not selectedGC Is Nothing Then
				GridExport(selectedGC, frmMain.ExportType.Report)
			Else
				XtraMessageBox.Show(Message("A367"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)

			End If
		End Try
	End Sub
	''' <summary>
	''' The current folder sits at index icurrent_folder - 1 of arrfoldersOpend. Forward therefore
	''' reads index icurrent_folder, and Back reads index icurrent_folder - 2. With three entries
	''' and icurrent_folder = 2, Forward loads index 2 and moves the cursor to 3. That equals Count,
	''' so Forward is disabled.
	''' </summary>
	Private Sub tbtnForward_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnForward.ItemClick
		Try
			' These shared flags and preNode are set before any tree focus changes below. Moving
			' forward always leaves an entry behind, so Back is enabled.
			blnBackForward = True
			tbtnBack.Enabled = True
			blnClickOnGrid = False
			preNode = trvExplorer.FocusedNode

			tempnode = Getnode("DV")
			Dim fcNode As DevExpress.XtraTreeList.Nodes.TreeListNode
			' The form of each history entry decides how it is found. "DV" is the root node, an
			' "MW" prefix is looked up by its PATH field, and a "WORKFLOW" prefix maps to the
			' workflow node. Anything else is treated as a path, its last segment is checked, and
			' it is searched for under DV.
			Dim sNode As String = arrfoldersOpend.Item(icurrent_folder)
			If sNode = "DV" Then
				trvExplorer.SetFocusedNode(Getnode("DV"))
			ElseIf sNode.StartsWith("MW") Then
				fcNode = trvExplorer.FindNodeByFieldValue("PATH", sNode)
				trvExplorer.SetFocusedNode(fcNode)
			ElseIf sNode.StartsWith("WORKFLOW") Then
				trvExplorer.SetFocusedNode(Getnode("WORKFLOW"))
			ElseIf IsFileFolderExist(System.IO.Path.GetFileName(sNode)) Then
				SetTreeSearchNode(Getnode("DV"), sNode)
			Else
				' The entry no longer exists, so it is dropped. Later entries shift down one
				' place, so the unchanged counter now points Forward at the next remaining entry.
				' Exit Sub skips FillTabPage, so the tab keeps showing the current folder.
				arrfoldersOpend.RemoveAt(icurrent_folder)
				icurrent_folder = icurrent_folder
				If icurrent_folder = arrfoldersOpend.Count Then
					tbtnForward.Enabled = False
				End If
				Exit Sub
			End If
			' The tab is filled for the newly focused node before the cursor advances, so a
			' failure in FillTabPage leaves the cursor unchanged.
			Call FillTabPage()
			icurrent_folder = icurrent_folder + 1

			If icurrent_folder = arrfoldersOpend.Count Then
				tbtnForward.Enabled = False
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	Private Sub tbtnBack_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnBack.ItemClick
		Try
			blnBackForward = True
			tbtnForward.Enabled = True
			blnClickOnGrid = False
			preNode = trvExplorer.FocusedNode
			tempnode = Getnode("DV")
			Dim fcNode As DevExpress.XtraTreeList.Nodes.TreeListNode
			' Back reads the entry just before the current one. With icurrent_folder = 2, it loads
			' index 0, and the cursor becomes 1, which disables Back.
			Dim sNode As String = arrfoldersOpend.Item(icurrent_folder - 2)
			If sNode = "DV" Then
				trvExplorer.SetFocusedNode(Getnode("DV"))
			ElseIf sNode.StartsWith("MW") Then
				fcNode = trvExplorer.FindNodeByFieldValue("PATH", sNode)
				trvExplorer.SetFocusedNode(fcNode)
			ElseIf sNode.StartsWith("WORKFLOW") Then
				trvExplorer.SetFocusedNode(Getnode("WORKFLOW"))
			ElseIf IsFileFolderExist(System.IO.Path.GetFileName(sNode)) Then
				SetTreeSearchNode(Getnode("DV"), sNode)
			Else
				' Removing the previous entry shifts the current entry down one index, so the
				' counter drops by one. For example, with icurrent_folder = 3 and index 1 removed,
				' the current entry moves from index 2 to index 1, and the counter becomes 2.
				arrfoldersOpend.RemoveAt(icurrent_folder - 2)
				icurrent_folder = icurrent_folder - 1
				If icurrent_folder = 1 Then
					tbtnBack.Enabled = False
				End If
				Exit Sub
			End If
			Call FillTabPage()
			icurrent_folder = icurrent_folder - 1
			If icurrent_folder = 1 Then
				tbtnBack.Enabled = False
			End If

		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	Private Sub popAddToFav_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popAddToFav.ItemClick
		Try
			' Rows with ID MWFL or MWFD do not add themselves. Instead, the user picks .msg items
			' in an OpenVault dialog opened in TASK mode for MWFL and SCAN mode for MWFD. The two
			' inner branches cover both values of the outer test, so frmOpenvault is always
			' assigned before ShowDialog.
			If CBool(gvActiveView.GetFocusedRowCellValue("ID") = "MWFD" Or gvActiveView.GetFocusedRowCellValue("ID") = "MWFL") Then
				Dim frmOpenvault As OpenVault.frmOpenvault
				If gvActiveView.GetFocusedRowCellValue("ID") = "MWFL" Then
					frmOpenvault = New OpenVault.frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False, Nothing)
				ElseIf gvActiveView.GetFocusedRowCellValue("ID") = "MWFD" Then
					frmOpenvault = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, Nothing)
				End If
				If frmOpenvault.ShowDialog = DialogResult.OK Then
					Dim arr_list_file As New ArrayList
					For i As Integer = 0 To frmOpenvault.arrIDPath.Count - 1
						' Only the file-name part of each picked path is stored as the favorite
						' key.
						Dim ss As String = System.IO.Path.GetFileName(frmOpenvault.arrIDPath(i).ToString)
						arr_list_file.Add(ss)
					Next
					Call UpdateFavorites(MelranexBL.mainmodule.FavoriteSaveMode.ADD, arr_list_file)
				End If
			Else
				Call UpdateFavorites(MelranexBL.mainmodule.FavoriteSaveMode.ADD)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub

	Private Sub popRemoveFav_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popRemoveFav.ItemClick
		Try
			Call UpdateFavorites(MelranexBL.mainmodule.FavoriteSaveMode.DELETE)
			' When the tree is on an MWFL or MWFD node, the list is refreshed after the delete.
			If CBool(trvExplorer.FocusedNode.Tag = "MWFL" Or trvExplorer.FocusedNode.Tag = "MWFD") Then
				mnuRefresh_ItemClick(Nothing, Nothing)
			End If
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' Items come from arr_list when it is given; otherwise they come from the selected rows of
	''' objMain.gvActiveView. In both cases the method returns early if GetSelectedRows gives
	''' Nothing.
	''' </summary>
	Public Sub UpdateFavorites(ByVal upmode As MelranexBL.mainmodule.FavoriteSaveMode, Optional ByVal arr_list As ArrayList = Nothing)
		Try
			Dim selectedRow() As Integer = objMain.gvActiveView.GetSelectedRows()
			If selectedRow Is Nothing Then
				Return
			End If
			Dim arr_files_folders As New ArrayList
			If arr_list Is Nothing Then
				' The Int16 counters limit the method to 32767 items. Past that the counter
				' overflows, and the Catch logs the exception.
				For i As Int16 = 0 To selectedRow.Length - 1
					' Rows with an empty ID are skipped. A row whose ID is "DR" adds its PATH
					' value, and any other row adds its ID.
					If Len(objMain.gvActiveView.GetRowCellValue(selectedRow(i), objMain.gvActiveView.Columns("ID")).ToString) <> 0 Then
						If objMain.gvActiveView.GetRowCellValue(selectedRow(i), objMain.gvActiveView.Columns("ID")).ToString = "DR" Then
							arr_files_folders.Add(objMain.gvActiveView.GetRowCellValue(selectedRow(i), objMain.gvActiveView.Columns("PATH")).ToString)
						Else
							arr_files_folders.Add(objMain.gvActiveView.GetRowCellValue(selectedRow(i), objMain.gvActiveView.Columns("ID")).ToString)
						End If
					End If
				Next
			Else
				For i As Integer = 0 To arr_list.Count - 1
					arr_files_folders.Add(arr_list.Item(i))
				Next
			End If
			' One Favorites object handles every item, each sent with upmode and strUserId. It is
			' disposed after the loop, and the toolbar is then reloaded so it reflects the
			' changes.
			Dim favObj As New MelranexBL.MelranexMisc.Favorites
			For j As Int16 = 0 To arr_files_folders.Count - 1
				favObj.UpdateFavorites(upmode, CStr(arr_files_folders(j)), strUserId)
			Next
			favObj.Dispose()
			FillFavToolbar()

		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Sub
	''' <summary>
	''' Returns the first column of the first row, PROFILEID, for the profile marked DEFAULTPROFILE
	''' = 1. That profile is found in the template linked to the folder's FOLDERSTRUCTURE row.
	''' Single quotes in fldrid are doubled before being placed in the SQL text, and vbTab only
	''' separates the join from WHERE. After an exception, the function returns Nothing.
	''' </summary>
	Private Function GetDefaultProfile(ByVal fldrid As String) As String
		Try
			GetDefaultProfile = objDB.cmdExecuteScalar("SELECT PT.PROFILEID,PT.DEFAULTPROFILE,P.PROFILENAME,P.PROFILEDESC, P.ISLIVE FROM PROFILETEMPLATE PT INNER JOIN PROFILE P ON PT.PROFILEID=P.PROFILEID" & vbTab & "WHERE PT.PROFTEMPID = (SELECT PROFILEID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(fldrid, "'", "''") & "') and pt.DEFAULTPROFILE =1", False)
		Catch ex As Exception
			WriteLog(ex.ToString())
			If show_error = True Then
				MessageBox.Show(ex.ToString)
			End If
		End Try
	End Function
End Class
