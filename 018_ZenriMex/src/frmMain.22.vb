' Handles the main form's commands for creating cabinets, folders and files, opening the template
' editors, setting up the new-item popup menus and adding items to favorites. Each creation
' handler reads the first two characters of the focused explorer node's Tag to decide where the
' user is: the root, a drawer, a folder, or the shared space. It then runs checks for existence,
' auto-filing and access rights through shared helpers, opens a modal dialog and disposes it. In
' the shared space, the target folder comes from the single focused grid row, or from
' SharedSpaceSelectedFolderID when no row is selected. Each handler catches its own errors, logs
' them with WriteLog and shows them only when show_error is set.
Imports MelranexBL
Imports DVCommon
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.Win32
Imports System.DirectoryServices
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraBars

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The popup item, the toolbar button and the Folder menu all route here. blnRightClick stays
    ''' raised while the handler runs and is cleared in Finally on every path, including the early
    ''' Exit Sub returns.
    ''' </summary>
    Private Sub popupNewCabFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewCabFolder.ItemClick, tbtnNewFolder.ItemClick, mnuFolder.ItemClick
        Try
            blnRightClick = True
            ' A "DV" prefix marks the root node, where only a cabinet can be created. That needs
            ' the application-level CREATECABINETS right rather than a per-item right.
            If trvExplorer.FocusedNode.Tag.Substring(0, 2) = "DV" Then 'if right click on the root node
                If Applicationright(APPRIGHT.CREATECABINETS) = True Then 'Cabinet Creation Right
                    Dim frm = New frmCabinetWizard : frm.ShowDialog() : frm.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                'Changes made on 18th Nov 2008 to show a message if auto filing rules exists in a cabinet 
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then ' Changes for dvision/shared cabinet drawers
                ' For a drawer, the default profile is found from the node's PATH. A result of
                ' "-1" skips the auto-filing check, so creation goes straight to the rights check.
                Dim StrProf As String = GetDefaultProfile(trvExplorer.FocusedNode("PATH").ToString())
                If StrProf <> "-1" Then
                    If IsAutoFillingApplied(StrProf) Then
                        XtraMessageBox.Show(Message("A509"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If

                ' The per-item check uses the node's SEID and OWNERID columns with the NEWFOLDER
                ' right. A failure shows the same A49 message as the cabinet branch.
                If FileFolderRight(CStr(trvExplorer.FocusedNode("SEID")), CStr(trvExplorer.FocusedNode("OWNERID")), MainModule.RIGHT.NEWFOLDER) = True Then
                    'Added strProfileTemplateID to the below frmnewFolder object initialisation.
                    Dim frm As frmNewfolder
                    ' If the selected main tab hosts a tcChild tab control, the Tag of its
                    ' selected page is passed as the profile template ID; otherwise an empty
                    ' string is passed. Both False flags match the folder branch below, while the
                    ' shared-space branch passes True as the third argument.
                    If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") = True Then
                        frm = New frmNewfolder(CStr(trvExplorer.FocusedNode("PATH")), DirectCast(DirectCast(tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Tag.ToString(), False, False)
                    Else
                        frm = New frmNewfolder(CStr(trvExplorer.FocusedNode("PATH")), "", False, False)
                    End If
                    frm.ShowDialog()
                    frm.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" Then 'if right click comes on a folder
                'Added strProfileTemplateID to the below frmnewFolder object initialisation.
                '01-10-2014 cehck folder right before displaying nesting popup
                If IsFileFolderExist(trvExplorer.FocusedNode.Tag) = False Then
                    ' Shown when the folder named by the node Tag no longer exists. The handler
                    ' exits before the auto-filing and rights checks run.
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' For a folder, the Tag itself is tested for auto-filing rules, not a profile ID
                ' as in the drawer branch. A folder with such rules cannot get a new subfolder
                ' here.
                If IsAutoFillingApplied(trvExplorer.FocusedNode.Tag) Then
                    XtraMessageBox.Show(Message("A509"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If FileFolderRight(CStr(trvExplorer.FocusedNode("SEID")), CStr(trvExplorer.FocusedNode("OWNERID")), MainModule.RIGHT.NEWFOLDER) = True Then
                    Dim frm As frmNewfolder
                    If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") = True Then
                        frm = New frmNewfolder(CStr(trvExplorer.FocusedNode("PATH")), DirectCast(DirectCast(tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Tag.ToString(), False, False)
                    Else
                        frm = New frmNewfolder(CStr(trvExplorer.FocusedNode("PATH")), "", False, False)
                    End If
                    frm.ShowDialog()
                    frm.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                ' Several selected grid rows end the handler with no message. Only zero or one
                ' selected row can pick the target folder.
                If gvActiveView.SelectedRowsCount > 1 Then Exit Sub

                Dim SelectedFolderID As String = "", folderSEID As String = "", folderOwnerID As String = ""
                If gvActiveView.SelectedRowsCount = 0 Then
                    SelectedFolderID = SharedSpaceSelectedFolderID
                    ' With no row selected, the folder currently open in the shared space is the
                    ' target. Its security and owner IDs are read from FOLDERSTRUCTURE, with
                    ' single quotes doubled inside the SQL literal, and the first returned row is
                    ' used.
                    Dim dt As DataTable = objDB.cmdDataTable("SELECT SECURITYID,OWNERID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(SharedSpaceSelectedFolderID, "'", "''") & "'")
                    folderSEID = dt.Rows(0)(0).ToString()
                    folderOwnerID = dt.Rows(0)(1).ToString()
                Else
                    ' With one row selected, the focused row's ID, SEID and OWNERID cells supply
                    ' the target and its rights data.
                    SelectedFolderID = gvActiveView.GetFocusedRowCellValue("ID")
                    folderSEID = gvActiveView.GetFocusedRowCellValue("SEID")
                    folderOwnerID = gvActiveView.GetFocusedRowCellValue("OWNERID")
                End If

                '01-10-2014 cehck folder right before displaying nesting popup
                If IsFileFolderExist(SelectedFolderID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Only IDs starting with "FD" get the auto-filing check; any other ID goes
                ' straight to the rights check.
                If SelectedFolderID.StartsWith("FD") Then 'Check for Autofilling is applied to folder (makes name proprty readonly)
                    If IsAutoFillingApplied(SelectedFolderID) Then
                        XtraMessageBox.Show(Message("A509"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                End If

                If FileFolderRight(folderSEID, folderOwnerID, MainModule.RIGHT.NEWFOLDER) Then
                    ' The folder ID is passed instead of a path, with True as the third argument.
                    ' Setting blnrefillsharedspace before FillTabPage makes the shared-space view
                    ' reload and show the new folder.
                    Dim newFolderForm As New frmNewfolder(SelectedFolderID, "", True, False)
                    newFolderForm.ShowDialog()
                    newFolderForm.Dispose()
                    blnrefillsharedspace = True
                    FillTabPage()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        Finally
            blnRightClick = False
            ' Focus goes back to the node stored in preNode, so the right-click focus change does
            ' not stick. This is skipped when the command came from the grid (blnClickOnGrid).
            If blnClickOnGrid = False Then
                trvExplorer.SetFocusedNode(preNode)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' New files from a template can be created in folders ("FD") and drawers ("DR") with the
    ''' NEWFILE right, and in the shared space. An OK result from the dialog runs the same refresh
    ''' as the Refresh menu item.
    ''' </summary>
    Private Sub popupNewFile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupNewFile.ItemClick
        Try
            If trvExplorer.FocusedNode.Tag.substring(0, 2) = "FD" OrElse trvExplorer.FocusedNode.Tag.substring(0, 2) = "DR" Then 'if right click comes on a folder
                If FileFolderRight(CStr(trvExplorer.FocusedNode("SEID")), CStr(trvExplorer.FocusedNode("OWNERID")), MainModule.RIGHT.NEWFILE) = True Then
                    ' The restriction check runs after the rights check and uses the last segment
                    ' of the node's PATH. The A412 text is formatted with a line break inserted at
                    ' its placeholder.
                    If IsCabinetRestricted(IO.Path.GetFileName(trvExplorer.FocusedNode("PATH").ToString)) = True Then
                        XtraMessageBox.Show(String.Format(Message("A412"), vbNewLine), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim ProfileTemplateId As String
                    ' The profile template ID comes from the selected child tab's Tag, trimmed, in
                    ' the same way as in the new-folder handler; without a tcChild control it is
                    ' empty.
                    If tcmain.SelectedTabPage.Controls.ContainsKey("tcChild") = True Then
                        ProfileTemplateId = DirectCast(DirectCast(tcmain.SelectedTabPage, DevExpress.XtraTab.XtraTabPage).Controls(tcChild.Name), DevExpress.XtraTab.XtraTabControl).SelectedTabPage.Tag.ToString().Trim
                    Else
                        ProfileTemplateId = ""
                    End If
                    ' A drawer's full PATH is passed as the target, while a folder passes its Tag.
                    ' IIf evaluates both arguments, so PATH and Tag are both read whatever the
                    ' node type.
                    Dim createFileForm As New frmCreateFileFromTemplate(
                        CType(IIf(trvExplorer.FocusedNode.Tag.ToString.StartsWith("DR"), trvExplorer.FocusedNode("PATH").ToString, trvExplorer.FocusedNode.Tag.ToString), String), ProfileTemplateId)

                    If createFileForm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        mnuRefresh_ItemClick(Nothing, Nothing)
                    End If
                    createFileForm.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            ElseIf trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                If gvActiveView.SelectedRowsCount > 1 Then Exit Sub
                'Cannot create a new file in a restricted folder
                Dim selectedFolderID As String, folderSEID As String = "", folderOwnerID As String = ""
                ' The target is chosen as in the new-folder handler: the open shared-space folder
                ' with IDs looked up in FOLDERSTRUCTURE when no row is selected, otherwise the
                ' focused row's ID, SEID and OWNERID.
                If gvActiveView.SelectedRowsCount = 0 Then
                    selectedFolderID = SharedSpaceSelectedFolderID
                    Dim dt As DataTable = objDB.cmdDataTable("SELECT SECURITYID,OWNERID FROM FOLDERSTRUCTURE WHERE FOLDERID='" & Replace(SharedSpaceSelectedFolderID, "'", "''") & "'")
                    folderSEID = dt.Rows(0)(0).ToString()
                    folderOwnerID = dt.Rows(0)(1).ToString()
                Else
                    selectedFolderID = gvActiveView.GetFocusedRowCellValue("ID")
                    folderSEID = gvActiveView.GetFocusedRowCellValue("SEID")
                    folderOwnerID = gvActiveView.GetFocusedRowCellValue("OWNERID")
                End If

                ' Here the restriction check runs before the existence check and uses the folder
                ' ID itself rather than a path segment. No auto-filing check is made when creating
                ' files.
                If IsCabinetRestricted(selectedFolderID) = True Then
                    XtraMessageBox.Show(String.Format(Message("A412"), vbNewLine), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                '01-10-2014 cehck folder right before displaying nesting popup
                If IsFileFolderExist(selectedFolderID) = False Then
                    XtraMessageBox.Show(Message("A44"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                If FileFolderRight(folderSEID, folderOwnerID, MainModule.RIGHT.NEWFILE) Then
                    ' The shared space always passes an empty profile template ID, whatever tab is
                    ' open.
                    Dim fileFromTemplate As New frmCreateFileFromTemplate(selectedFolderID, "")
                    If fileFromTemplate.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        mnuRefresh_ItemClick(Nothing, Nothing)
                    End If
                    fileFromTemplate.Dispose()
                Else
                    XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This handler and the four below differ only in the OtherTemplate value passed: Folder, File,
    ''' Profile, Security or Audit. Each needs the SETTEMPLATE application right and opens the
    ''' editor without blocking through Show, so the form is not disposed here.
    ''' </summary>
    Private Sub popupFolderTemplate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupFolderTemplate.ItemClick, mnuFolderTemplates.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim frm = New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.Folder)
                frm.Show()
            Else 'Rights check to edit Template
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the template editor in File mode under the same SETTEMPLATE check.
    ''' </summary>
    Private Sub popupFileTemplate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupFileTemplate.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim frm = New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.File)
                frm.Show()
            Else 'Rights check to edit Template
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the template editor in Profile mode under the same SETTEMPLATE check.
    ''' </summary>
    Private Sub popupProfileTemplate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupProfileTemplate.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim frm = New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.Profile)
                frm.Show()
            Else 'Rights check to edit Template
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the template editor in Security mode under the same SETTEMPLATE check.
    ''' </summary>
    Private Sub popupSecurityTemplate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupSecurityTemplate.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim frm = New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.Security)
                frm.Show()
            Else 'Rights check to edit Template
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the template editor in Audit mode under the same SETTEMPLATE check.
    ''' </summary>
    Private Sub popupAuditTemplate_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popupAuditTemplate.ItemClick
        Try
            If Applicationright(APPRIGHT.SETTEMPLATE) = True Then
                Dim frm = New frmFolderPropertyTemplate(frmFolderPropertyTemplate.OtherTemplate.Audit)
                frm.Show()
            Else 'Rights check to edit Template
                XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs as either popup opens, so item states follow the node focused at that moment.
    ''' AlterNewFolderMenu runs first. On the root ("DV") every file-creating item is disabled and
    ''' the CSV folder item is hidden. On any other node those items are enabled, and the CSV folder
    ''' item is shown only to admins.
    ''' </summary>
    Private Sub mnuNewCabFol_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewCabFol.Popup, popNewCabFolTree.Popup
        Try
            AlterNewFolderMenu()
            If trvExplorer.FocusedNode.Tag = "DV" Then
                popupNewFile.Enabled = False
                popupNewExcel.Enabled = False
                popupNewRtf.Enabled = False
                popNewPDF.Enabled = False
                popupRetentionBlankGrid.Enabled = False
                popupNewCSVFolder.Visibility = BarItemVisibility.Never
            Else
                popupNewFile.Enabled = True
                popupNewExcel.Enabled = True
                popupNewRtf.Enabled = True
                popNewPDF.Enabled = True
                popupRetentionBlankGrid.Enabled = True
                If ISADMIN Then popupNewCSVFolder.Visibility = BarItemVisibility.Always Else popupNewCSVFolder.Visibility = BarItemVisibility.Never
            End If


            ' Outside the enterprise edition these items are hidden, which overrides the enabled
            ' states set above. This handler never makes them visible again.
            If Not blnEnterpriseEdition Then
                popupNewExcel.Visibility = BarItemVisibility.Never
                popupNewRtf.Visibility = BarItemVisibility.Never
                mnuEditInMelranex.Visibility = BarItemVisibility.Never
                popNewPDF.Visibility = BarItemVisibility.Never
                popupRetentionBlankGrid.Visibility = BarItemVisibility.Never
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Works like the handler above, but it also disables the file items for the shared space and
    ''' leaves the CSV folder item alone. The event is never cancelled, so the popup always opens.
    ''' </summary>
    Private Sub popupNewCabinet_BeforePopup(sender As Object, e As ComponentModel.CancelEventArgs) Handles popupNewCabinet.BeforePopup
        Try
            AlterNewFolderMenu()

            If trvExplorer.FocusedNode.Tag = "DV" OrElse trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                popupNewFile.Enabled = False
                popupNewExcel.Enabled = False
                popupNewRtf.Enabled = False
                popNewPDF.Enabled = False
                popupRetentionBlankGrid.Enabled = False
            Else
                popupNewFile.Enabled = True
                popupNewExcel.Enabled = True
                popupNewRtf.Enabled = True
                popNewPDF.Enabled = True
                popupRetentionBlankGrid.Enabled = True
            End If
            If Not blnEnterpriseEdition Then
                popupNewExcel.Visibility = BarItemVisibility.Never
                popupNewRtf.Visibility = BarItemVisibility.Never
                mnuEditInMelranex.Visibility = BarItemVisibility.Never
                popNewPDF.Visibility = BarItemVisibility.Never
                popupRetentionBlankGrid.Visibility = BarItemVisibility.Never
            End If

            ' The e-form entries are rebuilt last, after the fixed items are set, each time this
            ' popup opens.
            GenerateEFormMenu()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Private Sub tbtnEmailWith_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnEmailWith.ItemClick

    End Sub


    ''' <summary>
    ''' In the Search module, the focused search-tree node's Tag is added directly. Otherwise the
    ''' "MWFL" and "MWFD" nodes open the vault picker in TASK or SCAN mode, filtered to *.msg, and
    ''' each chosen item becomes a favorite. If the dialog is not confirmed, UpdateFavorites still
    ''' runs with an empty list and the view is refreshed.
    ''' </summary>
    Private Sub popAddToFav_Tree_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles popAddToFav_Tree.ItemClick
        Dim frm As OpenVault.frmOpenvault  ' 30-08-2016 changes
        Dim arr As New ArrayList
        Try
            If strModule = "Search" Then
                arr.Add(trvSearch.FocusedNode.Tag.ToString())
            Else
                If trvExplorer.FocusedNode.Tag = "MWFL" Then ' 30-08-2016 changes
                    frm = New OpenVault.frmOpenvault(strUserId, "TASK", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None) ' 30-08-2016 changes
                ElseIf trvExplorer.FocusedNode.Tag = "MWFD" Then
                    frm = New OpenVault.frmOpenvault(strUserId, "SCAN", "", False, "*.msg", "DV", False, OpenVault.frmOpenvault.OpenVaultCallFrom.None) ' 30-08-2016 changes
                End If ' 30-08-2016 changes
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    For lngCount As Integer = 0 To frm.arrIDPath.Count - 1
                        Dim strTmp As String
                        ' Only the last path segment is stored. For example, a picked path ending
                        ' in \FD0001 adds "FD0001".
                        strTmp = IO.Path.GetFileName(frm.arrIDPath(lngCount).ToString)
                        arr.Add(strTmp)
                    Next
                End If
            End If
            UpdateFavorites(FavoriteSaveMode.ADD, arr)

            mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the focused tree node to favorites by the last segment of its PATH. The root "DV" is
    ''' skipped. Unlike popAddToFav_Tree, no refresh follows.
    ''' </summary>
    Private Sub poptreeAddtoFav_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles poptreeAddtoFav.ItemClick
        Try
            If trvExplorer.FocusedNode.Tag <> "DV" Then
                Dim arr As New ArrayList
                arr.Add(IO.Path.GetFileName(trvExplorer.FocusedNode("PATH").ToString))
                UpdateFavorites(FavoriteSaveMode.ADD, arr)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
