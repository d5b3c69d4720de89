' Sets the enabled state and visibility of the main form's menu, popup and toolbar items so that
' the commands offered match whatever the user has focused. MenuEnableDisable takes the first two
' characters of Strstring as a context code and runs one Select Case branch for that code. It then
' applies the strMod overrides, the multi-select preview switch, and the edition and feature flags
' that follow End Select. Items a branch does not assign keep whatever state an earlier call left
' them in, so the final menu depends on the order of calls as well as on the arguments. The method
' reads shared form state such as ISADMIN, blnEnterpriseEdition, arrCutCopyList, the focused
' trvExplorer node and the active grid view. Exceptions raised inside the Try are logged and
' optionally shown rather than passed to the caller.
Option Explicit On

Imports DevExpress.XtraBars
Imports System.IO
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Menu"
    ''' <summary>
    ''' Only the first two characters of Strstring choose a case; the MW case also compares the
    ''' whole string. Multiple is "S" or "M". strOptional and strCheck are numeric text compared
    ''' against integers. strControl "T" makes DV read the focused tree node, and FD reads the grid
    ''' row only for "G". strMod "F" and "C" apply restrictions after the branch. strVer "V" and
    ''' strDocType "1"/"2" narrow the FL case. Omitted arguments behave as a single selection in
    ''' state 0 with the tree context.
    ''' </summary>
    Public Sub MenuEnableDisable(Strstring As String, Optional Multiple As String = "S", Optional strOptional As String = "0", Optional strCheck As String = "0", Optional ByVal strControl As String = "T", Optional ByVal strMod As String = "E", Optional ByVal strVer As String = "N", Optional ByVal strDocType As String = "0")
        ' Because of the Substring, "FDabc" and "FD" both give ids "FD". This line runs before the
        ' Try, so a Strstring shorter than two characters, or Nothing, throws to the caller
        ' instead of reaching the Catch and the log.
        Dim ids As String = Strstring.ToString().Substring(0, 2)
        Try
            ' In mode "F" the whole update is skipped while blnSearchThread is False, so every
            ' item keeps the state the previous call set. When it is True the method runs normally
            ' and the "F" restrictions after End Select apply.
            If strMod = "F" Then
                If Not blnSearchThread Then
                    Exit Sub
                End If
            End If
            ' The admin header and file count/list submenus are set on every call that passes the
            ' mode check. They run before the case is chosen, so they follow ISADMIN even when ids
            ' matches no case.
            If ISADMIN = True Then
                BarHeaderAdmin.Visibility = BarItemVisibility.Always
                BarSubFileCounts.Visibility = BarItemVisibility.Always
                BarSubFileLists.Visibility = BarItemVisibility.Always
            Else
                BarHeaderAdmin.Visibility = BarItemVisibility.Never
                BarSubFileCounts.Visibility = BarItemVisibility.Never
                BarSubFileLists.Visibility = BarItemVisibility.Never
            End If
            ' Each Case handles one two-character context code. An ids value that matches none,
            ' for example "XY", changes only the admin items above and the common overrides after
            ' End Select. All other items keep their previous state.
            Select Case ids
                Case "SS"
                    ' With no shared-space folder ID recorded, or no ID value in the focused row
                    ' of objMain.gvActiveView, almost everything is locked and Print is the only
                    ' command this list enables. OrElse skips the row lookup when the folder ID is
                    ' already empty.
                    If SharedSpaceSelectedFolderID = "" OrElse objMain.gvActiveView.GetFocusedRowCellValue("ID") Is Nothing Then
                        mnuNewCabFol.Enabled = False
                        mnuOpenNewTab.Enabled = False
                        popupNewFile.Enabled = False
                        popupNewExcel.Enabled = False
                        popupNewRtf.Enabled = False
                        popNewPDF.Enabled = False
                        popupRetentionBlankGrid.Enabled = False
                        popupNewFolderCSV.Visibility = BarItemVisibility.Never
                        popupNewCSVFolder.Visibility = BarItemVisibility.Never
                        popupCSVNewFolder.Visibility = BarItemVisibility.Never
                        popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                        popNewFoldersCSV.Visibility = BarItemVisibility.Never
                        popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                        mnuVersionHistory.Enabled = False
                        mnuRouteDocs.Enabled = False
                        mnuCreateLink.Enabled = False
                        popFlag.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuEmail.Enabled = False
                        mnuPrint.Enabled = True
                        popEmailTo.Enabled = False
                        mnuCut.Enabled = False
                        mnucopy.Enabled = False
                        mnuPaste.Enabled = False
                        mnuSelectAll.Enabled = False
                        mnuDelete.Enabled = False
                        mnuRename.Enabled = False
                        mnuProperties.Enabled = False
                        mnuEditDesc.Enabled = False
                        mnuChangeProfile.Enabled = False
                        popCustomizeGridBlank.Enabled = False
                        mnuThumbnails.Enabled = False
                        mnuVersionHistory.Enabled = False
                        mnuBtmPnl.Enabled = False
                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        tbtnNew.Enabled = False
                        tbtnthumbnails.Enabled = False
                        tbtnImport.Enabled = False
                        tbtnScan.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnCopy.Enabled = False
                        tbtnPaste.Enabled = False
                        tbtnDelete.Enabled = False
                        tbtnPDFOptions.Enabled = False
                        popSignRequest.Visibility = BarItemVisibility.Never
                        tbtnEmailWith.Enabled = False
                        ' No case in this method shows the previous/next panel or the open-file
                        ' button again. Once SS, WF, CO, MW or DV hides them, they stay hidden
                        ' through later calls of this method.
                        pnlPrevNext.Visible = False
                        cmdOpenFile.Visible = False
                    ElseIf objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FL") Then
                        mnuNewCabFol.Enabled = False
                        mnuOpenNewTab.Enabled = False
                        popupNewFile.Enabled = False
                        popupNewExcel.Enabled = False
                        popupNewRtf.Enabled = False
                        popNewPDF.Enabled = False
                        popupRetentionBlankGrid.Enabled = False
                        popupNewFolderCSV.Visibility = BarItemVisibility.Never
                        popupNewCSVFolder.Visibility = BarItemVisibility.Never
                        popupCSVNewFolder.Visibility = BarItemVisibility.Never
                        popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                        popNewFoldersCSV.Visibility = BarItemVisibility.Never
                        popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                        mnuVersionHistory.Enabled = False
                        mnuRouteDocs.Enabled = False
                        mnuCreateLink.Enabled = False
                        popFlag.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuEmail.Enabled = False
                        mnuPrint.Enabled = True
                        popEmailTo.Enabled = False
                        mnuCut.Enabled = False
                        mnucopy.Enabled = False
                        mnuPaste.Enabled = False
                        mnuSelectAll.Enabled = False
                        mnuDelete.Enabled = False
                        mnuRename.Enabled = False
                        mnuProperties.Enabled = False
                        mnuEditDesc.Enabled = False
                        mnuChangeProfile.Enabled = False
                        popCustomizeGridBlank.Enabled = False
                        mnuThumbnails.Enabled = False
                        mnuVersionHistory.Enabled = False
                        mnuBtmPnl.Enabled = False
                        mnuSubRightPanel.Enabled = False
                        mnuSubArrangeIcon.Enabled = False
                        tbtnNew.Enabled = False
                        tbtnthumbnails.Enabled = False
                        tbtnImport.Enabled = False
                        tbtnScan.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnCopy.Enabled = False
                        tbtnPaste.Enabled = False
                        tbtnDelete.Enabled = False
                        tbtnPDFOptions.Enabled = False
                        popSignRequest.Visibility = BarItemVisibility.Never
                        tbtnEmailWith.Enabled = False
                        pnlPrevNext.Visible = False
                        cmdOpenFile.Visible = False
                    ElseIf objMain.gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FD") Then

                    End If
                    ' ClearBottomTabs runs on every SS path, after whichever item list was
                    ' applied.
                    ClearBottomTabs()

                ' WF applies the SS lock-down list unconditionally, with Print as the only item it
                ' enables. It then clears the bottom tabs the same way SS and MW do.
                Case "WF"
                    mnuNewCabFol.Enabled = False
                    mnuOpenNewTab.Enabled = False
                    popupNewFile.Enabled = False
                    popupNewExcel.Enabled = False
                    popupNewRtf.Enabled = False
                    popNewPDF.Enabled = False
                    popupRetentionBlankGrid.Enabled = False
                    popupNewFolderCSV.Visibility = BarItemVisibility.Never
                    popupNewCSVFolder.Visibility = BarItemVisibility.Never
                    popupCSVNewFolder.Visibility = BarItemVisibility.Never
                    popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                    popNewFoldersCSV.Visibility = BarItemVisibility.Never
                    popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = False
                    mnuScanDocs.Enabled = False
                    mnuVersionHistory.Enabled = False
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False
                    popFlag.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuEmail.Enabled = False
                    mnuPrint.Enabled = True
                    popEmailTo.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuSelectAll.Enabled = False
                    mnuDelete.Enabled = False
                    mnuRename.Enabled = False
                    mnuProperties.Enabled = False
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False
                    popCustomizeGridBlank.Enabled = False
                    mnuThumbnails.Enabled = False
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = False
                    mnuSubRightPanel.Enabled = False
                    mnuSubArrangeIcon.Enabled = False
                    tbtnNew.Enabled = False
                    tbtnthumbnails.Enabled = False
                    tbtnImport.Enabled = False
                    tbtnScan.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = False
                    pnlPrevNext.Visible = False
                    cmdOpenFile.Visible = False
                    ClearBottomTabs()

                ' CO keeps Select All, thumbnails and the bottom panel usable and disables the
                ' editing, import, check-in and email commands. Unlike SS, WF and MW, it does not
                ' call ClearBottomTabs. Items it never assigns, such as popupNewFile or mnuEmail,
                ' stay as the previous call set them.
                Case "CO" 'Coresponding Grid
                    mnuNewCabFol.Enabled = False
                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = False
                    mnuScanDocs.Enabled = False
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False

                    popEmailTo.Enabled = False
                    mnuPrint.Enabled = True
                    mnuSubExport.Enabled = (False)
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never

                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuSelectAll.Enabled = True
                    popCustomizeGridBlank.Enabled = False
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = (False)
                    mnuBtmPnl.Enabled = True
                    tbtnNew.Enabled = False
                    tbtnthumbnails.Enabled = True
                    tbtnImport.Enabled = False
                    tbtnScan.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = False
                    pnlPrevNext.Visible = False
                    cmdOpenFile.Visible = False
                    If strOptional = 5 Then
                        tbtnDelete.Enabled = True
                        mnuDelete.Enabled = True
                    End If

                    mnuOpenNewTab.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuFolder.Enabled = False

                    mnuDelete.Enabled = False
                    mnuRename.Enabled = False
                    mnuProperties.Enabled = False
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False
                    tbtnDelete.Enabled = False
                    popFlag.Enabled = False
                ' MW disables nearly every command as WF does, but it decides the thumbnail items
                ' from the full code and then clears the bottom tabs.
                Case "MW" 'My WorkSpace Grid
                    mnuNewCabFol.Enabled = False
                    mnuOpenNewTab.Enabled = False
                    popupNewFile.Enabled = False
                    popupNewExcel.Enabled = False
                    popupNewRtf.Enabled = False
                    popNewPDF.Enabled = False
                    popupRetentionBlankGrid.Enabled = False
                    popupNewFolderCSV.Visibility = BarItemVisibility.Never
                    popupNewCSVFolder.Visibility = BarItemVisibility.Never
                    popupCSVNewFolder.Visibility = BarItemVisibility.Never
                    popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                    popNewFoldersCSV.Visibility = BarItemVisibility.Never
                    popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = False
                    mnuScanDocs.Enabled = False
                    mnuVersionHistory.Enabled = False
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False
                    popFlag.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuEmail.Enabled = False
                    mnuPrint.Enabled = True
                    popEmailTo.Enabled = False
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never

                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuSelectAll.Enabled = False
                    mnuDelete.Enabled = False
                    mnuRename.Enabled = False
                    mnuProperties.Enabled = False
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False
                    popCustomizeGridBlank.Enabled = False
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = False
                    tbtnNew.Enabled = False
                    ' This test uses the whole Strstring, not just ids. The three listed
                    ' four-character codes turn both thumbnail controls off. Any other MW value,
                    ' for example "MW" on its own, turns both on, replacing the True set on
                    ' mnuThumbnails a few lines above.
                    If Strstring = "MWPS" OrElse Strstring = "MWRL" OrElse Strstring = "MWSR" Then
                        tbtnthumbnails.Enabled = False
                        mnuThumbnails.Enabled = False
                    Else
                        tbtnthumbnails.Enabled = True
                        mnuThumbnails.Enabled = True
                    End If
                    tbtnImport.Enabled = False
                    tbtnScan.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = False
                    pnlPrevNext.Visible = False
                    cmdOpenFile.Visible = False
                    ClearBottomTabs()

                ' DV gives the shared new-item command the cabinet caption and enables it. DR, FD,
                ' FL, DD and MF put the folder caption back, so the label shown is the one set by
                ' whichever of these cases ran most recently.
                Case "DV"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewCabinet
                    mnuNewCabFol.Enabled = True

                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False

                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = False
                    mnuScanDocs.Enabled = False
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False

                    popEmailTo.Enabled = False
                    mnuPrint.Enabled = True
                    mnuSubExport.Enabled = False
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuSelectAll.Enabled = True
                    popCustomizeGridBlank.Enabled = False
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = True
                    tbtnNewFolder.Enabled = False
                    tbtnNew.Enabled = True
                    popupNewFile.Enabled = False
                    popupNewExcel.Enabled = False
                    popupNewRtf.Enabled = False
                    popNewPDF.Enabled = False
                    popupRetentionBlankGrid.Enabled = False
                    popupNewFolderCSV.Visibility = BarItemVisibility.Never
                    popupNewCSVFolder.Visibility = BarItemVisibility.Never
                    popupCSVNewFolder.Visibility = BarItemVisibility.Never
                    popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                    popNewFoldersCSV.Visibility = BarItemVisibility.Never
                    popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never

                    tbtnthumbnails.Enabled = True
                    tbtnImport.Enabled = False
                    tbtnScan.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = False
                    popupTbQuickEmail.Enabled = False
                    BarSubEmailTempl.Enabled = True
                    pnlPrevNext.Visible = False
                    cmdOpenFile.Visible = False
                    If strOptional = 5 Then
                        tbtnDelete.Enabled = True
                        mnuDelete.Enabled = True
                    End If
                    ' With strControl "T" the selection is the focused tree node. Rename stays
                    ' available, while delete, properties, export, the flag and open-in-new-tab
                    ' are disabled, and the profile command depends on the node's PATH.
                    If strControl = "T" Then
                        mnuOpenNewTab.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        mnuFolder.Enabled = False
                        mnuDelete.Enabled = False
                        mnuRename.Enabled = True
                        mnuProperties.Enabled = False
                        mnuEditDesc.Enabled = False
                        ' The node's PATH cell is reduced to its last path segment with
                        ' Path.GetFileName before IsAutoFillingApplied checks it; a PATH of
                        ' "A\B\C" is checked as "C". The grid branch below passes the row's ID
                        ' instead.
                        If IsAutoFillingApplied(System.IO.Path.GetFileName(trvExplorer.FocusedNode(trvExplorer.Columns("PATH")).ToString)) Then
                            mnuChangeProfile.Enabled = True
                        Else
                            mnuChangeProfile.Enabled = False
                        End If
                        tbtnDelete.Enabled = False
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                        mnuBurnToCDDVD.Enabled = True
                        mnuSubExport.Enabled = True
                        mnuFolder.Enabled = True
                        mnuDelete.Enabled = True
                        ' The cell is an Object compared to a String at run time. A row whose PATH
                        ' equals this fixed value keeps Properties disabled, and any other PATH
                        ' enables it. The DR case applies the same rule to the focused tree row.
                        If gvActiveView.GetFocusedRowCellValue("PATH") = "FD99999998" Then
                            mnuProperties.Enabled = False
                        Else
                            mnuProperties.Enabled = True
                        End If
                        mnuEditDesc.Enabled = True
                        ' The profile command is enabled only when IsAutoFillingApplied returns
                        ' True for the focused row's ID. A Nothing ID would fail on ToString and
                        ' be logged by the Catch.
                        If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString) Then
                            mnuChangeProfile.Enabled = True
                        Else
                            mnuChangeProfile.Enabled = False
                        End If
                        tbtnDelete.Enabled = True
                        ' Rename and open-in-new-tab need a single item, so "M" disables both. Any
                        ' other value, including the default "S", enables them.
                        If Multiple = "M" Then
                            mnuRename.Enabled = False
                            mnuOpenNewTab.Enabled = False
                        Else
                            mnuOpenNewTab.Enabled = True
                            mnuRename.Enabled = True
                        End If
                    End If
                ' DR enables folder creation, import, scan, export, delete and email-to. The CSV
                ' folder tools are shown only to administrators on the enterprise edition.
                Case "DR"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                    mnuNewCabFol.Enabled = True

                    mnuCheckin.Enabled = False
                    mnuCheckout.Enabled = False

                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    popEmailTo.Enabled = True
                    ' For folders only the email-to popup is enabled; the default email
                    ' application and quick email entries are disabled. FL is the one case in this
                    ' method that turns these back on.
                    popDefaultEmailApp.Enabled = False
                    popTbDefaultEmailApp.Enabled = False
                    mnuQuickEmail.Enabled = False
                    BarSubEmailTemplate.Enabled = True
                    mnuFolder.Enabled = True
                    mnuPrint.Enabled = True
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    ' Unlike the DV grid branch, this PATH check reads the focused row of
                    ' trvExplorer. A tree row with the fixed PATH value keeps Properties disabled.
                    If trvExplorer.GetFocusedRowCellValue("PATH") = "FD99999998" Then
                        mnuProperties.Enabled = False
                    Else
                        mnuProperties.Enabled = True
                    End If
                    mnuBtmPnl.Enabled = True
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False
                    popCustomizeGridBlank.Enabled = True
                    tbtnNewFolder.Enabled = True
                    tbtnNew.Enabled = True
                    popupNewFile.Enabled = False
                    popupNewExcel.Enabled = False
                    popupNewRtf.Enabled = False
                    popNewPDF.Enabled = False
                    popupRetentionBlankGrid.Enabled = False

                    ' An administrator without the enterprise edition passes the outer test but
                    ' not the inner one, so the CSV items keep their previous visibility. A
                    ' non-administrator always has them hidden here.
                    If ISADMIN = True Then
                        If blnEnterpriseEdition = True Then
                            popupNewFolderCSV.Visibility = BarItemVisibility.Always
                            popupNewCSVFolder.Visibility = BarItemVisibility.Always
                            popupCSVNewFolder.Visibility = BarItemVisibility.Always
                            popupNewFolderFromCSV.Visibility = BarItemVisibility.Always
                            popNewFoldersCSV.Visibility = BarItemVisibility.Always
                            popFoldersFromCSVGrid.Visibility = BarItemVisibility.Always
                        End If
                    Else
                        popupNewFolderCSV.Visibility = BarItemVisibility.Never
                        popupNewCSVFolder.Visibility = BarItemVisibility.Never
                        popupCSVNewFolder.Visibility = BarItemVisibility.Never
                        popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                        popNewFoldersCSV.Visibility = BarItemVisibility.Never
                        popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                    End If

                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = True
                    popupTbQuickEmail.Enabled = False
                    BarSubEmailTempl.Enabled = True
                    ' Paste is enabled by the internal cut/copy list; otherwise SaveTabCrash
                    ' (HandlePasteMenu) enables it only when the system clipboard holds dropped
                    ' files.
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Me.Invoke(SaveTabCrash)
                    End If
                    ' A Multiple value other than "S" or "M" leaves rename unchanged in this case.
                    ' Open-in-new-tab is recomputed below either way.
                    If Multiple = "S" Then
                        mnuRename.Enabled = True
                        mnuOpenNewTab.Enabled = True
                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    ' The flag command is available only when the selection does not come from the
                    ' tree ("T").
                    If (strControl = "T") Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                    ' This runs after the Multiple test above and decides the final state of
                    ' open-in-new-tab. For example, a single selection with strControl "T" still
                    ' ends disabled, and "G" with "S" ends enabled.
                    If strControl = "T" OrElse Multiple = "M" Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        mnuOpenNewTab.Enabled = True
                    End If
                ' FD first sets the check-in/checkout items from strOptional and then grants the
                ' folder-level commands. The new-document popups and CSV tools depend on the Tag
                ' of the focused tree node, and a "SHAREDSPACE" node applies a final lock-down.
                Case "FD"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                    mnuNewCabFol.Enabled = True
                    mnuPrint.Enabled = True
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    popSignRequest.Visibility = BarItemVisibility.Never
                    ' strOptional is text compared with integer literals, so with Option Strict
                    ' off it is converted to a number. "0" and "0.0" both match 0. A value of 5 or
                    ' higher matches no branch and leaves the checkout items unchanged.
                    ' Non-numeric text raises InvalidCastException, which the Catch logs.
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                        tbtnCut.Enabled = True
                        mnuCut.Enabled = True
                        mnuRename.Enabled = True
                        ' Share appears only in state 0 with ShowShareLink on. States 1 to 4 each
                        ' hide it, and a multiple selection below hides it too.
                        If ShowShareLink Then
                            popShare.Visibility = BarItemVisibility.Always
                        Else
                            popShare.Visibility = BarItemVisibility.Never
                        End If
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 2 Then
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 4 Then
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                        tbtnCut.Enabled = False
                        mnuCut.Enabled = False
                        mnuRename.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    End If
                    ' This follows the state chain, so Edit is disabled for a folder whatever
                    ' state 0 to 4 chose.
                    mnuEditInMelranex.Enabled = False
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False

                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    popEmailTo.Enabled = True
                    mnuQuickEmail.Enabled = False
                    popDefaultEmailApp.Enabled = False
                    popTbDefaultEmailApp.Enabled = False
                    BarSubEmailTemplate.Enabled = True

                    mnuFolder.Enabled = True
                    ' A multiple selection disables rename and open-in-new-tab and hides Share,
                    ' regardless of the state chosen above. Open-in-new-tab is decided again
                    ' further down.
                    If Multiple = "S" Then
                        mnuRename.Enabled = True
                        mnuOpenNewTab.Enabled = True
                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    End If
                    mnucopy.Enabled = True

                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True

                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = True
                    tbtnNewFolder.Enabled = True
                    tbtnNew.Enabled = True
                    ' A focused tree node tagged "DR" disables the new-document popups and hides
                    ' the CSV tools. Any other tag enables the popups, with the CSV tools again
                    ' limited to enterprise administrators. The Tag is an Object compared as text
                    ' at run time.
                    If trvExplorer.FocusedNode.Tag = "DR" Then
                        popupNewFile.Enabled = False
                        popupNewExcel.Enabled = False
                        popupNewRtf.Enabled = False
                        popNewPDF.Enabled = False
                        popupRetentionBlankGrid.Enabled = False
                        popupNewFolderCSV.Visibility = BarItemVisibility.Never
                        popupNewCSVFolder.Visibility = BarItemVisibility.Never
                        popupCSVNewFolder.Visibility = BarItemVisibility.Never
                        popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                        popNewFoldersCSV.Visibility = BarItemVisibility.Never
                        popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                        mnuEditDesc.Enabled = True
                        ' Under a "DR" node the profile command is recomputed only for strControl
                        ' "G". With any other value it keeps its state from earlier calls.
                        If strControl = "G" Then
                            If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString) Then
                                mnuChangeProfile.Enabled = True
                            Else
                                mnuChangeProfile.Enabled = False
                            End If
                        End If
                    Else
                        popupNewFile.Enabled = True
                        popupNewExcel.Enabled = True
                        popupNewRtf.Enabled = True
                        popNewPDF.Enabled = True

                        popupRetentionBlankGrid.Enabled = True
                        If ISADMIN = True Then
                            If blnEnterpriseEdition = True Then
                                popupNewFolderCSV.Visibility = BarItemVisibility.Always
                                popupNewCSVFolder.Visibility = BarItemVisibility.Always
                                popupCSVNewFolder.Visibility = BarItemVisibility.Always
                                popupNewFolderFromCSV.Visibility = BarItemVisibility.Always
                                popNewFoldersCSV.Visibility = BarItemVisibility.Always

                                popFoldersFromCSVGrid.Visibility = BarItemVisibility.Always
                            End If

                        Else
                            popupNewFolderCSV.Visibility = BarItemVisibility.Never
                            popupNewCSVFolder.Visibility = BarItemVisibility.Never
                            popupCSVNewFolder.Visibility = BarItemVisibility.Never
                            popupNewFolderFromCSV.Visibility = BarItemVisibility.Never
                            popNewFoldersCSV.Visibility = BarItemVisibility.Never
                            popFoldersFromCSVGrid.Visibility = BarItemVisibility.Never
                        End If
                        ' With "G" the focused grid row's ID is checked and description editing is
                        ' enabled. Otherwise the file name of the focused tree node's PATH is
                        ' checked and description editing is disabled.
                        If strControl = "G" Then
                            mnuEditDesc.Enabled = True
                            If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString) Then
                                mnuChangeProfile.Enabled = True
                            Else

                                mnuChangeProfile.Enabled = False
                            End If
                        Else
                            mnuEditDesc.Enabled = False
                            If IsAutoFillingApplied(System.IO.Path.GetFileName(trvExplorer.FocusedNode(trvExplorer.Columns("PATH")).ToString)) Then
                                mnuChangeProfile.Enabled = True
                            Else
                                mnuChangeProfile.Enabled = False
                            End If
                        End If
                    End If
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnPDFOptions.Enabled = False
                    tbtnEmailWith.Enabled = True
                    popupTbQuickEmail.Enabled = False
                    BarSubEmailTempl.Enabled = True

                    ' Paste first follows the internal cut/copy list. When that list is Nothing or
                    ' empty, Paste is enabled only if the system clipboard currently offers a
                    ' file-drop list, such as files copied in Windows Explorer.
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim d As New DataObject()
                        d = CType(Clipboard.GetDataObject(), DataObject)
                        If d IsNot Nothing AndAlso d.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' This final check enables open-in-new-tab only for a single selection outside
                    ' the tree context. It overrides the value set in the Multiple block above.
                    If strControl = "T" OrElse Multiple = "M" Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        mnuOpenNewTab.Enabled = True
                    End If
                    If (strControl = "T") Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                    ' A node tagged "SHAREDSPACE" revokes creation, clipboard, delete, rename,
                    ' checkout, new tab, CSV folder and thumbnail commands. The check sits at the
                    ' end of the case, so none of the earlier grants in this case can survive it.
                    If trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                        tbtnNew.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnDelete.Enabled = False
                        tbtnCopy.Enabled = False
                        tbtnPaste.Enabled = False

                        mnuDelete.Enabled = False
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        mnucopy.Enabled = False
                        mnuPaste.Enabled = False
                        mnuCheckout.Enabled = False
                        mnucopy.Enabled = False
                        mnuCut.Enabled = False
                        mnuOpenNewTab.Enabled = False
                        popNewFoldersCSV.Enabled = False
                        tbtnthumbnails.Enabled = False
                    End If
                ' FL handles files in the grid. For a single selection it reads the focused row's
                ' LINKTO, DOCTYPE and NAME cells to decide on links, sharing, version history and
                ' the PDF tools.
                Case "FL"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                    mnuOpenNewTab.Enabled = False
                    mnuPrint.Enabled = True
                    mnuBtmPnl.Enabled = True
                    If Multiple = "S" Then
                        ' A row with a DBNull LINKTO and a DOCTYPE of "0" or empty may create a
                        ' link and show Share. And and Or do not short-circuit, so all three cell
                        ' reads run. For example, LINKTO DBNull with DOCTYPE "2" fails this test,
                        ' and the branch below then disables version history.
                        If CBool((gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("LINKTO")) Is DBNull.Value) And _
                             (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("DOCTYPE")) = "0" Or _
                             gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("DOCTYPE")).ToString = "")) Then
                            mnuCreateLink.Enabled = True
                            If ShowShareLink Then
                                popShare.Visibility = BarItemVisibility.Always
                            Else
                                popShare.Visibility = BarItemVisibility.Never
                            End If
                            mnuVersionHistory.Enabled = True
                        Else
                            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("DOCTYPE")) = "2" Then
                                mnuVersionHistory.Enabled = False
                            Else
                                mnuVersionHistory.Enabled = True
                            End If
                            mnuCreateLink.Enabled = False
                            popShare.Visibility = BarItemVisibility.Never
                        End If
                        mnuRename.Enabled = True
                        ' The extension is uppercased with Cl_En before the comparison, so
                        ' "report.pdf" and "REPORT.PDF" both give ".PDF". Either one enables the
                        ' PDF options and shows the e-sign item.
                        If IO.Path.GetExtension(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("NAME")))).ToUpper(Cl_En) = ".PDF" Then
                            tbtnPDFOptions.Enabled = True
                            tbtnesign.Visibility = BarItemVisibility.Always
                            If ShowShareLink Then
                                popSignRequest.Visibility = BarItemVisibility.Always
                            End If
                            ' In states 1, 2 or 3 only PDF viewing stays enabled and every editing
                            ' tool is disabled. Any other state, including 0 and 4, enables the
                            ' full PDF tool set.
                            If strOptional = 1 Or strOptional = 2 Or strOptional = 3 Then
                                tbtnsubPDFView.Enabled = True
                                tbtnsubScanaddpages.Enabled = False
                                popmnuSplitPdf.Enabled = False
                                popmnuApndPdf.Enabled = False
                                popmnuPswdProtectPDF.Enabled = False
                                popmnuWatermarkPDF.Enabled = False
                                popmnuOptimizeSize.Enabled = False
                                popSubmnuCnvrtTo.Enabled = False
                                popReorderGrid.Enabled = False
                                tbtnsubAdvanceEdit.Enabled = False
                                popSeparateAllPages.Enabled = False
                                popMergeFile.Enabled = False
                                tbtnImageBasedEditing.Enabled = False
                            Else
                                tbtnsubPDFView.Enabled = True
                                tbtnsubScanaddpages.Enabled = True
                                popmnuSplitPdf.Enabled = True
                                popmnuApndPdf.Enabled = True
                                popmnuPswdProtectPDF.Enabled = True
                                popmnuWatermarkPDF.Enabled = True
                                popmnuOptimizeSize.Enabled = True
                                popSubmnuCnvrtTo.Enabled = True
                                popReorderGrid.Enabled = True
                                tbtnsubAdvanceEdit.Enabled = True
                                popSeparateAllPages.Enabled = True
                                popMergeFile.Enabled = True
                                tbtnImageBasedEditing.Enabled = True
                            End If
                        Else
                            popSignRequest.Visibility = BarItemVisibility.Never
                            tbtnPDFOptions.Enabled = False
                            tbtnesign.Visibility = BarItemVisibility.Never
                        End If
                    ElseIf Multiple = "M" Then
                        ' With several files selected, rename, link creation, version history and
                        ' e-sign are off. IsAllPdfFile then chooses between a PDF popup that
                        ' offers only merging and a hidden popup with the PDF options button
                        ' disabled.
                        mnuCreateLink.Enabled = False
                        mnuRename.Enabled = False
                        mnuVersionHistory.Enabled = False
                        tbtnesign.Visibility = BarItemVisibility.Never
                        If IsAllPdfFile() = True Then
                            poppdf.Visibility = BarItemVisibility.Always
                            tbtnPDFOptions.Enabled = True
                            tbtnsubPDFView.Enabled = False
                            tbtnsubScanaddpages.Enabled = False
                            popmnuSplitPdf.Enabled = False
                            popmnuApndPdf.Enabled = False
                            popmnuPswdProtectPDF.Enabled = False
                            popmnuOptimizeSize.Enabled = False
                            popmnuWatermarkPDF.Enabled = False
                            popSubmnuCnvrtTo.Enabled = False
                            popSeparateAllPages.Enabled = False
                            popReorderGrid.Enabled = False
                            tbtnsubAdvanceEdit.Enabled = False
                            popMergeFile.Enabled = True
                            tbtnImageBasedEditing.Enabled = False
                            If ShowShareLink Then
                                popSignRequest.Visibility = BarItemVisibility.Always
                            End If
                        Else
                            poppdf.Visibility = BarItemVisibility.Never
                            tbtnPDFOptions.Enabled = False
                            tbtnsubPDFView.Enabled = True
                            tbtnsubScanaddpages.Enabled = True
                            popmnuSplitPdf.Enabled = True
                            popmnuApndPdf.Enabled = True
                            popmnuPswdProtectPDF.Enabled = True
                            popmnuWatermarkPDF.Enabled = True
                            popmnuOptimizeSize.Enabled = True
                            popSubmnuCnvrtTo.Enabled = True
                            popSeparateAllPages.Enabled = True
                            popReorderGrid.Enabled = True
                            tbtnsubAdvanceEdit.Enabled = True
                            popMergeFile.Enabled = True
                            tbtnImageBasedEditing.Enabled = True
                            popSignRequest.Visibility = BarItemVisibility.Never
                        End If
                    End If
                    ' The FL state chain mirrors FD but also governs Edit, rename and cut. In
                    ' state 0 Share needs both ShowShareLink and a DBNull LINKTO, and this
                    ' replaces the Share decision made in the selection block above.
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuEditInMelranex.Enabled = True
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                        mnuCut.Enabled = True
                        tbtnCut.Enabled = True
                        If ShowShareLink = True Then
                            If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("LINKTO")) Is DBNull.Value Then
                                popShare.Visibility = BarItemVisibility.Always
                            Else
                                popShare.Visibility = BarItemVisibility.Never
                            End If
                        Else
                            popShare.Visibility = BarItemVisibility.Never
                        End If
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 2 Then
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    ElseIf strOptional = 4 Then
                        mnuCheckout.Enabled = False
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                        mnuRename.Enabled = False
                        mnuCut.Enabled = False
                        tbtnCut.Enabled = False
                        popShare.Visibility = BarItemVisibility.Never
                    End If

                    ' Route, export, copy, delete, properties and description editing are granted
                    ' for every file state here. The strCheck, strVer, strDocType and SHAREDSPACE
                    ' blocks below are what take them back.
                    mnuRouteDocs.Enabled = True

                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    popEmailTo.Enabled = True
                    mnuFolder.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    mnuEditDesc.Enabled = True
                    popCustomizeGridBlank.Enabled = True

                    mnuThumbnails.Enabled = True

                    ' Files whose focused tree node has a root tagged "MW" cannot receive new,
                    ' imported or scanned documents. Any other root enables those commands.
                    If trvExplorer.FocusedNode.RootNode.Tag = "MW" Then
                        tbtnNew.Enabled = False
                        tbtnImport.Enabled = False
                        tbtnScan.Enabled = False
                        mnuNewCabFol.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                    Else
                        tbtnNew.Enabled = True
                        tbtnImport.Enabled = True
                        tbtnScan.Enabled = True
                        mnuNewCabFol.Enabled = True
                        mnuImportDocs.Enabled = True
                        mnuScanDocs.Enabled = True
                    End If

                    popupNewFile.Enabled = True
                    popupNewExcel.Enabled = True
                    popupNewRtf.Enabled = True
                    popNewPDF.Enabled = True
                    popupRetentionBlankGrid.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnEmailWith.Enabled = True
                    popupTbQuickEmail.Enabled = True
                    BarSubEmailTempl.Enabled = True

                    popEmailTo.Enabled = True
                    ' FL is the only case in this method that enables the quick email and default
                    ' email application entries. DR, FD and DD disable them or leave them
                    ' disabled.
                    mnuQuickEmail.Enabled = True
                    popDefaultEmailApp.Enabled = True
                    popTbDefaultEmailApp.Enabled = True
                    BarSubEmailTemplate.Enabled = True
                    ' strCheck is compared numerically, like strOptional. A value of "1" removes
                    ' CD/DVD burning, export and the email toolbar command, but leaves the email
                    ' popups enabled.
                    If strCheck = 1 Then
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        tbtnEmailWith.Enabled = False
                    End If
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim d As New DataObject()
                        d = CType(Clipboard.GetDataObject(), DataObject)
                        If d IsNot Nothing AndAlso d.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' As in DR and FD, the flag command is withheld when the selection comes from
                    ' the tree.
                    If (strControl = "T") Then
                        popFlag.Enabled = False
                    Else
                        popFlag.Enabled = True
                    End If
                    ' strVer "V" runs after the general grants and replaces them with a restricted
                    ' set. Copy, delete, select-all, the thumbnails menu and print remain;
                    ' creation, check-in/out, export, email-to, rename, properties and new tab are
                    ' turned off.
                    If strVer = "V" Then
                        popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                        mnuNewCabFol.Enabled = False
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                        mnuRouteDocs.Enabled = False
                        mnuCreateLink.Enabled = False
                        mnuBurnToCDDVD.Enabled = False
                        mnuSubExport.Enabled = False
                        popEmailTo.Enabled = False
                        mnuFolder.Enabled = False
                        mnuPrint.Enabled = True
                        mnuCut.Enabled = False
                        mnucopy.Enabled = True
                        mnuDelete.Enabled = True
                        mnuSelectAll.Enabled = True
                        mnuProperties.Enabled = False
                        mnuEditDesc.Enabled = False
                        mnuChangeProfile.Enabled = False
                        popCustomizeGridBlank.Enabled = False
                        mnuThumbnails.Enabled = True
                        mnuVersionHistory.Enabled = False
                        tbtnNew.Enabled = False
                        tbtnImport.Enabled = False

                        tbtnScan.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnCopy.Enabled = True
                        tbtnDelete.Enabled = True
                        tbtnRecycleBin.Enabled = True
                        tbtnthumbnails.Enabled = False
                        tbtnExplorer.Enabled = False
                        tbtnPaste.Enabled = False
                        mnuRename.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    ' strDocType "1" or "2" removes copy, delete, check-in/out and PDF options,
                    ' and "1" also removes email and export. This runs after the strVer block, so
                    ' it can narrow that set further, for example by disabling the delete "V"
                    ' kept.
                    If (strDocType = "1" OrElse strDocType = "2") Then
                        mnucopy.Enabled = False
                        mnuDelete.Enabled = False
                        mnuCheckin.Enabled = False
                        mnuCheckout.Enabled = False
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        mnuEditInMelranex.Enabled = False
                        mnuUndoCheckout.Enabled = False
                        tbtnCopy.Enabled = False
                        tbtnDelete.Enabled = False
                        tbtnPDFOptions.Enabled = False
                        If strDocType = "1" Then
                            mnuEmail.Enabled = False
                            popEmailTo.Enabled = False
                            mnuBurnToCDDVD.Enabled = False
                            mnuSubExport.Enabled = False
                            tbtnEmailWith.Enabled = False
                        End If
                    End If
                    ' As in FD, a focused tree node tagged "SHAREDSPACE" is checked last. It turns
                    ' off creation, import, clipboard, delete, rename, new tab, CSV folder and
                    ' thumbnail commands, whatever the earlier blocks granted.
                    If trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                        tbtnImport.Enabled = False
                        tbtnNew.Enabled = False
                        tbtnCut.Enabled = False
                        tbtnCopy.Enabled = False
                        tbtnPaste.Enabled = False
                        tbtnDelete.Enabled = False
                        mnuCut.Enabled = False
                        mnucopy.Enabled = False
                        mnuPaste.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                        mnuDelete.Enabled = False
                        mnuRename.Enabled = False
                        popNewFoldersCSV.Enabled = False
                        mnuOpenNewTab.Enabled = False
                        mnuNewCabFol.Enabled = False
                        tbtnthumbnails.Enabled = False
                    End If
                ' DD enables creation, import, scan and the recycle bin but disables every
                ' item-level command it names: cut, copy, delete, rename, properties, export and
                ' email. Paste follows the same cut-list-then-clipboard rule as FD and FL.
                Case "DD"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                    mnuOpenNewTab.Enabled = False
                    mnuNewCabFol.Enabled = True
                    mnuPrint.Enabled = True
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    mnuCheckout.Enabled = False
                    mnuEditInMelranex.Enabled = False
                    mnuUndoCheckout.Enabled = False
                    mnuCheckin.Enabled = False
                    mnuImportDocs.Enabled = True
                    mnuScanDocs.Enabled = True
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    popEmailTo.Enabled = False
                    mnuFolder.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = False
                    mnuRename.Enabled = False
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = False
                    mnuEditDesc.Enabled = False
                    mnuChangeProfile.Enabled = False

                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = True
                    tbtnNew.Enabled = True
                    tbtnImport.Enabled = True
                    tbtnScan.Enabled = True
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = False
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never

                    tbtnEmailWith.Enabled = False
                    popShare.Visibility = BarItemVisibility.Never
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim d As New DataObject()
                        d = CType(Clipboard.GetDataObject(), DataObject)
                        If d IsNot Nothing AndAlso d.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                ' MF sets only check-in, checkout and undo from strOptional. It grants the item
                ' commands including cut, and applies the MW-root and paste rules used by FL,
                ' while keeping email-to and PDF options off.
                Case "MF"
                    popupNewCabFolder.Caption = My.Resources.Resources.FileMenu_NewFolder
                    mnuOpenNewTab.Enabled = False
                    mnuPrint.Enabled = True
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    If strOptional = 0 Then
                        mnuCheckout.Enabled = True
                        mnuUndoCheckout.Enabled = False
                        mnuCheckin.Enabled = False
                    ElseIf strOptional = 1 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    ElseIf strOptional = 2 Then
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                    ElseIf strOptional = 3 Then
                        mnuCheckin.Enabled = True
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                    ElseIf strOptional = 4 Then
                        mnuCheckout.Enabled = False
                        mnuUndoCheckout.Enabled = True
                        mnuCheckin.Enabled = True
                    End If
                    mnuEditInMelranex.Enabled = False
                    mnuRouteDocs.Enabled = False
                    mnuCreateLink.Enabled = False

                    mnuBurnToCDDVD.Enabled = True
                    mnuSubExport.Enabled = True
                    popEmailTo.Enabled = False
                    mnuFolder.Enabled = True
                    mnuCut.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    mnuSelectAll.Enabled = True
                    mnuProperties.Enabled = True
                    mnuEditDesc.Enabled = True

                    ' Unlike DV and FD, this case reads the focused grid row's ID for the profile
                    ' check without looking at strControl.
                    If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString) Then
                        mnuChangeProfile.Enabled = True
                    Else

                        mnuChangeProfile.Enabled = False
                    End If
                    ' A multiple selection disables only rename here; open-in-new-tab is already
                    ' off for this case.
                    If Multiple = "S" Then
                        mnuRename.Enabled = True

                    ElseIf Multiple = "M" Then
                        mnuRename.Enabled = False
                    End If
                    popCustomizeGridBlank.Enabled = True
                    mnuThumbnails.Enabled = True
                    mnuVersionHistory.Enabled = False
                    mnuBtmPnl.Enabled = True
                    If trvExplorer.FocusedNode.RootNode.Tag = "MW" Then
                        tbtnNew.Enabled = False
                        tbtnImport.Enabled = False
                        tbtnScan.Enabled = False
                        mnuNewCabFol.Enabled = False
                        mnuImportDocs.Enabled = False
                        mnuScanDocs.Enabled = False
                    Else
                        tbtnNew.Enabled = True
                        tbtnImport.Enabled = True
                        tbtnScan.Enabled = True
                        mnuNewCabFol.Enabled = True
                        mnuImportDocs.Enabled = True
                        mnuScanDocs.Enabled = True
                    End If

                    popupNewFile.Enabled = True
                    popupNewExcel.Enabled = True
                    popupNewRtf.Enabled = True
                    popNewPDF.Enabled = True
                    popupRetentionBlankGrid.Enabled = True
                    tbtnCut.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    tbtnRecycleBin.Enabled = True
                    tbtnthumbnails.Enabled = True
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    tbtnEmailWith.Enabled = False
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim d As New DataObject()
                        d = CType(Clipboard.GetDataObject(), DataObject)
                        If d IsNot Nothing AndAlso d.GetDataPresent(DataFormats.FileDrop) Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
            End Select

            ' After any branch, mode "F" removes creation, import, scan and paste and enables the
            ' arrange-icon submenu and thumbnails. This overrides whatever the case granted.
            If strMod = "F" Then
                mnuNewCabFol.Enabled = False
                tbtnNew.Enabled = False
                tbtnImport.Enabled = False
                mnuImportDocs.Enabled = False
                tbtnScan.Enabled = False
                mnuScanDocs.Enabled = False
                mnuThumbnails.Enabled = True
                mnuSubArrangeIcon.Enabled = True
                tbtnPaste.Enabled = False
                mnuPaste.Enabled = False
                ' Save Search is enabled only when no search has been saved yet, the selected tab
                ' of objMain.tcmain holds at least one control, and blnSearchThread is set. Once
                ' blnSaveSearch is True it stays disabled.
                If Not blnSaveSearch Then
                    If objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread Then
                        tbtnSaveSearch.Enabled = True
                    Else
                        tbtnSaveSearch.Enabled = False
                    End If
                Else
                    tbtnSaveSearch.Enabled = False
                End If
            End If
            ' Mode "C" applies the same creation, import, scan and paste removal as "F", but
            ' leaves the arrange-icon submenu and Save Search as they were.
            If strMod = "C" Then
                mnuNewCabFol.Enabled = False
                tbtnNew.Enabled = False
                tbtnImport.Enabled = False
                mnuImportDocs.Enabled = False
                tbtnScan.Enabled = False
                mnuScanDocs.Enabled = False
                mnuThumbnails.Enabled = True
                tbtnPaste.Enabled = False
                mnuPaste.Enabled = False
            End If
            ' For any multiple selection, whatever case ran, the document viewer is shown with
            ' SetNoPreview(False) and the PDF viewer is hidden with setnopreview(True).
            If Multiple = "M" Then
                DvDocViewer.Visible = True
                DvPDFViewer1.Visible = False
                DvDocViewer.SetNoPreview(False)
                DvPDFViewer1.setnopreview(True)
            End If
            ' Common Items
            If blnthumbnail = True Then
                ' Print ends disabled in thumbnail mode, overriding the True that each case sets;
                ' otherwise it is enabled here.
                mnuPrint.Enabled = False
            Else
                mnuPrint.Enabled = True
            End If
            ' Edit stays enabled only if a case enabled it and blnClickOnGrid is True. It also
            ' needs the focused file's extension to map to EditRTF or EditSpreadSheet through
            ' CanOpenbyDevExpress, or to be ".PDF". And does not short-circuit, so both sides are
            ' evaluated; a PDF passes whatever viewer type is returned.
            If mnuEditInMelranex.Enabled = True And blnClickOnGrid = True Then
                Dim en As ViewerType
                en = CanOpenbyDevExpress(IO.Path.GetExtension(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("NAME")))).ToUpper(Cl_En))
                If en = ViewerType.EditRTF Or en = ViewerType.EditSpreadSheet Or IO.Path.GetExtension(CStr(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, gvActiveView.Columns("NAME")))).ToUpper(Cl_En) = ".PDF" Then
                    mnuEditInMelranex.Enabled = True
                Else
                    mnuEditInMelranex.Enabled = False
                End If
            End If
            ' Records management and the workflow popups are hidden when their feature flags are
            ' off. This method never makes them visible again when the flags are on.
            If Not ShowRetetion Then
                mnuRecordMgt.Visibility = BarItemVisibility.Never
            End If
            If Not ShowWorkFlow Then
                popWorkflow.Visibility = BarItemVisibility.Never
                popWFHistoryGrid.Visibility = BarItemVisibility.Never
            End If
            ' Without the enterprise edition, the new Excel, RTF and PDF entries, the edit command
            ' and the retention item are hidden, even when a case above enabled them.
            If blnEnterpriseEdition = False Then
                popupNewExcel.Visibility = BarItemVisibility.Never
                popupNewRtf.Visibility = BarItemVisibility.Never
                mnuEditInMelranex.Visibility = BarItemVisibility.Never
                popNewPDF.Visibility = BarItemVisibility.Never
                popupRetentionBlankGrid.Visibility = BarItemVisibility.Never
            End If
            ' Hide send to email in free version only
            btbnEmailSender.Visibility = IIf(DVCommon.ModMain.ShowEmailCapture = True, BarItemVisibility.Always, BarItemVisibility.Never)
            ' The email sender item was just set from ShowEmailCapture. This check hides it when
            ' neither blnUltimate nor blnEnterpriseEdition is set, so it shows only when capture
            ' is on and one of those editions is active.
            If blnUltimate = False And blnEnterpriseEdition = False Then
                btbnEmailSender.Visibility = BarItemVisibility.Never
            End If

        Catch ex As Exception
            ' Any exception stops the remaining assignments: items set before the failure keep
            ' their new state and later ones keep their old state. The full exception text is
            ' logged, and a message box appears only when show_error is set.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

#End Region

End Class
