' Sets which of the main form's menu items, toolbar buttons and panels are enabled or shown, based
' on what is selected and where. The two selection methods take a numeric code passed as a string
' and apply the settings for that case first. They then overwrite a shared block of items, so that
' block decides the final state of any item that appears in both places. Paste is offered when the
' form's pending cut/copy list has entries or when the system clipboard holds a file drop list.
' Exceptions in the two public methods are written to the log, and are also shown in a message box
' only when show_error is set.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Filtering
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Registrator
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils.Windows
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTreeList
Imports DVCommon

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Syncs the toolbar and menu Paste items with the clipboard alone, ignoring the form's own
    ''' cut/copy list: any file drop list on the clipboard enables both, and anything else disables
    ''' both.
    ''' </summary>
    Private Sub HandlePasteMenu()
        Dim oData_Get As New DataObject
        Dim oDataObj4 As DataObject = Clipboard.GetDataObject()
        ' GetDataObject can return Nothing when the clipboard is empty, so the short-circuit keeps
        ' GetDataPresent from running on a null reference and treats that case as "no files".
        Dim blnisfile As Boolean = oDataObj4 IsNot Nothing AndAlso oDataObj4.GetDataPresent(DataFormats.FileDrop)
        If blnisfile = True Then
            tbtnPaste.Enabled = True
            mnuPaste.Enabled = True
        Else
            tbtnPaste.Enabled = False
            mnuPaste.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Strstring is matched against the codes 2, 4 and 5, and any other numeric code skips straight
    ''' to the shared block. strFileFolder picks extra rules: "FD" and "FL" apply only inside code
    ''' 5, while "T" and "S" apply after the Select. The default "E" matches none of them. Multiple
    ''' is not read here.
    ''' </summary>
    Public Sub LCMenuEnableDisable(ByVal Strstring As String, Optional strFileFolder As String = "E", Optional Multiple As String = "S")
        Try
            ' Each Case compares a String with an Integer, so the text is converted to a number
            ' first. "4" selects the file case, and a non-numeric string throws a conversion error
            ' that the Catch block logs, which leaves the shared block below unapplied.
            Select Case Strstring
                Case 2 'Disable all
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuRename.Enabled = False
                    tbtnthumbnails.Enabled = False
                    tbtnSaveSearch.Enabled = False
                    ' Print stays available even in the "disable all" state.
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = False
                Case 4 'File selected
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    ' A non-empty internal cut/copy list enables Paste without checking the
                    ' clipboard. Only when that list is missing or empty does a clipboard file
                    ' drop decide.
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim oData_Get As New DataObject
                        Dim oDataObj As DataObject = Clipboard.GetDataObject()
                        Dim blnisFileE4 As Boolean = oDataObj IsNot Nothing AndAlso oDataObj.GetDataPresent(DataFormats.FileDrop)
                        If blnisFileE4 = True Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True
                    ' Open in New Tab is turned off when the click was not on the grid. On the
                    ' grid it is turned on only for exactly one selected row. With two or more
                    ' rows it keeps whatever state it already had.
                    If blnClickOnGrid = False Then
                        mnuOpenNewTab.Enabled = False
                    Else
                        If gvActiveView.SelectedRowsCount = 1 Then
                            mnuOpenNewTab.Enabled = True
                        End If
                    End If
                Case 5 'Folder Selected
                    mnuCut.Enabled = True
                    mnucopy.Enabled = True
                    mnuDelete.Enabled = True
                    tbtnCut.Enabled = True
                    tbtnCopy.Enabled = True
                    tbtnDelete.Enabled = True
                    mnuBurnToCDDVD.Enabled = True
                    ' Uses the same paste rule as the file case: the internal list takes priority,
                    ' then the clipboard file drop list.
                    If arrCutCopyList IsNot Nothing AndAlso arrCutCopyList.Count > 0 Then
                        tbtnPaste.Enabled = True
                        mnuPaste.Enabled = True
                    Else
                        Dim oDataObj4 As New DataObject
                        Dim oDataObj4_1 As DataObject = Clipboard.GetDataObject()
                        Dim blnisFile4 As Boolean = oDataObj4_1 IsNot Nothing AndAlso oDataObj4_1.GetDataPresent(DataFormats.FileDrop)
                        If blnisFile4 = True Then
                            tbtnPaste.Enabled = True
                            mnuPaste.Enabled = True
                        Else
                            tbtnPaste.Enabled = False
                            mnuPaste.Enabled = False
                        End If
                    End If
                    ' "FD" behaves like the file case for Open in New Tab, while "FL" disables the
                    ' folder menu and the new-tab item outright.
                    If strFileFolder = "FD" Then
                        mnuSubExport.Enabled = False
                        If blnClickOnGrid = False Then
                            mnuOpenNewTab.Enabled = False
                        Else
                            If gvActiveView.SelectedRowsCount = 1 Then
                                mnuOpenNewTab.Enabled = True
                            End If
                        End If
                    ElseIf strFileFolder = "FL" Then
                        mnuFolder.Enabled = False
                        mnuOpenNewTab.Enabled = False
                    End If
                    mnuRename.Enabled = False
                    mnuPrint.Enabled = True
                    mnuThumbnails.Enabled = True
                    tbtnthumbnails.Enabled = True
            End Select
            ' Runs after every case, so the items in this block end up in the state set here.
            ' Export, for example, is always left disabled.
            mnuSubExport.Enabled = False
            mnuNewCabFol.Enabled = False
            mnuCheckin.Enabled = False
            mnuCheckout.Enabled = False
            mnuEditInMelranex.Enabled = False
            mnuUndoCheckout.Enabled = False
            mnuImportDocs.Enabled = False
            mnuScanDocs.Enabled = False
            mnuRouteDocs.Enabled = False
            mnuCreateLink.Enabled = False
            popFlag.Enabled = False
            popEmailTo.Enabled = False
            mnuSelectAll.Enabled = True
            mnuProperties.Enabled = False
            mnuEditDesc.Enabled = False
            mnuBtmPnl.Enabled = False
            mnuVersionHistory.Enabled = False
            tbtnNew.Enabled = False
            tbtnImport.Enabled = False
            tbtnScan.Enabled = False
            mnuCreateLink.Enabled = False
            tbtnPDFOptions.Enabled = False
            popSignRequest.Visibility = BarItemVisibility.Never

            ' "T" overrides the Select All enabled just above, together with the right panel and
            ' arrange-icon submenus.
            If strFileFolder = "T" Then
                mnuSubRightPanel.Enabled = False
                mnuSubArrangeIcon.Enabled = False
                mnuSelectAll.Enabled = False
            End If
            ' Applies only to searches ("S"). Thumbnails are turned on once the active tab holds
            ' at least one control and blnSearchThread is set. Nothing here turns them off.
            If objMain IsNot Nothing Then
                If objMain.tcmain.SelectedTabPage IsNot Nothing Then
                    If strFileFolder = "S" Then
                        If objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread = True Then
                            tbtnthumbnails.Enabled = True
                            mnuThumbnails.Enabled = True
                        End If
                        ' If blnSaveSearch is already set, Save Search stays disabled. Otherwise
                        ' it is enabled under the same tab-content and search-thread condition as
                        ' thumbnails.
                        If blnSaveSearch = True Then
                            tbtnSaveSearch.Enabled = False
                        Else
                            If objMain.tcmain.SelectedTabPage.Controls.Count > 0 AndAlso blnSearchThread = True Then
                                tbtnSaveSearch.Enabled = True
                            Else
                                tbtnSaveSearch.Enabled = False
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString) : If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Local_Sever is not read in this method.
    ''' </summary>
    Public Sub MenuEnableDisableWatchFolder(ByVal Strstring As String, strNodeTag As String, Local_Sever As String, Optional ParentNodeTag As String = "")
        Try
            ' Node tags "SW", "DW" and "WF" hide the profile dock, right split and document
            ' preview. Any other tag shows the profile and right split, and shows the preview only
            ' when ShowDocumentViewer is on. Both branches close the bottom panel and the info tab
            ' split.
            If strNodeTag = "SW" OrElse strNodeTag = "DW" OrElse strNodeTag = "WF" Then
                ShowHideBottomPanel(0, 0)
                spiltInfotab.Visible = False
                DockPanelProfile.Visible = False
                pnlDocView.Visible = False
                spiltright.Visible = False
                splitDocPrev.Visible = False
            Else
                ShowHideBottomPanel(0, 0)
                spiltInfotab.Visible = False
                DockPanelProfile.Visible = True
                spiltright.Visible = True
                If ShowDocumentViewer = True Then
                    pnlDocView.Visible = True
                    splitDocPrev.Visible = True
                End If
            End If

            ' Only code 2 has case-specific settings here. Every other code goes straight to the
            ' shared block.
            Select Case Strstring
                Case 2 'Disable all
                    mnuBurnToCDDVD.Enabled = False
                    mnuSubExport.Enabled = False
                    mnuCut.Enabled = False
                    mnucopy.Enabled = False
                    mnuPaste.Enabled = False
                    mnuDelete.Enabled = False
                    tbtnCut.Enabled = False
                    tbtnCopy.Enabled = False
                    tbtnPaste.Enabled = False
                    tbtnDelete.Enabled = False
                    mnuRename.Enabled = False
                    tbtnSaveSearch.Enabled = False
                    tbtnPDFOptions.Enabled = False
                    popSignRequest.Visibility = BarItemVisibility.Never
                    mnuPrint.Enabled = True
            End Select
            mnuNewCabFol.Enabled = False
            mnuCheckin.Enabled = False
            mnuCheckout.Enabled = False
            mnuEditInMelranex.Enabled = False
            mnuUndoCheckout.Enabled = False
            mnuImportDocs.Enabled = False
            mnuScanDocs.Enabled = False
            mnuRouteDocs.Enabled = False
            mnuCreateLink.Enabled = False
            popFlag.Enabled = False
            popEmailTo.Enabled = False
            mnuSelectAll.Enabled = True
            mnuProperties.Enabled = False
            mnuEditDesc.Enabled = False
            mnuBtmPnl.Enabled = False
            mnuVersionHistory.Enabled = False
            mnuShowDocViewer.Enabled = False
            ' Unlike LCMenuEnableDisable, this method always enables the thumbnails button and
            ' always disables the right panel, arrange-icon and Select All items.
            tbtnthumbnails.Enabled = True
            tbtnNew.Enabled = False
            tbtnImport.Enabled = False
            tbtnScan.Enabled = False
            mnuCreateLink.Enabled = False
            tbtnPDFOptions.Enabled = False
            popSignRequest.Visibility = BarItemVisibility.Never

            mnuSubRightPanel.Enabled = False
            mnuSubArrangeIcon.Enabled = False
            mnuSelectAll.Enabled = False
            ' AndAlso binds tighter than OrElse, so this reads as (not on grid and "SW") or "DW"
            ' or "WF". "DW" and "WF" therefore always disable Delete, whatever blnClickOnGrid is.
            If blnClickOnGrid = False AndAlso strNodeTag = "SW" OrElse strNodeTag = "DW" OrElse strNodeTag = "WF" Then
                Me.tbtnDelete.Enabled = False
                mnuDelete.Enabled = False
            Else
                ' When the click was not on the grid, a child of an "SW" or "DW" node gets Delete
                ' disabled. Exit Sub then ends the method before the check below can re-enable it.
                If blnClickOnGrid = False Then
                    If ParentNodeTag = "SW" OrElse ParentNodeTag = "DW" Then
                        tbtnDelete.Enabled = False
                        mnuDelete.Enabled = False
                        Exit Sub
                    End If
                End If
                ' Reached for "SW" only when on the grid, so "SW" always ends with Delete
                ' disabled. For example, tag "X" on the grid falls to the Else branch and enables
                ' Delete.
                If blnClickOnGrid = True AndAlso strNodeTag = "SW" Then
                    tbtnDelete.Enabled = False
                    mnuDelete.Enabled = False
                Else
                    tbtnDelete.Enabled = True
                    mnuDelete.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' Logs every exception. A message box is shown as well only when show_error is set.
            WriteLog(ex.ToString) : If show_error = True Then MessageBox.Show(ex.ToString)
        End Try
    End Sub

End Class
