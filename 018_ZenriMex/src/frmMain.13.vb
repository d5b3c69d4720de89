' Decides which grid context-menu and toolbar items are visible or enabled for the selected item,
' based on the first two characters of the identifier passed in: DR, FD, FL, MF or MW. Each prefix
' branch sets a baseline and then refines it in a fixed order, using some of these inputs:
' selection count, check-out state, link flag, extension, version mode, open mode, file type and
' document type. Later checks override earlier ones. After the branch, rules based on the focused
' explorer node's Tag and on global switches for shared space, workflow, retention, edition and
' search have the final word. Items a path does not touch keep whatever the previous call left,
' and an exception stops the update partway and is logged.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports DevExpress.Data
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports System.IO
Imports System.ComponentModel

Imports System.Runtime.InteropServices
Imports System.Web
Imports MelranexBL.MelranexUserSettings.UserSettings
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraPrinting
Imports System.ServiceModel
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.Utils.Editors
Imports DevExpress.XtraEditors.Controls
Imports DVCommon
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraNavBar
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

''' <summary>
''' Strstring must hold at least two characters, because its first two select the branch. The
''' Substring runs before the Try, so a shorter value or Nothing throws to the caller instead of
''' being logged. strExtension defaults to Nothing, but it is upper-cased in the FL branch and
''' whenever the edit item ends up visible, so callers reaching those paths must pass an extension.
''' A prefix outside the five handled changes only the two items reset first and the items handled
''' by the rules after the Select.
''' </summary>
Public Sub MenuEnableDisableGrid(Strstring As String, Optional Multiple As String = "S", Optional ByVal strOptional As String = "0", Optional ByVal Strlink As String = "0", Optional ByVal strExtension As String = Nothing, Optional ByVal strVer As String = "N", Optional ByVal strMode As String = "E", Optional ByVal strFileType As String = "A", Optional ByVal strDocType As String = "0")

    Dim strprevID As String

    strprevID = Strstring.Substring(0, 2)

    Try

        ' Reinstate and compare are hidden up front because only some paths turn them back on:
        ' reinstate for the archive-prefixed path, compare only for a single FL item in check-out
        ' state 0. Without this reset they would keep the visibility chosen for the previously
        ' clicked row.
        popUnachiveGrid.Visibility = BarItemVisibility.Never
        popCompareGrid.Visibility = BarItemVisibility.Never

        Select Case strprevID

            Case "DR"

                ' DR and FD label the view item Open with Tag "Open", while FL and MF switch it to
                ' View with Tag "View". Caption and Tag are always set together, so they never
                ' disagree.
                popViewGrid.Caption = My.Resources.ButtonCaptionOpen
                popViewGrid.Tag = "Open"
                popViewGrid.Visibility = BarItemVisibility.Always
                popOpenWithGrid.Visibility = BarItemVisibility.Never
                popOpenNewTabGrid.Visibility = BarItemVisibility.Always

                popCheckInGrid.Visibility = BarItemVisibility.Never
                popCheckOutGrid.Visibility = BarItemVisibility.Never
                popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                ' PDF-version creation and its password and watermark variants are disabled rather
                ' than hidden here, as in FD, MF and MW. FL with check-out state 0 is the only
                ' path that enables them.
                popCreatePDFVersionGrid.Enabled = False
                popCnvrtPDFPswdprotect.Enabled = False
                popCnvrtPDFWatermark.Enabled = False
                popEditInMelranex.Visibility = BarItemVisibility.Never
                popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                popRequestCheckIn.Visibility = BarItemVisibility.Never
                popCreateLinkGrid.Visibility = BarItemVisibility.Never
                popRouteDocument.Visibility = BarItemVisibility.Never
                popBurnCDGrid.Visibility = BarItemVisibility.Always
                popExportToGrid.Visibility = BarItemVisibility.Always


                popFolder.Visibility = BarItemVisibility.Always


                popEmailTo.Visibility = BarItemVisibility.Always
                ' The email item stays visible but disabled, together with quick email and both
                ' default-email entries. FL is the only branch that enables these, while the
                ' email-template submenu and description editing stay available here.
                popFlag.Enabled = True
                popEmailTo.Enabled = False
                popDefaultEmailApp.Enabled = False
                popTbDefaultEmailApp.Enabled = False
                mnuQuickEmail.Enabled = False
                BarSubEmailTemplate.Enabled = True
                mnuEditDesc.Enabled = True

                popSearchGrid.Visibility = BarItemVisibility.Always


                ' DR items can be deleted but not cut or copied; FD and FL show cut and copy.
                popCutGrid.Visibility = BarItemVisibility.Never


                popCopyGrid.Visibility = BarItemVisibility.Never
                popDeleteGrid.Visibility = BarItemVisibility.Always
                popAudittrailGrid.Visibility = BarItemVisibility.Always
                popVersionGrid.Visibility = BarItemVisibility.Never
                popPropertiesGrid.Visibility = BarItemVisibility.Always
                poppdf.Visibility = BarItemVisibility.Never
                tbtnesign.Visibility = BarItemVisibility.Never
                popScantofilegrid.Visibility = BarItemVisibility.Never
                popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                mnuSubExport.Visibility = BarItemVisibility.Always
                popFlag.Visibility = BarItemVisibility.Always
                popRelationGrid.Visibility = BarItemVisibility.Always


                mnuSubExport.Enabled = True

                popmnuCnvrtTiff.Visibility = BarItemVisibility.Never
                btnEmailPDFCopy.Visibility = BarItemVisibility.Never
                popmnuCnvrtToPDF.Visibility = BarItemVisibility.Never


                popViewRecordGrid.Visibility = BarItemVisibility.Never
                popAssignRetentionGrid.Visibility = BarItemVisibility.Never
                ' Archive is shown for DR items without the PATH prefix test that FD, FL and MF
                ' apply. The favorites, shared-space and edition rules after the Select can still
                ' hide it.
                popArchiveGrid.Visibility = BarItemVisibility.Always
                popmnuChangeProfile.Visibility = BarItemVisibility.Never
                mnuChangeProfile.Enabled = False
                ' DR handles only "S" and "M". Any other Multiple value skips both blocks and
                ' leaves import, rename, paste, share and change profile as they were.
                If Multiple = "S" Then
                    popImportDocsGrid.Visibility = BarItemVisibility.Always
                    popScanDocsGrid.Visibility = BarItemVisibility.Always

                    popRenameGrid.Visibility = BarItemVisibility.Always

                    popSearchGrid.Visibility = BarItemVisibility.Always

                    ' Change profile depends on IsAutoFillingApplied for the focused row's ID. If
                    ' the focused cell value comes back as Nothing, ToString throws, and the Catch
                    ' ends the update at this point with earlier items already changed.
                    If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString()) Then
                        popmnuChangeProfile.Visibility = BarItemVisibility.Always
                        mnuChangeProfile.Enabled = True
                    Else
                        popmnuChangeProfile.Visibility = BarItemVisibility.Never
                        mnuChangeProfile.Enabled = False
                    End If

                    ' In the enterprise edition all five share-link sub-items are enabled for a
                    ' single DR or FD item, whereas FL enables only the two internal-link entries.
                    ' Outside the enterprise edition the whole share-links submenu is hidden, so
                    ' the Enabled state of its sub-items has no effect.
                    If blnEnterpriseEdition Then
                        popShareLinks.Visibility = BarItemVisibility.Always
                        submnuEmailUploadLnk.Enabled = True
                        submnuCopyUploadLnk.Enabled = True
                        submnuEditUploadLnk.Enabled = True
                        submnuEmailInternalLnk.Enabled = True
                        submnuCopyInternalLnk.Enabled = True
                    Else
                        popShareLinks.Visibility = BarItemVisibility.Never
                    End If


                    ' Paste is enabled when the in-app cut/copy list has entries; failing that,
                    ' when the system clipboard holds files in FileDrop format, so files copied by
                    ' another program can be pasted too. Example: arrCutCopyList is empty and the
                    ' clipboard holds two copied files, so GetDataPresent(FileDrop) is True and
                    ' paste is enabled. The Nothing check covers a clipboard that returns no data
                    ' object.
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        popPasteGrid.Enabled = True
                    Else
                        Dim objDataObject As New DataObject
                        objDataObject = Clipboard.GetDataObject()
                        If objDataObject IsNot Nothing AndAlso objDataObject.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteGrid.Enabled = True
                        Else
                            popPasteGrid.Enabled = False
                        End If
                    End If


                    ' IIf evaluates both arguments and returns Object, and Option Strict Off lets
                    ' that result be assigned to Visibility directly. The effect matches the
                    ' explicit If used for the same item in FD.
                    popShare.Visibility = IIf(ShowShareLink, BarItemVisibility.Always, BarItemVisibility.Never)
                ElseIf Multiple = "M" Then

                    ' For a multiple selection, actions that need exactly one target are hidden:
                    ' rename, open, new tab, import, scan, search, audit trail and share. Paste is
                    ' disabled and relations stay visible. The change-profile check below still
                    ' looks only at the focused row's ID, not at the whole selection.
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popViewGrid.Visibility = BarItemVisibility.Never
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popRelationGrid.Visibility = BarItemVisibility.Always
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popPasteGrid.Enabled = False
                    popShareLinks.Visibility = BarItemVisibility.Never
                    mnuRename.Enabled = False
                    popShare.Visibility = BarItemVisibility.Never

                    If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString()) Then
                        popmnuChangeProfile.Visibility = BarItemVisibility.Always
                        mnuChangeProfile.Enabled = True
                    Else
                        popmnuChangeProfile.Visibility = BarItemVisibility.Never
                        mnuChangeProfile.Enabled = False
                    End If

                End If

                ' Workflow is never offered for DR items, whatever the selection count.
                popWorkflow.Visibility = BarItemVisibility.Never

                ' This shared-space check runs after the selection block, so its choices for
                ' sharing, the edit submenu and the view item are what remain in this branch.
                ' Outside the shared space the view item therefore ends up visible. Only the
                ' ShowSharedSpace switch below can still hide the share item.
                If objMain.trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                    mnusubEdit.Visibility = BarItemVisibility.Never
                    popViewGrid.Visibility = BarItemVisibility.Never
                Else
                    btbnShareDocument.Visibility = BarItemVisibility.Always
                    mnusubEdit.Visibility = BarItemVisibility.Always
                    popViewGrid.Visibility = BarItemVisibility.Always
                End If

                ' When shared space is switched off globally, the share-document item and the
                ' shared-space tree entry are hidden even if the block above showed them.
                If ModMain.ShowSharedSpace = False Then
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                    popSharedSpaceTree.Visibility = BarItemVisibility.Never
                End If


            Case "FD"

                ' FD offers retention assignment and hides view-record. The document-type rules
                ' that adjust these two items in FL do not run in this branch.
                popViewRecordGrid.Visibility = BarItemVisibility.Never
                popAssignRetentionGrid.Visibility = BarItemVisibility.Always
                popViewGrid.Caption = My.Resources.ButtonCaptionOpen
                popViewGrid.Tag = "Open"

                ' The view item is hidden when the selected tab page's Tag is "<Search>" or "CO".
                ' Or evaluates both comparisons, and under Option Strict Off the Tag objects are
                ' compared as strings. The shared-space block at the end of this branch sets
                ' popViewGrid again, and that later setting is the one that stays.
                If tcmain.SelectedTabPage.Tag = "<Search>" Or tcmain.SelectedTabPage.Tag = "CO" Then
                    popViewGrid.Visibility = BarItemVisibility.Never
                Else
                    popViewGrid.Visibility = BarItemVisibility.Always
                End If

                popOpenWithGrid.Visibility = BarItemVisibility.Never
                popOpenNewTabGrid.Visibility = BarItemVisibility.Always
                poppdf.Visibility = BarItemVisibility.Never
                tbtnesign.Visibility = BarItemVisibility.Never
                popScantofilegrid.Visibility = BarItemVisibility.Never
                popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                popFlag.Enabled = True
                popCutGrid.Visibility = BarItemVisibility.Always
                popEditInMelranex.Visibility = BarItemVisibility.Never
                popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                popCreatePDFVersionGrid.Enabled = False
                popCnvrtPDFPswdprotect.Enabled = False
                popCnvrtPDFWatermark.Enabled = False

                ' Same change-profile rule as DR, applied here for every selection count.
                If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString()) Then
                    popmnuChangeProfile.Visibility = BarItemVisibility.Always
                    mnuChangeProfile.Enabled = True
                Else
                    popmnuChangeProfile.Visibility = BarItemVisibility.Never
                    mnuChangeProfile.Enabled = False
                End If

                mnuEditDesc.Enabled = True

                ' strOptional is a String, but the cases are Integer literals. With Option Strict
                ' Off each comparison converts the string to a number, so "0" and "00" both match
                ' Case 0, and a non-numeric value throws into the Catch. Values outside 0 to 4
                ' match no case and leave check-in, check-out, cut, rename and share unchanged.
                Select Case strOptional
                    ' State 0 offers check-out only. Cut and rename are available, and share
                    ' follows the global ShowShareLink switch.
                    Case 0

                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = True
                        popRenameGrid.Visibility = BarItemVisibility.Always

                        If ShowShareLink = True Then
                            popShare.Visibility = BarItemVisibility.Always
                        Else
                            popShare.Visibility = BarItemVisibility.Never
                        End If

                    ' States 1, 3 and 4 all offer check-in and undo check-out, with cut, rename
                    ' and share blocked. State 2 differs only in also offering request check-in.
                    Case 1

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never
                    Case 2

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never
                    Case 3

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never
                    Case 4

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never

                End Select

                ' After the check-out switch come the items common to every FD state. Import,
                ' scan, route, burn, export and folder are shown, email stays disabled, and link
                ' creation and versions stay hidden.
                popImportDocsGrid.Visibility = BarItemVisibility.Always
                popScanDocsGrid.Visibility = BarItemVisibility.Always
                popCreateLinkGrid.Visibility = BarItemVisibility.Never
                popRouteDocument.Visibility = BarItemVisibility.Always
                popBurnCDGrid.Visibility = BarItemVisibility.Always
                popExportToGrid.Visibility = BarItemVisibility.Always
                popFolder.Visibility = BarItemVisibility.Always
                popEmailTo.Enabled = False
                mnuQuickEmail.Enabled = False
                popDefaultEmailApp.Enabled = False
                popTbDefaultEmailApp.Enabled = False
                'EmailTemplate has aceess from admin
                BarSubEmailTemplate.Enabled = True
                popSearchGrid.Visibility = BarItemVisibility.Always
                popCopyGrid.Visibility = BarItemVisibility.Always
                popDeleteGrid.Visibility = BarItemVisibility.Always
                popAudittrailGrid.Visibility = BarItemVisibility.Always
                popVersionGrid.Visibility = BarItemVisibility.Never
                popPropertiesGrid.Visibility = BarItemVisibility.Always
                mnuSubExport.Visibility = BarItemVisibility.Always
                popFlag.Visibility = BarItemVisibility.Always
                popRelationGrid.Visibility = BarItemVisibility.Always
                popEmailTo.Visibility = BarItemVisibility.Always


                popmnuCnvrtTiff.Visibility = BarItemVisibility.Never
                btnEmailPDFCopy.Visibility = BarItemVisibility.Never
                popmnuCnvrtToPDF.Visibility = BarItemVisibility.Never
                'Reinstate an item
                If trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD99999998") Then
                    ' The PATH column of the focused explorer node decides between archive and
                    ' reinstate. The "FD99999998" test must come before the plain "FD" test,
                    ' because such a path also starts with "FD"; swapping the order would show
                    ' archive instead of reinstate. A path not starting with "FD" gets neither
                    ' item.
                    popUnachiveGrid.Visibility = BarItemVisibility.Always
                    popArchiveGrid.Visibility = BarItemVisibility.Never
                ElseIf Not trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD") Then
                    popUnachiveGrid.Visibility = BarItemVisibility.Never
                    popArchiveGrid.Visibility = BarItemVisibility.Never
                Else
                    popUnachiveGrid.Visibility = BarItemVisibility.Never
                    popArchiveGrid.Visibility = BarItemVisibility.Always
                End If


                ' For a single FD item, relations are enabled and paste follows the same
                ' cut-list-then-clipboard rule as DR. Share links depend on the edition, and
                ' workflow is always offered.
                If Multiple = "S" Then
                    popRelationGrid.Enabled = True
                    popSearchGrid.Visibility = BarItemVisibility.Always

                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        popPasteGrid.Enabled = True
                    Else


                        Dim objDataObject As New DataObject
                        objDataObject = Clipboard.GetDataObject()
                        If objDataObject IsNot Nothing AndAlso objDataObject.GetDataPresent(DataFormats.FileDrop) Then
                            popPasteGrid.Enabled = True
                        Else
                            popPasteGrid.Enabled = False
                        End If
                    End If

                    If blnEnterpriseEdition Then
                        popShareLinks.Visibility = BarItemVisibility.Always
                        submnuEmailUploadLnk.Enabled = True
                        submnuCopyUploadLnk.Enabled = True
                        submnuEditUploadLnk.Enabled = True
                        submnuEmailInternalLnk.Enabled = True
                        submnuCopyInternalLnk.Enabled = True
                    Else
                        popShareLinks.Visibility = BarItemVisibility.Never
                    End If
                    popWorkflow.Visibility = BarItemVisibility.Always
                Else
                    ' Unlike DR and FL, FD uses a plain Else here, so any Multiple value other
                    ' than "S" is treated as a multiple selection, not just "M".
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popViewGrid.Visibility = BarItemVisibility.Never
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    popShare.Visibility = BarItemVisibility.Never
                    popPasteGrid.Enabled = False
                    mnuRename.Enabled = False
                    popShareLinks.Visibility = BarItemVisibility.Never
                    popRelationGrid.Enabled = True


                    ' Workflow is hidden when IsWorkflowApplicable returns True and shown when it
                    ' returns False. The same mapping appears in the FL multiple path and in MF,
                    ' while a single FD item always shows workflow.
                    If IsWorkflowApplicable() Then
                        popWorkflow.Visibility = BarItemVisibility.Never
                    Else
                        popWorkflow.Visibility = BarItemVisibility.Always
                    End If
                End If

                If objMain.trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                    mnusubEdit.Visibility = BarItemVisibility.Never
                    popViewGrid.Visibility = BarItemVisibility.Never
                Else
                    btbnShareDocument.Visibility = BarItemVisibility.Always
                    mnusubEdit.Visibility = BarItemVisibility.Always
                    popViewGrid.Visibility = BarItemVisibility.Always
                End If

                If ModMain.ShowSharedSpace = False Then
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                    popSharedSpaceTree.Visibility = BarItemVisibility.Never
                End If

            ' FL is the only branch that shows Open With and enables the email items. Its view
            ' item is labeled View with Tag "View", and opening in a new tab is never offered.
            Case "FL"
                popViewRecordGrid.Visibility = BarItemVisibility.Never
                popViewGrid.Caption = My.Resources.ButtonCaptionView
                popViewGrid.Tag = "View"
                popViewGrid.Visibility = BarItemVisibility.Always
                popOpenWithGrid.Visibility = BarItemVisibility.Always
                popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                popSearchGrid.Visibility = BarItemVisibility.Never
                popCutGrid.Visibility = BarItemVisibility.Always
                popFlag.Enabled = True

                If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString()) Then
                    popmnuChangeProfile.Visibility = BarItemVisibility.Always
                    mnuChangeProfile.Enabled = True
                Else
                    popmnuChangeProfile.Visibility = BarItemVisibility.Never
                    mnuChangeProfile.Enabled = False
                End If

                ' In the enterprise edition only the two internal-link entries are enabled for FL
                ' items. The three upload-link entries are disabled but stay visible inside the
                ' shown submenu.
                If blnEnterpriseEdition Then
                    popShareLinks.Visibility = BarItemVisibility.Always
                    submnuEmailUploadLnk.Enabled = False
                    submnuCopyUploadLnk.Enabled = False
                    submnuEditUploadLnk.Enabled = False
                    submnuEmailInternalLnk.Enabled = True
                    submnuCopyInternalLnk.Enabled = True
                Else
                    popShareLinks.Visibility = BarItemVisibility.Never
                End If
                Select Case strOptional
                    ' Check-out state 0 is the only FL state that exposes editing: import new
                    ' version, the PDF conversions, edit, rename, cut, e-sign, scan to file and
                    ' the PDF sub-tools. Several of these are narrowed afterwards by extension,
                    ' selection count, version mode and document type.
                    Case 0

                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Always
                        ' CanConvertPDFWhileCheckIn, called with the file name, decides only the
                        ' password and watermark variants. Plain PDF-version creation is enabled
                        ' with either result.
                        If CanConvertPDFWhileCheckIn(gvActiveView.GetFocusedRowCellValue("NAME").ToString()) Then
                            popCreatePDFVersionGrid.Enabled = True
                            popCnvrtPDFPswdprotect.Enabled = True
                            popCnvrtPDFWatermark.Enabled = True
                        Else
                            popCreatePDFVersionGrid.Enabled = True
                            popCnvrtPDFPswdprotect.Enabled = False
                            popCnvrtPDFWatermark.Enabled = False
                        End If
                        'Reinstate an item
                        If trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD99999998") Then
                            ' Same archive and reinstate rule as FD, with the "FD99999998" prefix
                            ' tested first. In states 1 to 4 archive is simply hidden, and
                            ' reinstate keeps the hidden state set at the top of the method.
                            popUnachiveGrid.Visibility = BarItemVisibility.Always
                            popArchiveGrid.Visibility = BarItemVisibility.Never
                        ElseIf Not trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD") Then
                            popUnachiveGrid.Visibility = BarItemVisibility.Never
                            popArchiveGrid.Visibility = BarItemVisibility.Never
                        Else
                            popUnachiveGrid.Visibility = BarItemVisibility.Never
                            popArchiveGrid.Visibility = BarItemVisibility.Always
                        End If

                        popEditInMelranex.Visibility = BarItemVisibility.Always

                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = True
                        popRenameGrid.Visibility = BarItemVisibility.Always
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Always
                        tbtnesign.Visibility = BarItemVisibility.Always
                        ' Sign request is switched on here only when ShowShareLink is True. The
                        ' extension check after the selection block hides it again for anything
                        ' other than .PDF.
                        If ShowShareLink = True Then
                            popSignRequest.Visibility = BarItemVisibility.Always
                        End If
                        popScantofilegrid.Visibility = BarItemVisibility.Always
                        ' All PDF sub-tools are enabled for state 0. The multiple-selection block
                        ' below sets them again, disabling most when every selected file is a PDF.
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

                        ' Share is offered only when ShowShareLink is on and the item is not a
                        ' link. Strlink is a String compared numerically with 1, so "1" hides
                        ' share and "0" shows it.
                        If ShowShareLink = True Then
                            If Strlink = 1 Then
                                popShare.Visibility = BarItemVisibility.Never
                            Else
                                popShare.Visibility = BarItemVisibility.Always
                            End If
                        Else
                            popShare.Visibility = BarItemVisibility.Never
                        End If
                    ' States 1 to 4 disable editing and conversions, keep routing visible and hide
                    ' archive. State 2 alone adds request check-in; the other three produce
                    ' identical settings.
                    Case 1

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        popCreatePDFVersionGrid.Enabled = False
                        popCnvrtPDFPswdprotect.Enabled = False
                        popCnvrtPDFWatermark.Enabled = False


                        popEditInMelranex.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnesign.Visibility = BarItemVisibility.Never
                        popSignRequest.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never

                        popArchiveGrid.Visibility = BarItemVisibility.Never
                    Case 2

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        popCreatePDFVersionGrid.Enabled = False
                        popCnvrtPDFPswdprotect.Enabled = False
                        popCnvrtPDFWatermark.Enabled = False
                        popEditInMelranex.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Always
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnesign.Visibility = BarItemVisibility.Never
                        popSignRequest.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never

                        popArchiveGrid.Visibility = BarItemVisibility.Never
                    Case 3

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        popCreatePDFVersionGrid.Enabled = False
                        popCnvrtPDFPswdprotect.Enabled = False
                        popCnvrtPDFWatermark.Enabled = False
                        popEditInMelranex.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnesign.Visibility = BarItemVisibility.Never
                        popSignRequest.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never

                        popArchiveGrid.Visibility = BarItemVisibility.Never

                    Case 4

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        popCreatePDFVersionGrid.Enabled = False
                        popCnvrtPDFPswdprotect.Enabled = False
                        popCnvrtPDFWatermark.Enabled = False

                        popEditInMelranex.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always
                        popRequestCheckIn.Visibility = BarItemVisibility.Never
                        popCutGrid.Enabled = False
                        popRenameGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnesign.Visibility = BarItemVisibility.Never
                        popSignRequest.Visibility = BarItemVisibility.Never

                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popShare.Visibility = BarItemVisibility.Never
                        popArchiveGrid.Visibility = BarItemVisibility.Never
                End Select
                ' Import, scan, paste and search never apply to FL items. The email items are
                ' enabled here, unlike in any other branch.
                popImportDocsGrid.Visibility = BarItemVisibility.Never
                popScanDocsGrid.Visibility = BarItemVisibility.Never

                popBurnCDGrid.Visibility = BarItemVisibility.Always
                popExportToGrid.Visibility = BarItemVisibility.Always

                popFolder.Visibility = BarItemVisibility.Always


                popEmailTo.Enabled = True
                mnuQuickEmail.Enabled = True
                popDefaultEmailApp.Enabled = True
                popTbDefaultEmailApp.Enabled = True
                'EmailTemplate has access from admin
                BarSubEmailTemplate.Enabled = True

                popPasteGrid.Enabled = False
                popSearchGrid.Visibility = BarItemVisibility.Never
                popCopyGrid.Visibility = BarItemVisibility.Always
                popDeleteGrid.Visibility = BarItemVisibility.Always
                popPropertiesGrid.Visibility = BarItemVisibility.Always


                If Multiple = "S" Then
                    ' Compare is considered only for a single item in check-out state 0. Otherwise
                    ' it stays hidden from the reset at the top of the method.
                    If strOptional = 0 Then
                        Dim chkCompare As Boolean = False
                        ' pptOpen is the user default read for UserProperty.Ppto and converted
                        ' with Convert.ToInt32. Nothing converts to 0, and a non-numeric value
                        ' throws into the Catch.
                        Dim pptOpen As Integer = Convert.ToInt32(objUserDefaults.GetTagCodeValue(UserProperty.Ppto, Nothing))
                        ' The extension of the focused row's NAME is searched for in wordExtension
                        ' and excelExtension with an ordinal, case-insensitive IndexOf. PDF and
                        ' PPT are matched exactly after upper-casing. Example: "Deck.ppt" gives
                        ' ".PPT" and enables compare only when pptOpen is 1. "Deck.pptx" gives
                        ' ".PPTX", which matches neither exact test, so it depends on the two
                        ' extension lists.
                        If wordExtension.IndexOf(IO.Path.GetExtension(gvActiveView.GetFocusedRowCellValue("NAME").ToString()), StringComparison.OrdinalIgnoreCase) >= 0 Then
                            chkCompare = True
                        ElseIf excelExtension.IndexOf(IO.Path.GetExtension(gvActiveView.GetFocusedRowCellValue("NAME").ToString()), StringComparison.OrdinalIgnoreCase) >= 0 Then
                            chkCompare = True
                        ElseIf IO.Path.GetExtension(gvActiveView.GetFocusedRowCellValue("NAME").ToString().ToUpper()) = ".PDF" Then
                            chkCompare = True
                        ElseIf IO.Path.GetExtension(gvActiveView.GetFocusedRowCellValue("NAME").ToString().ToUpper()) = ".PPT" And pptOpen = 1 Then
                            chkCompare = True
                        End If
                        If chkCompare = True Then
                            popCompareGrid.Visibility = BarItemVisibility.Always
                        Else
                            popCompareGrid.Visibility = BarItemVisibility.Never
                        End If
                    End If
                    ' Strlink = 1 marks a link, for which link creation, audit trail, versions,
                    ' burn, export, flag, relations, routing, email, archive and import new
                    ' version are hidden. Otherwise most of these are shown again, but burn,
                    ' archive and import new version keep the values set by the earlier steps.
                    If Strlink = 1 Then
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Never
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        popBurnCDGrid.Visibility = BarItemVisibility.Never
                        mnuSubExport.Visibility = BarItemVisibility.Never
                        popFlag.Visibility = BarItemVisibility.Never
                        popRelationGrid.Visibility = BarItemVisibility.Never
                        popRouteDocument.Visibility = BarItemVisibility.Never
                        popEmailTo.Visibility = BarItemVisibility.Never
                        popArchiveGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    Else
                        popCreateLinkGrid.Visibility = BarItemVisibility.Always
                        popAudittrailGrid.Visibility = BarItemVisibility.Always
                        popVersionGrid.Visibility = BarItemVisibility.Always
                        mnuSubExport.Visibility = BarItemVisibility.Always
                        popFlag.Visibility = BarItemVisibility.Always
                        popRelationGrid.Visibility = BarItemVisibility.Always
                        popRouteDocument.Visibility = BarItemVisibility.Always
                        popEmailTo.Visibility = BarItemVisibility.Always
                        popRelationGrid.Enabled = True
                    End If
                    ' For a single FL item, workflow follows only the link flag, without
                    ' consulting IsWorkflowApplicable.
                    If Strlink = 1 Then
                        popWorkflow.Visibility = BarItemVisibility.Never
                    Else
                        popWorkflow.Visibility = BarItemVisibility.Always
                    End If
                ElseIf Multiple = "M" Then
                    ' For a multiple FL selection, per-file actions are hidden or disabled. The
                    ' internal-link sub-items are enabled, while the share-links submenu keeps the
                    ' visibility the edition check chose above.
                    popCreatePDFVersionGrid.Enabled = False
                    popCnvrtPDFPswdprotect.Enabled = False
                    popCnvrtPDFWatermark.Enabled = False
                    popOpenWithGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popRequestCheckIn.Visibility = BarItemVisibility.Never
                    popShare.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never


                    mnuRename.Enabled = False
                    popRelationGrid.Enabled = True
                    popRelationGrid.Visibility = BarItemVisibility.Always
                    popShare.Visibility = BarItemVisibility.Never
                    tbtnesign.Visibility = BarItemVisibility.Never
                    popEditInMelranex.Visibility = BarItemVisibility.Never
                    submnuEmailInternalLnk.Enabled = True
                    submnuCopyInternalLnk.Enabled = True
                    ' IsAllPdfFile decides the PDF menu for a multiple selection. When every file
                    ' is a PDF, the menu and its button are available, but merge is the only tool
                    ' left enabled, and sign request follows ShowShareLink. Otherwise the PDF menu
                    ' is hidden, its tool button disabled and sign request hidden.
                    If IsAllPdfFile() Then
                        poppdf.Visibility = BarItemVisibility.Always
                        tbtnPDFOptions.Enabled = True
                        If ShowShareLink = True Then
                            popSignRequest.Visibility = BarItemVisibility.Always
                        End If

                        tbtnsubPDFView.Enabled = False
                        tbtnsubScanaddpages.Enabled = False

                        popmnuSplitPdf.Enabled = False
                        popmnuApndPdf.Enabled = False
                        popmnuPswdProtectPDF.Enabled = False
                        popmnuWatermarkPDF.Enabled = False
                        popmnuOptimizeSize.Enabled = False
                        popSubmnuCnvrtTo.Enabled = False
                        popSeparateAllPages.Enabled = False
                        popReorderGrid.Enabled = False
                        tbtnsubAdvanceEdit.Enabled = False
                        popMergeFile.Enabled = True
                        tbtnImageBasedEditing.Enabled = False
                    Else
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnPDFOptions.Enabled = False
                        popSignRequest.Visibility = BarItemVisibility.Never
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
                    End If

                    If IsWorkflowApplicable() Then
                        popWorkflow.Visibility = BarItemVisibility.Never
                    Else
                        popWorkflow.Visibility = BarItemVisibility.Always
                    End If
                End If
                ' Any extension other than .PDF hides scan to file, the PDF menu, e-sign and sign
                ' request for FL items. strExtension is upper-cased here, so it must not be
                ' Nothing on this path. Example: ".pdf" becomes ".PDF" and keeps those items as
                ' set above.
                If strExtension.ToUpper(Cl_En) <> ".PDF" Then
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    poppdf.Visibility = BarItemVisibility.Never
                    tbtnesign.Visibility = BarItemVisibility.Never
                    popSignRequest.Visibility = BarItemVisibility.Never
                End If
                ' For a single item, the DevExpress viewer type then decides e-sign on its own:
                ' the Word, Excel and PDF viewers show it, and any other type hides it. This runs
                ' after both the check-out states and the PDF-only check, so it overrides
                ' tbtnesign from both. Only version mode and document types 1 and 2 below can hide
                ' it again.
                If Multiple = "S" Then
                    Select Case CanOpenbyDevExpress(strExtension.ToUpper(Cl_En))
                        Case Is = ViewerType.WordViewer, ViewerType.ExcelViewer, ViewerType.PDFViewer
                            tbtnesign.Visibility = BarItemVisibility.Always
                        Case Else
                            tbtnesign.Visibility = BarItemVisibility.Never
                    End Select
                End If

                ' Version mode "V" strips the menu down to copy, delete and the items not touched
                ' in this block. Editing, check-in and check-out, properties, links, audit trail,
                ' versions, burn and export are hidden, and relations are disabled.
                If strVer = "V" Then
                    popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popRenameGrid.Visibility = BarItemVisibility.Never
                    popRouteDocument.Visibility = BarItemVisibility.Never
                    poppdf.Visibility = BarItemVisibility.Never
                    tbtnesign.Visibility = BarItemVisibility.Never
                    popSignRequest.Visibility = BarItemVisibility.Never
                    popScantofilegrid.Visibility = BarItemVisibility.Never
                    popCutGrid.Visibility = BarItemVisibility.Never
                    popImportDocsGrid.Visibility = BarItemVisibility.Never
                    popScanDocsGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Never
                    popExportToGrid.Visibility = BarItemVisibility.Never
                    popPasteGrid.Enabled = False
                    popSearchGrid.Visibility = BarItemVisibility.Never
                    popCopyGrid.Visibility = BarItemVisibility.Always
                    popDeleteGrid.Visibility = BarItemVisibility.Always
                    popCheckInGrid.Visibility = BarItemVisibility.Never
                    popCheckOutGrid.Visibility = BarItemVisibility.Never
                    popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                    popCreatePDFVersionGrid.Enabled = False
                    popCnvrtPDFPswdprotect.Enabled = False
                    popCnvrtPDFWatermark.Enabled = False
                    popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                    popPropertiesGrid.Visibility = BarItemVisibility.Never
                    popCreateLinkGrid.Visibility = BarItemVisibility.Never
                    popAudittrailGrid.Visibility = BarItemVisibility.Never
                    popVersionGrid.Visibility = BarItemVisibility.Never
                    popBurnCDGrid.Visibility = BarItemVisibility.Never
                    popRelationGrid.Enabled = False
                End If

                ' Modes "F" and "C" always show open-file-location. Any other mode shows it only
                ' when the root of the focused explorer node has Tag "MW".
                Select Case strMode
                    Case "F"
                        popgridOpenFileLoc.Visibility = BarItemVisibility.Always
                    Case "C"
                        popgridOpenFileLoc.Visibility = BarItemVisibility.Always
                    Case Else
                        If trvExplorer.FocusedNode.RootNode.Tag = "MW" Then
                            popgridOpenFileLoc.Visibility = BarItemVisibility.Always
                        Else
                            popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                        End If

                End Select

                ' The TIFF conversion, PDF-copy email and convert-to-PDF items need file type "T"
                ' and check-out state 0. And evaluates both operands, and strOptional = 0 is again
                ' a numeric comparison.
                If strFileType = "T" And strOptional = 0 Then
                    popmnuCnvrtTiff.Visibility = BarItemVisibility.Always
                    btnEmailPDFCopy.Visibility = BarItemVisibility.Always
                    popmnuCnvrtToPDF.Visibility = BarItemVisibility.Always
                Else
                    popmnuCnvrtTiff.Visibility = BarItemVisibility.Never
                    btnEmailPDFCopy.Visibility = BarItemVisibility.Never
                    popmnuCnvrtToPDF.Visibility = BarItemVisibility.Never
                End If

                ' Document types "1" and "2" choose retention by selection count: assignment for
                ' multiple items, view-record for a single one. They also hide check-out, editing,
                ' copy, delete, the PDF tools, versions, view and link creation. Type "1"
                ' additionally hides export, email, open-with and burn.
                Select Case strDocType
                    Case "1", "2" 'Physical and electronic
                        If Multiple = "M" Then
                            popViewRecordGrid.Visibility = BarItemVisibility.Never
                            popAssignRetentionGrid.Visibility = BarItemVisibility.Always
                            tbtnPDFOptions.Enabled = False
                        Else
                            popViewRecordGrid.Visibility = BarItemVisibility.Always
                            popAssignRetentionGrid.Visibility = BarItemVisibility.Never
                            tbtnPDFOptions.Enabled = True
                        End If

                        popSignRequest.Visibility = BarItemVisibility.Never
                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                        popCreatePDFVersionGrid.Enabled = False
                        popCnvrtPDFPswdprotect.Enabled = False
                        popCnvrtPDFWatermark.Enabled = False
                        popEditInMelranex.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                        popCopyGrid.Visibility = BarItemVisibility.Never
                        popDeleteGrid.Visibility = BarItemVisibility.Never
                        poppdf.Visibility = BarItemVisibility.Never
                        tbtnesign.Visibility = BarItemVisibility.Never
                        popSignRequest.Visibility = BarItemVisibility.Never
                        popScantofilegrid.Visibility = BarItemVisibility.Never
                        popAudittrailGrid.Visibility = BarItemVisibility.Always
                        popVersionGrid.Visibility = BarItemVisibility.Never
                        popViewGrid.Visibility = BarItemVisibility.Never
                        popCreateLinkGrid.Visibility = BarItemVisibility.Never
                        If strDocType = "1" Then
                            mnuSubExport.Visibility = BarItemVisibility.Never
                            popEmailTo.Visibility = BarItemVisibility.Never
                            popOpenWithGrid.Visibility = BarItemVisibility.Never
                            popBurnCDGrid.Visibility = BarItemVisibility.Never

                        End If

                    Case "0"
                        ' Here strOptional is compared with the text "0", unlike the numeric Case
                        ' 0 above, so "00" passes the check-out switch but fails this test and
                        ' hides retention assignment.
                        If strOptional = "0" Then
                            popAssignRetentionGrid.Visibility = BarItemVisibility.Always
                        Else
                            popAssignRetentionGrid.Visibility = BarItemVisibility.Never
                        End If
                    Case Else

                        popAssignRetentionGrid.Visibility = BarItemVisibility.Never
                End Select

                ' The FL shared-space check sets only sharing and the edit submenu. It leaves the
                ' view item as the earlier steps set it, unlike in DR and FD.
                If objMain.trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
                    mnusubEdit.Visibility = BarItemVisibility.Never
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                Else
                    btbnShareDocument.Visibility = BarItemVisibility.Always
                    mnusubEdit.Visibility = BarItemVisibility.Always
                End If

                If ModMain.ShowSharedSpace = False Then
                    btbnShareDocument.Visibility = BarItemVisibility.Never
                    popSharedSpaceTree.Visibility = BarItemVisibility.Never
                End If
            Case "MF"
                ' MF treats single and multiple selections alike. View, open-with and new tab are
                ' hidden, and check-out is shown by default and then refined by strOptional.
                popAssignRetentionGrid.Visibility = BarItemVisibility.Always
                popViewRecordGrid.Visibility = BarItemVisibility.Never
                popFlag.Enabled = True

                popViewGrid.Caption = My.Resources.ButtonCaptionView
                popViewGrid.Tag = "View"
                popViewGrid.Visibility = BarItemVisibility.Never
                popOpenWithGrid.Visibility = BarItemVisibility.Never
                popOpenNewTabGrid.Visibility = BarItemVisibility.Never

                If IsAutoFillingApplied(gvActiveView.GetFocusedRowCellValue("ID").ToString()) Then
                    popmnuChangeProfile.Visibility = BarItemVisibility.Always
                    mnuChangeProfile.Enabled = True
                Else
                    popmnuChangeProfile.Visibility = BarItemVisibility.Never
                    mnuChangeProfile.Enabled = False
                End If

                popCheckInGrid.Visibility = BarItemVisibility.Never
                popCheckOutGrid.Visibility = BarItemVisibility.Always
                popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                popCreatePDFVersionGrid.Enabled = False

                popCnvrtPDFPswdprotect.Enabled = False
                popCnvrtPDFWatermark.Enabled = False
                popEditInMelranex.Visibility = BarItemVisibility.Never
                popUndoCheckOutGrid.Visibility = BarItemVisibility.Never
                popgridOpenFileLoc.Visibility = BarItemVisibility.Never

                popCutGrid.Visibility = BarItemVisibility.Always
                'Reinstate an item
                If trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD99999998") Then
                    ' Same archive and reinstate rule as FD, with the "FD99999998" prefix tested
                    ' before "FD".
                    popUnachiveGrid.Visibility = BarItemVisibility.Always
                    popArchiveGrid.Visibility = BarItemVisibility.Never
                ElseIf Not trvExplorer.FocusedNode.Item(trvExplorer.Columns("PATH")).ToString().StartsWith("FD") Then
                    popUnachiveGrid.Visibility = BarItemVisibility.Never
                    popArchiveGrid.Visibility = BarItemVisibility.Never
                Else
                    popUnachiveGrid.Visibility = BarItemVisibility.Never
                    popArchiveGrid.Visibility = BarItemVisibility.Always
                End If
                popRelationGrid.Enabled = True
                ' MF check-out states: 0 offers check-out and enables cut, while 1 to 4 all offer
                ' check-in and undo check-out and disable cut. Values outside 0 to 4 keep the
                ' defaults set just above.
                Select Case strOptional
                    Case 0

                        popCheckInGrid.Visibility = BarItemVisibility.Never
                        popCheckOutGrid.Visibility = BarItemVisibility.Always
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Never

                        popCutGrid.Enabled = True

                    Case 1

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always

                        popCutGrid.Enabled = False

                    Case 2

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always

                        popCutGrid.Enabled = False

                    Case 3

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always

                        popCutGrid.Enabled = False

                    Case 4

                        popCheckInGrid.Visibility = BarItemVisibility.Always
                        popCheckOutGrid.Visibility = BarItemVisibility.Never
                        popUndoCheckOutGrid.Visibility = BarItemVisibility.Always

                        popCutGrid.Enabled = False

                End Select
                ' For MF items, share links, import, scan, link creation, routing, search, rename,
                ' audit trail, versions and the PDF tools are hidden, and paste and email are
                ' disabled. Copy, delete, burn, export, folder and properties remain.
                popShareLinks.Visibility = BarItemVisibility.Never
                popImportDocsGrid.Visibility = BarItemVisibility.Never
                popScanDocsGrid.Visibility = BarItemVisibility.Never
                popCreateLinkGrid.Visibility = BarItemVisibility.Never

                popRouteDocument.Visibility = BarItemVisibility.Never

                popBurnCDGrid.Visibility = BarItemVisibility.Always
                popExportToGrid.Visibility = BarItemVisibility.Always
                popFolder.Visibility = BarItemVisibility.Always

                popEmailTo.Enabled = False

                popSearchGrid.Visibility = BarItemVisibility.Never
                popCopyGrid.Visibility = BarItemVisibility.Always
                popDeleteGrid.Visibility = BarItemVisibility.Always


                popRenameGrid.Visibility = BarItemVisibility.Never
                popAudittrailGrid.Visibility = BarItemVisibility.Never
                popVersionGrid.Visibility = BarItemVisibility.Never
                popPropertiesGrid.Visibility = BarItemVisibility.Always

                poppdf.Visibility = BarItemVisibility.Never
                tbtnesign.Visibility = BarItemVisibility.Never
                popSignRequest.Visibility = BarItemVisibility.Never
                popScantofilegrid.Visibility = BarItemVisibility.Never
                popPasteGrid.Enabled = False
                mnuRename.Enabled = False
                ' Unlike FL, the TIFF conversion items here depend only on file type "T", not on
                ' the check-out state.
                If strFileType = "T" Then

                    popmnuCnvrtTiff.Visibility = BarItemVisibility.Always
                    btnEmailPDFCopy.Visibility = BarItemVisibility.Always
                    popmnuCnvrtToPDF.Visibility = BarItemVisibility.Always


                Else
                    popmnuCnvrtTiff.Visibility = BarItemVisibility.Never
                    btnEmailPDFCopy.Visibility = BarItemVisibility.Never
                    popmnuCnvrtToPDF.Visibility = BarItemVisibility.Never
                End If


                ' Same workflow mapping as the FD and FL multiple paths: hidden when
                ' IsWorkflowApplicable returns True.
                If IsWorkflowApplicable() Then
                    popWorkflow.Visibility = BarItemVisibility.Never
                Else
                    popWorkflow.Visibility = BarItemVisibility.Always
                End If

            Case "MW"
                ' MW hides almost every item, leaving add-to-favorites as the only action this
                ' block shows. The favorites rules after the Select can still hide it.
                popViewGrid.Visibility = BarItemVisibility.Never


                popOpenWithGrid.Visibility = BarItemVisibility.Never
                popOpenNewTabGrid.Visibility = BarItemVisibility.Never
                popCheckInGrid.Visibility = BarItemVisibility.Never
                popCheckOutGrid.Visibility = BarItemVisibility.Never
                popmnuImportNewVersion.Visibility = BarItemVisibility.Never
                popmnuChangeProfile.Visibility = BarItemVisibility.Never
                mnuChangeProfile.Enabled = False
                popCreatePDFVersionGrid.Enabled = False
                popCnvrtPDFPswdprotect.Enabled = False
                popCnvrtPDFWatermark.Enabled = False
                popEditInMelranex.Visibility = BarItemVisibility.Never
                popUndoCheckOutGrid.Visibility = BarItemVisibility.Never

                popCreateLinkGrid.Visibility = BarItemVisibility.Never
                popRouteDocument.Visibility = BarItemVisibility.Never


                ' MW items cannot be burned, exported or emailed. The email item is hidden as well
                ' as disabled.
                popBurnCDGrid.Visibility = BarItemVisibility.Never
                popExportToGrid.Visibility = BarItemVisibility.Never

                popFolder.Visibility = BarItemVisibility.Never

                popEmailTo.Visibility = BarItemVisibility.Never
                popFlag.Enabled = True
                'we are enabling popEmailTo once we have selected the mail templates

                popEmailTo.Enabled = False

                popSearchGrid.Visibility = BarItemVisibility.Never
                popCutGrid.Visibility = BarItemVisibility.Never
                ' Only this branch changes popPasteGrid.Visibility; the other branches change only
                ' its Enabled flag.
                popPasteGrid.Visibility = BarItemVisibility.Never
                popCopyGrid.Visibility = BarItemVisibility.Never
                popDeleteGrid.Visibility = BarItemVisibility.Never


                popAudittrailGrid.Visibility = BarItemVisibility.Never
                popVersionGrid.Visibility = BarItemVisibility.Never
                popPropertiesGrid.Visibility = BarItemVisibility.Never
                poppdf.Visibility = BarItemVisibility.Never
                tbtnesign.Visibility = BarItemVisibility.Never
                popSignRequest.Visibility = BarItemVisibility.Never
                popScantofilegrid.Visibility = BarItemVisibility.Never
                popgridOpenFileLoc.Visibility = BarItemVisibility.Never
                mnuSubExport.Visibility = BarItemVisibility.Never
                popFlag.Visibility = BarItemVisibility.Never
                popRelationGrid.Visibility = BarItemVisibility.Never
                popmnuCnvrtTiff.Visibility = BarItemVisibility.Never
                btnEmailPDFCopy.Visibility = BarItemVisibility.Never
                popmnuCnvrtToPDF.Visibility = BarItemVisibility.Never
                popViewRecordGrid.Visibility = BarItemVisibility.Never
                popAssignRetentionGrid.Visibility = BarItemVisibility.Never
                popShare.Visibility = BarItemVisibility.Never
                popArchiveGrid.Visibility = BarItemVisibility.Never
                popImportDocsGrid.Visibility = BarItemVisibility.Never
                popScanDocsGrid.Visibility = BarItemVisibility.Never
                popRenameGrid.Visibility = BarItemVisibility.Never
                popSearchGrid.Visibility = BarItemVisibility.Never
                popAddToFav.Visibility = BarItemVisibility.Always

                popWorkflow.Visibility = BarItemVisibility.Never
                popWFHistoryGrid.Visibility = BarItemVisibility.Never
                popShareLinks.Visibility = BarItemVisibility.Never

        End Select


        ' Edit-in is kept only for extensions the DevExpress Word or Excel viewer can open, or for
        ' .PDF, and hidden for anything else. The check runs only when the item is still visible.
        ' In this method FL state 0 is the path that shows it, so strExtension must be non-Nothing
        ' there.
        If popEditInMelranex.Visibility = BarItemVisibility.Always Then
            Dim viewer As ViewerType = CanOpenbyDevExpress(strExtension.ToUpper(Cl_En))
            If viewer = ViewerType.WordViewer Or viewer = ViewerType.ExcelViewer Or strExtension.ToUpper(Cl_En) = ".PDF" Then
                popEditInMelranex.Visibility = BarItemVisibility.Always
            Else
                popEditInMelranex.Visibility = BarItemVisibility.Never
            End If
        End If

        ' Favorites and archive depend on the focused node's Tag. For "MW", tags starting with
        ' "MWRA" and "MWCO", favorites, archive, reinstate and change profile are removed. "MWFD"
        ' and "MWFL" offer remove-from-favorites. In the shared space only the archive items are
        ' hidden, and every other node offers add-to-favorites. The ToString call means Tag must
        ' not be Nothing once the first comparison fails.
        If trvExplorer.FocusedNode.Tag = "MW" OrElse trvExplorer.FocusedNode.Tag.ToString().StartsWith("MWRA") OrElse trvExplorer.FocusedNode.Tag = "MWCO" Then
            popRemoveFav.Visibility = BarItemVisibility.Never
            popAddToFav.Visibility = BarItemVisibility.Never
            popUnachiveGrid.Visibility = BarItemVisibility.Never
            popArchiveGrid.Visibility = BarItemVisibility.Never
            popmnuChangeProfile.Visibility = BarItemVisibility.Never
            mnuChangeProfile.Enabled = False
        ElseIf trvExplorer.FocusedNode.Tag = "MWFD" OrElse trvExplorer.FocusedNode.Tag = "MWFL" Then
            popRemoveFav.Visibility = BarItemVisibility.Always
            popAddToFav.Visibility = BarItemVisibility.Never
            popUnachiveGrid.Visibility = BarItemVisibility.Never
            popArchiveGrid.Visibility = BarItemVisibility.Never
            popmnuChangeProfile.Visibility = BarItemVisibility.Never
            mnuChangeProfile.Enabled = False
        ElseIf trvExplorer.FocusedNode.Tag = "SHAREDSPACE" Then
            popUnachiveGrid.Visibility = BarItemVisibility.Never
            popArchiveGrid.Visibility = BarItemVisibility.Never
        Else
            popRemoveFav.Visibility = BarItemVisibility.Never
            popAddToFav.Visibility = BarItemVisibility.Always
        End If
        ' The global switches are applied last so they override every branch: with workflow off,
        ' workflow is hidden, and with retention off, both retention items are hidden.
        If ModMain.ShowWorkFlow = False Then
            popWorkflow.Visibility = BarItemVisibility.Never
        End If
        If ModMain.ShowRetetion = False Then
            popViewRecordGrid.Visibility = BarItemVisibility.Never
            popAssignRetentionGrid.Visibility = BarItemVisibility.Never
        End If
        ' Outside the enterprise edition, edit-in, archive, reinstate and compare are hidden
        ' whatever the branch or favorites rules chose.
        If blnEnterpriseEdition = False Then
            popEditInMelranex.Visibility = BarItemVisibility.Never
            popArchiveGrid.Visibility = BarItemVisibility.Never
            popUnachiveGrid.Visibility = BarItemVisibility.Never
            popCompareGrid.Visibility = BarItemVisibility.Never
        End If
        ' The user default with tag code 114 is converted with CBool, and when it is False, search
        ' is hidden. A value CBool cannot convert throws into the Catch.
        If Not CBool(objUserDefaults.GetTagCodeValue(114, Nothing)) Then
            popSearchGrid.Visibility = BarItemVisibility.Never
        End If

    Catch ex As Exception

        ' The full exception text is logged, and it is shown only when show_error is True. Nothing
        ' is rolled back: items set before the failure keep their new values, and the rest keep
        ' the old ones.
        WriteLog(ex.ToString)
        If show_error = True Then MessageBox.Show(ex.ToString)

    End Try
End Sub
End Class
