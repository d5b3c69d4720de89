' Fills the main form's bottom information tabs for the item focused in the active grid or
' explorer tree, or for a folder id passed in. The tabs are General, Version, Relation, Security,
' Audit trail, Shortcuts and Retention. TabInformation first resolves the item's SEID and OWNERID,
' which FileFolderRight uses to decide what each tab may show. It then loads the tab's data
' through objDB.storeProcedureDataset("GETALL") into the shared dsInfo dataset, under a table
' named after the tab. A tab whose table already exists in dsInfo is not loaded again, so this
' method reuses dsInfo's contents until that table is removed. Most tabs then call
' TabInformation_GridSetting for layout, and any exception is logged and optionally shown.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Html
Imports DevExpress.XtraGrid.Views.Tile
Imports System.Data.SqlClient
Imports EmailTemplate
Imports EmailTemplates.EmailTemplates
Imports attachment
Imports DevExpress.XtraEditors.Controls
Imports EmailOutlook
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.TextEditController
Imports DevExpress.XtraEditors.ButtonsPanelControl

Partial Public Class frmMain

#Region " /* --- Function for Tab information contorls --- */ "

    ''' <summary> Procedure is used to set information about Document/Folder in Property, Information and Flag Tab on the Main form.</summary>
    ''' <param name="strTab">Tag information of Tab Page Control.</param>
    ''' <param name="strfolder">ID string of Document/Folder.</param>
    ''' <remarks>This procedure is called from SetTab function. </remarks>
    Public Sub TabInformation(ByVal strTab As String, Optional ByVal strfolder As String = "")
        Dim objDRow As DataRow
        Dim objDColumn As DataColumn
        Dim objICol As DataColumn
        Dim objIRow As DataRow
        Dim _strId As String
        Dim _strOwnerId As String
        Dim strFldId As String
        Try
            ' Nothing is shown when the bottom panel is hidden or the selected main tab is tagged
            ' MWRA, MWSR or WORKFLOW; these cases return without clearing the tabs, so the
            ' previous contents stay.
            If PnlBottom.Visible = False Or tcmain.SelectedTabPage.Tag = "MWRA" Or tcmain.SelectedTabPage.Tag = "MWSR" Or tcmain.SelectedTabPage.Tag = "WORKFLOW" Then Exit Sub

            ' The item's SEID and OWNERID are resolved here for the rights checks below. On the
            ' search tab, or on a shared-space tree node, an empty grid clears the tabs and
            ' returns. A search tab with rows falls through to the shared-space test and then to
            ' the final branch.
            If tcmain.SelectedTabPage.Tag = "<Search>" And gvActiveView.RowCount < 1 Then
                ClearBottomTabs()
                Exit Sub
            ElseIf trvExplorer.FocusedNode.Tag.ToString = "SHAREDSPACE" Then
                If gvActiveView.RowCount < 1 Then
                    ClearBottomTabs()
                    Exit Sub
                Else
                    ' In shared space the ids always come from the focused grid row, whatever
                    ' blnClickOnGrid holds.
                    _strId = gvActiveView.GetFocusedRowCellValue("SEID")
                    _strOwnerId = gvActiveView.GetFocusedRowCellValue("OWNERID")

                End If
            Else
                ' Elsewhere blnClickOnGrid picks the source: the focused grid row when the grid
                ' was clicked, otherwise the focused explorer tree node read through its column
                ' indexer.
                If blnClickOnGrid = True Then
                    _strId = gvActiveView.GetFocusedRowCellValue("SEID")
                    _strOwnerId = gvActiveView.GetFocusedRowCellValue("OWNERID")
                Else
                    _strId = trvExplorer.FocusedNode("SEID")
                    _strOwnerId = trvExplorer.FocusedNode("OWNERID")
                End If
            End If

            ' Only when no folder id is passed, focus moves onto the first selected row, so every
            ' later focused-row read matches the selection. For example, rows 2 and 5 selected
            ' with focus on 5 moves focus to 2. With a folder id the grid focus is left alone.
            If strfolder = "" Then
                If gvActiveView.GetSelectedRows().Count > 0 Then

                    If Not gvActiveView.GetSelectedRows()(0) = gvActiveView.FocusedRowHandle Then
                        gvActiveView.FocusedRowHandle = gvActiveView.GetSelectedRows()(0)
                    End If
                End If
            End If

            ' The tab tag is upper-cased with Cl_En so case does not matter. Each case loads only
            ' if dsInfo lacks its table, so a repeat call for the same item keeps what is bound.
            ' An unknown tag does nothing.
            Select Case strTab.ToUpper(Cl_En)
                Case ("TPGENERAL")

                    ' General tab: with no folder id the details come from the focused grid row;
                    ' with one they come from the GETALL result for that folder.
                    If Not dsInfo.Tables.Contains("GENERAL") Then
                        If strfolder = "" Then
                            If gvActiveView.SelectedRowsCount > 0 Then
                                If Not gvActiveView.GetSelectedRows()(0) = gvActiveView.FocusedRowHandle Then
                                    gvActiveView.FocusedRowHandle = gvActiveView.GetSelectedRows()(0)
                                End If
                            End If
                            ' The PREVIEW right shows the full details. A LIST-only right shows
                            ' just the icon. Without either right the tabs are cleared.
                            If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.PREVIEW) Then
                                ' The flag list is fetched only when FLAGICON is neither null nor
                                ' -1. When it is skipped, GENERAL stays absent and the flag combo
                                ' is emptied below. Because the table still does not exist, the
                                ' next call tries the fetch again.
                                If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "FLAGICON")) = False Then
                                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "FLAGICON") <> -1 Then
                                        arrParam = New ArrayList
                                        arrValue = New ArrayList
                                        arrParam.Add("INTID")
                                        arrValue.Add(0)
                                        arrParam.Add("FID")
                                        ' An ID beginning with DR is sent as its PATH value
                                        ' instead of its ID; the Relation, Security and Audit
                                        ' trail tabs build FID the same way.
                                        If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("PATH"))
                                        Else
                                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                        End If
                                        arrParam.Add("UID")
                                        arrValue.Add(strUserId)
                                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "GENERAL")
                                    End If
                                End If
                                ' Each GENERAL row becomes one combo entry whose value and image
                                ' index are the row's position, and FLAGIMG stores that position
                                ' on the row. EditValue is set on every pass, so it ends on the
                                ' last row: three rows give items 0, 1 and 2, and the combo shows
                                ' 2.
                                If dsInfo.Tables("GENERAL") IsNot Nothing Then
                                    Dim dcflgImagId As DataColumn
                                    dcflgImagId = New DataColumn("FLAGIMG", Type.GetType("System.Int32"))
                                    dsInfo.Tables("GENERAL").Columns.Add(dcflgImagId)
                                    Dim gnrlImgList As New ImageList
                                    Dim docIdx As Integer = 0
                                    imgComboDocStatus.Properties.Items.Clear()
                                    For Each dgvFlgnrl As DataRow In dsInfo.Tables("GENERAL").Rows
                                        ' FLAGIMAGEID indexes ImgFlag, so each row's flag picture
                                        ' is copied into a new list in row order, in step with the
                                        ' item image indexes.
                                        gnrlImgList.Images.Add(ImgFlag.Images.Item(dgvFlgnrl("FLAGIMAGEID")))
                                        ' Ampersands are doubled so a literal & in a flag name is
                                        ' displayed rather than read as a mnemonic marker; version
                                        ' notes and the workflow name get the same doubling.
                                        imgComboDocStatus.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Replace(dgvFlgnrl("FLGNAME").ToString, "&", "&&"), docIdx, docIdx))
                                        dgvFlgnrl("FLAGIMG") = docIdx
                                        imgComboDocStatus.EditValue = docIdx
                                        docIdx = docIdx + 1
                                    Next
                                    imgComboDocStatus.Properties.SmallImages = gnrlImgList

                                Else
                                    imgComboDocStatus.Properties.Items.Clear()
                                End If
                                txtVer.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VERSION") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VERSION"))

                                ' For IDs starting with FL, an empty or single-space version is
                                ' displayed as 1; other items keep the blank.
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FL") Then
                                    If txtVer.Text = " " OrElse txtVer.Text = "" Then
                                        txtVer.Text = 1
                                    End If
                                End If

                                txtOwner.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNER") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OWNER"))

                                ' A null LINKTO hides the target row. Otherwise the GetPath result
                                ' with "N" is split on '>' and its second piece is shown, so
                                ' "A>B>C" gives "B". A result with no '>' has no second piece, and
                                ' the index error ends in the Catch below.
                                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LINKTO") Is DBNull.Value Then
                                    txtTarget.Text = ""
                                    lbltarget.Visible = False
                                    txtTarget.Visible = False
                                Else
                                    Dim tempVar As String() = GetPath(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "LINKTO"), "N").Split(New Char() {">"c})

                                    txtTarget.Text = tempVar(1)
                                    txtTarget.Visible = True
                                    lbltarget.Visible = True
                                End If


                                ' The digital-signature line appears only for IDs starting with FL
                                ' whose NAME ends in .PDF. DIGISIGN values "", "1", "2" and "3"
                                ' select DigitalSignStatus1 to 4. Any other value keeps the
                                ' label's earlier text while still making it visible.
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FL") Then
                                    If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NAME").ToString.ToUpper(Cl_En).EndsWith(".PDF") Then
                                        Dim strDigisignget As String = (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DIGISIGN")).ToString
                                        Select Case strDigisignget
                                            Case ""
                                                lblDigitalSignStatus.Text = My.Resources.DigitalSignStatus1
                                            Case "1"
                                                lblDigitalSignStatus.Text = My.Resources.DigitalSignStatus2
                                            Case "2"
                                                lblDigitalSignStatus.Text = My.Resources.DigitalSignStatus3
                                            Case "3"
                                                lblDigitalSignStatus.Text = My.Resources.DigitalSignStatus4
                                        End Select
                                        lblDigitalSign.Visible = True
                                        lblDigitalSignStatus.Visible = True
                                    Else
                                        lblDigitalSign.Visible = False
                                        lblDigitalSignStatus.Visible = False
                                    End If
                                Else
                                    lblDigitalSign.Visible = False
                                    lblDigitalSignStatus.Visible = False
                                End If
                                ' The unique ID shown is PATH for DR items and ID for the rest,
                                ' matching the value these tabs send as FID.
                                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID").ToString.StartsWith("DR") Then
                                    txtUnqID.Text = (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "PATH")).ToString
                                Else
                                    txtUnqID.Text = (gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ID")).ToString
                                End If

                                PictIcon.Visible = True
                                txtVerNote.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VERSIONNOTES") Is DBNull.Value, "", Replace(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "VERSIONNOTES"), Object).ToString, "&", "&&"))
                                txtCheckOutBy.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OUT BY") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OUT BY"))

                                ' The checked-out-by row is shown only when OUT BY has text.
                                If txtCheckOutBy.Text = "" Then
                                    lblCheckout.Visible = False
                                    txtCheckOutBy.Visible = False
                                Else
                                    lblCheckout.Visible = True
                                    txtCheckOutBy.Visible = True
                                End If
                                ' OCR text is set only for .PDF names; for other names
                                ' txtOCRStatus keeps its previous text. When OCR is trial-expired
                                ' or not active, an OCR_FLAG of "7" still shows OCR_status8 and
                                ' anything else shows the matching licence message. Otherwise the
                                ' flag is mapped through the OCR enumeration.
                                If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NAME").ToString.ToUpper(Cl_En).EndsWith(".PDF") Then
                                    If ocrStatus = OCREnableStatus.OCRTrialExpired Then
                                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OCR_FLAG").ToString = "7" Then
                                            txtOCRStatus.Text = My.Resources.OCR_status8
                                        Else
                                            txtOCRStatus.Text = My.Resources.OCR_Trial_expired
                                        End If
                                    ElseIf ocrStatus = OCREnableStatus.OCRNotActive Then
                                        If gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OCR_FLAG").ToString = "7" Then
                                            txtOCRStatus.Text = My.Resources.OCR_status8
                                        Else
                                            txtOCRStatus.Text = My.Resources.OCR_Not_Activate
                                        End If
                                    Else
                                        Dim mnuitm_claimableStatus As OCR
                                        ' A null OCR_FLAG counts as NotdoOCRScan. Otherwise the
                                        ' value is turned into text and converted to Integer, so a
                                        ' non-numeric flag raises an exception that the Catch
                                        ' handles.
                                        If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OCR_FLAG")) Then
                                            mnuitm_claimableStatus = OCR.NotdoOCRScan
                                        Else
                                            mnuitm_claimableStatus = CType(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "OCR_FLAG"), Object).ToString, Integer)
                                        End If


                                        Select Case mnuitm_claimableStatus
                                            Case OCR.NotdoOCRScan
                                                txtOCRStatus.Text = My.Resources.OCR_status1
                                            Case OCR.Scan
                                                txtOCRStatus.Text = My.Resources.OCR_status2
                                            Case OCR.NotdoOCRImport
                                                txtOCRStatus.Text = My.Resources.OCR_status3
                                            Case OCR.Import
                                                txtOCRStatus.Text = My.Resources.OCR_status4
                                            Case OCR.TextBase
                                                txtOCRStatus.Text = My.Resources.OCR_status5
                                            Case OCR.ReOCR
                                                txtOCRStatus.Text = My.Resources.OCR_status6
                                            Case OCR.Failure
                                                txtOCRStatus.Text = My.Resources.OCR_status7
                                            Case OCR.OCRed
                                                txtOCRStatus.Text = My.Resources.OCR_status8
                                            Case OCR.Unavailable
                                                txtOCRStatus.Text = My.Resources.OCR_status9
                                            Case OCR.Processing
                                                txtOCRStatus.Text = My.Resources.OCR_status10

                                            ' An OCR value outside the listed members leaves
                                            ' txtOCRStatus as it was.
                                            Case Else
                                        End Select
                                    End If
                                End If
                                ' A workflow instance id is resolved to its name through a
                                ' WFInstance created for this one lookup and disposed right after.
                                ' The name is copied to the tooltip so a long name can be read in
                                ' full.
                                If IsDBNull(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "WFINSTANCEID")) = True Then
                                    txtGeneralTabWFname.Text = ""
                                    txtGeneralTabWFname.ToolTip = ""
                                Else
                                    Dim objWF As New MelranexBL.MelranexWorkflow.WFInstance
                                    txtGeneralTabWFname.Text = objWF.GetWorkflowNameByInstace(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "WFINSTANCEID")).Replace("&", "&&")
                                    txtGeneralTabWFname.ToolTip = txtGeneralTabWFname.Text
                                    objWF.Dispose()
                                End If
                                ' DESCRIPTION is read through ToString, which turns DBNull into an
                                ' empty string, so both IIf arms give the same text. Size, dates
                                ' and DOCUMENTID are tested against DBNull instead.
                                txtDescp.Text = IIf(CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DESCRIPTION"), Object).ToString = "", "", CType(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DESCRIPTION"), Object).ToString)
                                txtDescp.ToolTip = txtDescp.Text
                                txtsize.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DISPLAY SIZE") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DISPLAY SIZE"))
                                txtCreated.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "CREATED DATE") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "CREATED DATE"))
                                txtmodifd.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "MODIFIED DATE") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "MODIFIED DATE"))
                                lbltxtDocumentID.Text = IIf(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DOCUMENTID") Is DBNull.Value, "", gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "DOCUMENTID"))
                                ' The document id row is shown only when the id has non-blank text
                                ' after trimming.
                                If lbltxtDocumentID.Text.Trim() <> "" Then
                                    lblDocumentID.Visible = True
                                    lbltxtDocumentID.Visible = True
                                Else
                                    lblDocumentID.Visible = False
                                    lbltxtDocumentID.Visible = False
                                End If


                                ' IDs starting with FD or DR take their icon from imglstmain. The
                                ' ICON value indexes IconArrayMain, "Me" and "Others" are removed
                                ' from that entry's text, and the stripped text is looked up again
                                ' for the image index. For example, an entry "AUM3Me" resolves to
                                ' the index of "AUM3".
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FD") Or gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                    pictbtmpanel.EditValue = Me.imglstmain.Images(IconArrayMain.IndexOf(IconArrayMain(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ICON")).ToString.Replace("Me", "").Replace("Others", "")))
                                Else
                                    ' For other items TryCast gives Nothing instead of throwing
                                    ' when THUMBNAIL does not hold a Bitmap.
                                    If blnthumbnail = False Then
                                        Dim bmpThumbnail As System.Drawing.Bitmap = TryCast(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "THUMBNAIL"), System.Drawing.Bitmap)
                                    End If
                                End If


                                ' Control visibility for the general tab is settled before this
                                ' tab's grid layout is applied.
                                visibility_GnrlTb_Bottom()

                                TabInformation_GridSetting(strTab)
                            ElseIf FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.LIST) Then
                                ClearBottomTabs()
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("FD") Or gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                    pictbtmpanel.EditValue = Me.imglstmain.Images(IconArrayMain.IndexOf(IconArrayMain(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "ICON")).ToString.Replace("Me", "").Replace("Others", "")))
                                Else
                                    pictbtmpanel.EditValue = getLargeIcon(System.IO.Path.GetExtension(gvActiveView.GetRowCellValue(gvActiveView.FocusedRowHandle, "NAME")))
                                End If


                                objMain.pnlPrevNext.Visible = False
                                objMain.cmdOpenFile.Visible = False
                            Else
                                ClearBottomTabs()
                            End If

                        Else
                            ' Folder path: the signature line is always hidden here, since no file
                            ' name is examined.
                            lblDigitalSign.Visible = False
                            lblDigitalSignStatus.Visible = False

                            ' The folder's details are fetched with INTID 9 for the given folder
                            ' id. If GETALL leaves no GENERAL table, the method returns without
                            ' touching the other controls.
                            If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.LIST) Then
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("INTID")
                                arrValue.Add(9)
                                arrParam.Add("FID")
                                arrValue.Add(strfolder)
                                arrParam.Add("UID")
                                arrValue.Add(strUserId)
                                objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "GENERAL")
                                If dsInfo.Tables("GENERAL") Is Nothing = True Then Exit Sub

                                If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.PREVIEW) Then
                                    Dim dcflgImagId As DataColumn
                                    dcflgImagId = New DataColumn("FLAGIMG", Type.GetType("System.Int32"))
                                    dsInfo.Tables("GENERAL").Columns.Add(dcflgImagId)
                                    Dim gnrlImgList As New ImageList
                                    Dim docIdx As Integer = 0
                                    imgComboDocStatus.Properties.Items.Clear()
                                    ' Rows with a null FLAGIMAGEID are skipped, but docIdx still
                                    ' advances for every row. Item values and FLAGIMG therefore
                                    ' stay equal to each row's position: images at positions 0 and
                                    ' 2 give values 0 and 2.
                                    For Each dgvFlgnrl As DataRow In dsInfo.Tables("GENERAL").Rows
                                        If dgvFlgnrl("FLAGIMAGEID") IsNot DBNull.Value Then
                                            gnrlImgList.Images.Add(ImgFlag.Images.Item(dgvFlgnrl("FLAGIMAGEID")))
                                            imgComboDocStatus.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem(Replace(dgvFlgnrl("FLGNAME").ToString, "&", "&&"), docIdx, docIdx))
                                            dgvFlgnrl("FLAGIMG") = docIdx
                                            imgComboDocStatus.EditValue = docIdx
                                        End If
                                        docIdx = docIdx + 1
                                    Next
                                    imgComboDocStatus.Properties.SmallImages = gnrlImgList
                                Else
                                    imgComboDocStatus.Properties.Items.Clear()
                                End If

                                ' All folder details come from the first row of GENERAL. An empty
                                ' result leaves the labels unchanged but still runs the visibility
                                ' and grid-setting steps.
                                If dsInfo.Tables("GENERAL").Rows.Count > 0 Then

                                    If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.PREVIEW) Then
                                        ' Fields with no folder value (version, target, version
                                        ' notes, size) are blanked and the OCR controls are
                                        ' hidden. The previous/next panel is shown, the reverse of
                                        ' the LIST-only file case.
                                        txtVer.Text = ""
                                        txtOwner.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("USERNAME") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("USERNAME"))
                                        txtTarget.Text = ""
                                        lbltarget.Visible = False
                                        txtTarget.Visible = False
                                        txtVerNote.Text = ""
                                        txtCheckOutBy.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("CHECKOUTBY") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("CHECKOUTBY"))
                                        If txtCheckOutBy.Text = "" Then
                                            lblCheckout.Visible = False
                                            txtCheckOutBy.Visible = False
                                        Else
                                            lblCheckout.Visible = True
                                            txtCheckOutBy.Visible = True
                                        End If
                                        ' The unique-ID box shows the folder id exactly as passed
                                        ' in.
                                        txtUnqID.Text = strfolder
                                        PictIcon.Visible = True
                                        lblOCRStatus.Visible = False
                                        txtOCRStatus.Visible = False
                                        pnlPrevNext.Visible = True
                                        txtDescp.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("FOLDERDESC") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("FOLDERDESC"))
                                        txtDescp.ToolTip = txtDescp.Text
                                        txtsize.Text = ""
                                        txtCreated.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("FOLDERCREATEDATE") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("FOLDERCREATEDATE"))
                                        txtmodifd.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("FOLDERMODIFIEDDATE") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("FOLDERMODIFIEDDATE"))
                                        ' The folder icon is found by looking up "AUM" followed by
                                        ' ICONID in IconArrayMain; an ICONID of 3 looks up "AUM3".
                                        pictbtmpanel.EditValue = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM" & dsInfo.Tables("GENERAL").Rows(0)("ICONID")))
                                        lbltxtDocumentID.Text = IIf(dsInfo.Tables("GENERAL").Rows(0)("DOCID") Is DBNull.Value, "", dsInfo.Tables("GENERAL").Rows(0)("DOCID"))
                                        If lbltxtDocumentID.Text.Trim() <> "" Then
                                            lblDocumentID.Visible = True
                                            lbltxtDocumentID.Visible = True
                                        Else
                                            lblDocumentID.Visible = False
                                            lbltxtDocumentID.Visible = False
                                        End If

                                    ElseIf FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.LIST) Then
                                        ' A LIST-only right clears the tabs and restores only the
                                        ' folder icon.
                                        ClearBottomTabs()
                                        pictbtmpanel.EditValue = objMain.imglstmain.Images(IconArrayMain.IndexOf("AUM" & dsInfo.Tables("GENERAL").Rows(0)("ICONID")))
                                    End If
                                End If
                                visibility_GnrlTb_Bottom()
                                TabInformation_GridSetting(strTab)
                            Else
                                ClearBottomTabs()
                            End If
                        End If
                    End If
                ' The Version tab needs the READ right; without it gdVersion is unbound. Items
                ' that are not loaded below are unbound too, except an empty ID, which returns
                ' without change.
                Case ("TPVERSION")
                    If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.READ) Then
                        If Not dsInfo.Tables.Contains("VERSION") Then

                            If strfolder = "" Then
                                strFldId = gvActiveView.GetFocusedRowCellValue("ID")
                            Else
                                strFldId = strfolder
                            End If
                            ' VB string comparison treats Nothing as equal to "", so a missing ID
                            ' also ends the method here.
                            If strFldId = "" Then Exit Sub
                            If strFldId.StartsWith("FL") Then
                                ' Only DOCTYPE 0 or 2 is loaded, and DOCTYPE is read from the
                                ' focused grid row even when a folder id was passed.
                                If gvActiveView.GetFocusedRowCellValue("DOCTYPE") = 0 OrElse gvActiveView.GetFocusedRowCellValue("DOCTYPE") = 2 Then

                                    If strFldId.StartsWith("FL") Then

                                        arrParam = New ArrayList
                                        arrValue = New ArrayList
                                        arrParam.Add("INTID")
                                        arrValue.Add(7)
                                        arrParam.Add("FID")
                                        arrValue.Add(strFldId)
                                        arrParam.Add("UID")
                                        arrValue.Add(strUserId)
                                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "VERSION")
                                        ' Three display columns are appended to the returned table
                                        ' and filled row by row before it is bound.
                                        dsInfo.Tables("VERSION").Columns.Add(New DataColumn("ICON", Type.GetType("System.Object")))
                                        dsInfo.Tables("VERSION").Columns.Add(New DataColumn("DISPLAYSIZE", Type.GetType("System.String")))
                                        dsInfo.Tables("VERSION").Columns.Add(New DataColumn("FLAGICON", Type.GetType("System.Object")))

                                        For Each objDRow In dsInfo.Tables("VERSION").Rows
                                            If strfolder = "" Then
                                                ' Grid-driven calls take the icon index from the
                                                ' extension of SAVEASEXTNAME; calls with a folder id
                                                ' use the first imgChkOut image instead.
                                                objDRow("ICON") = GetIconIDX(System.IO.Path.GetExtension(objDRow("SAVEASEXTNAME")))
                                            Else
                                                objDRow("ICON") = objMain.imgChkOut.Images(0)
                                            End If
                                            objDRow("DISPLAYSIZE") = DisplaySize(objDRow("FILESIZE"))
                                            ' A PAGECOUNT of 0 is stored as DBNull so the grid
                                            ' shows a blank rather than 0. A null FLAGIMAGEID
                                            ' becomes -1 in FLAGICON.
                                            objDRow("PAGECOUNT") = IIf(objDRow("PAGECOUNT") = 0, System.DBNull.Value, objDRow("PAGECOUNT"))
                                            Dim vflag As Integer = -1
                                            vflag = IIf(objDRow("FLAGIMAGEID") Is DBNull.Value, -1, objDRow("FLAGIMAGEID"))
                                            objDRow("FLAGICON") = vflag
                                        Next
                                        ' blnLockFocusChange is raised only around the DataSource
                                        ' assignment and lowered right after. It therefore covers
                                        ' just the focus changes that the rebinding itself causes.
                                        blnLockFocusChange = True
                                        gdVersion.DataSource = dsInfo.Tables("VERSION")
                                        blnLockFocusChange = False

                                        TabInformation_GridSetting(strTab)
                                    Else
                                        gdVersion.DataSource = Nothing
                                    End If

                                Else
                                    gdVersion.DataSource = Nothing
                                End If


                            Else
                                gdVersion.DataSource = Nothing

                            End If
                        End If

                    Else
                        gdVersion.DataSource = Nothing
                    End If
                ' The Relation tab loads with INTID 5 and has no rights test of its own here. NAME
                ' is derived from FNAME, and ICON from the related item's kind and checkout state.
                Case ("TPRELATION") ' relation 

                    If Not dsInfo.Tables.Contains("RELATION") Then
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("INTID")
                        arrValue.Add(5)
                        arrParam.Add("FID")

                        If strfolder = "" Then
                            If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("PATH"))
                            Else
                                arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                            End If
                        Else
                            arrValue.Add(strfolder)
                        End If
                        arrParam.Add("UID")
                        arrValue.Add(strUserId)
                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "RELATION")
                        dsInfo.Tables("RELATION").Columns.Add(New DataColumn("ICON", Type.GetType("System.Object")))
                        dsInfo.Tables("RELATION").Columns.Add(New DataColumn("NAME", Type.GetType("System.String")))
                        For Each objDRow In dsInfo.Tables("RELATION").Rows
                            ' NAME is the text after the last backslash of FNAME, so
                            ' "C:\a\b\plan.pdf" gives "plan.pdf". With no backslash LastIndexOf
                            ' returns -1, the start becomes 0, and the whole string is kept.
                            objDRow("NAME") = objDRow("FNAME").ToString.Substring(objDRow("FNAME").ToString.LastIndexOf("\") + 1)
                            ' The checkout state passed to GetIconIDX is 0 when CHECKOUTBY is
                            ' null, 1 when it equals strUserId, and 2 for another user. An FFID
                            ' starting with FD uses the "AUM" & ICONID key. Other items use NAME's
                            ' extension, DOCTYPE and whether NAME ends in .LNK.
                            If objDRow("FFID").ToString.Substring(0, 2) = "FD" Then
                                Dim num As Integer
                                If objDRow("CHECKOUTBY") Is DBNull.Value Then
                                    num = 0
                                Else
                                    If objDRow("CHECKOUTBY") = strUserId Then
                                        num = 1
                                    Else
                                        num = 2
                                    End If
                                End If
                                objDRow("ICON") = GetIconIDX("AUM" & objDRow("ICONID"), num)
                            Else
                                Dim num As Integer
                                If objDRow("CHECKOUTBY") Is DBNull.Value Then
                                    num = 0
                                Else
                                    If objDRow("CHECKOUTBY") = strUserId Then
                                        num = 1
                                    Else
                                        num = 2
                                    End If
                                End If
                                Dim islnk As Boolean
                                If objDRow("NAME").ToString.ToUpper(Cl).EndsWith(".LNK") Then
                                    islnk = True
                                Else
                                    islnk = False
                                End If
                                objDRow("ICON") = GetIconIDX(System.IO.Path.GetExtension(objDRow("NAME")), num, objDRow("DOCTYPE"), islnk)
                            End If
                        Next

                        blnLockFocusChange = True
                        gdRelation.DataSource = dsInfo.Tables("RELATION")
                        blnLockFocusChange = False
                        ' DOCTYPE stays in the table for the icon logic but is hidden from view
                        ' with a VisibleIndex of -1.
                        gvRelation.Columns("DOCTYPE").VisibleIndex = -1
                        TabInformation_GridSetting(strTab)

                    End If

                ' Security tab: with PREVIEW the rights are loaded once with INTID 1 and handed to
                ' FillGridRightfolder. Without it, an empty user/group table is rebuilt on every
                ' call and is never stored in dsInfo.
                Case ("TPSECURITY")   ' security 

                    If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.PREVIEW) Then
                        If Not dsInfo.Tables.Contains("SECURITY") Then
                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(1)
                            arrParam.Add("FID")
                            If strfolder = "" Then
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("PATH"))
                                Else
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                End If
                            Else
                                arrValue.Add(strfolder)
                            End If

                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "SECURITY")
                            FillGridRightfolder(dsInfo.Tables("SECURITY"))
                        End If
                    Else
                        ' The placeholder table starts with a USERGROUPNAME column and goes
                        ' through CreateTableSecurity before binding. Captions are set only for
                        ' columns that exist in the bound view.
                        Dim _UsersGroupstbl As New DataTable
                        _UsersGroupstbl.Columns.Add("USERGROUPNAME", Type.GetType("System.String"))

                        CreateTableSecurity(_UsersGroupstbl)

                        gdRight.DataSource = _UsersGroupstbl
                        If gvRight.Columns("USERGROUPNAME") IsNot Nothing Then
                            gvRight.Columns("USERGROUPNAME").Caption = My.Resources.clsGrid_Cap_FName
                        End If
                        If gvRight.Columns("NAME") IsNot Nothing Then
                            gvRight.Columns("NAME").Caption = My.Resources.clsGrid_Cap_FName
                        End If
                    End If

                ' The Audit trail tab needs READ. The INTID 4 result is bound as returned; without
                ' the right the grid is unbound.
                Case ("TPAUDITTRAIL") 'audit trail
                    If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.READ) Then
                        If Not dsInfo.Tables.Contains("AUDITTRAIL") Then
                            arrParam = New ArrayList
                            arrValue = New ArrayList
                            arrParam.Add("INTID")
                            arrValue.Add(4)
                            arrParam.Add("FID")
                            If strfolder = "" Then
                                If gvActiveView.GetFocusedRowCellValue("ID").ToString.StartsWith("DR") Then
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("PATH"))
                                Else
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                End If
                            Else
                                arrValue.Add(strfolder)
                            End If

                            arrParam.Add("UID")
                            arrValue.Add(strUserId)
                            objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "AUDITTRAIL")
                            gdAudittrail.DataSource = dsInfo.Tables("AUDITTRAIL")
                            TabInformation_GridSetting(strTab)
                        End If
                    Else
                        gdAudittrail.DataSource = Nothing
                    End If

                ' The Shortcuts tab loads with INTID 6 using the plain ID, with no DR-to-PATH swap
                ' and no rights test here.
                Case ("TPSHORTCUTS")

                    If Not dsInfo.Tables.Contains("SHORTCUTS") Then
                        arrParam = New ArrayList
                        arrValue = New ArrayList
                        arrParam.Add("INTID")
                        arrValue.Add(6)
                        arrParam.Add("FID")
                        If strfolder = "" Then
                            arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                        Else
                            arrValue.Add(strfolder)
                        End If
                        arrParam.Add("UID")
                        arrValue.Add(strUserId)
                        objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "SHORTCUTS")
                        Dim Name As New DataColumn("NAME", Type.GetType("System.String"))
                        Dim icon As New DataColumn("ICON", Type.GetType("System.Object"))

                        Dim aString As String
                        ' The first returned column is renamed COLUMN1 so the loop can read it by
                        ' a fixed name, whatever the procedure calls it.
                        dsInfo.Tables("SHORTCUTS").Columns(0).ColumnName = "COLUMN1"
                        dsInfo.Tables("SHORTCUTS").Columns.Add(Name)
                        dsInfo.Tables("SHORTCUTS").Columns.Add(icon)

                        For Each objIRow In dsInfo.Tables("SHORTCUTS").Rows

                            aString = objIRow("COLUMN1").ToString
                            ' The text after the first '>' becomes NAME, and the icon uses the
                            ' extension beneath the outer one. For example, "X>plan.pdf.lnk" gives
                            ' NAME "plan.pdf.lnk" and the check value ".PDF". Text with no '>' has
                            ' no second piece and ends in the Catch.
                            Dim tempVar As String() = aString.Split(New Char() {">"c})
                            objIRow("NAME") = tempVar(1)
                            Dim strcheck As String = System.IO.Path.GetExtension(System.IO.Path.GetFileNameWithoutExtension(tempVar(1).ToUpper(Cl_En)))
                            objIRow("ICON") = GetIconIDX(strcheck, 0, objIRow("DOCTYPE"), True)
                        Next

                        ' AcceptChanges marks the filled-in NAME and ICON values as unchanged
                        ' before binding, so the rows carry no pending edits.
                        dsInfo.Tables("SHORTCUTS").AcceptChanges()


                        gdShortcuts.DataSource = dsInfo.Tables("SHORTCUTS")
                        gvShortcuts.Columns("DOCTYPE").VisibleIndex = -1
                        TabInformation_GridSetting(strTab)

                    End If
                ' The Retention tab needs OVERWRITEANDDELETE and loads only IDs starting with FL,
                ' using INTID 13. The other outcomes blank the retention labels and clear the
                ' custom fields.
                Case ("TPRETENTION")
                    If FileFolderRight(_strId, _strOwnerId, MainModule.RIGHT.OVERWRITEANDDELETE) Then
                        If Not dsInfo.Tables.Contains("RETENTION") Then
                            If strfolder = "" Then
                                strFldId = gvActiveView.GetFocusedRowCellValue("ID")
                            Else
                                strFldId = strfolder
                            End If


                            If strFldId.StartsWith("FL") Then
                                arrParam = New ArrayList
                                arrValue = New ArrayList
                                arrParam.Add("INTID")
                                arrValue.Add(13)
                                arrParam.Add("FID")
                                If strfolder = "" Then
                                    arrValue.Add(gvActiveView.GetFocusedRowCellValue("ID"))
                                Else
                                    arrValue.Add(strfolder)
                                End If
                                arrParam.Add("UID")
                                arrValue.Add(strUserId)
                                objDB.storeProcedureDataset("GETALL", dsInfo, arrParam, arrValue, "RETENTION")

                                ' An empty result clears the labels and returns at once, which
                                ' also skips the base-date label positioning at the end of this
                                ' case.
                                If dsInfo.Tables("RETENTION").Rows.Count = 0 Then
                                    lblRecTitle.Text = ""
                                    lblRecSeriesDescValue.Text = ""
                                    lblBasedateVaule.Text = ""
                                    lblDispDateValue.Text = ""
                                    lblRTNDurationValue.Text = ""
                                    lblRTNVolumeValue.Text = ""
                                    lblHoldTypeValue.Text = ""
                                    lblHoldReasonValue.Text = ""
                                    lblRTNCOUser.Text = ""

                                    CustomFieldsMain.ClearCFValues()
                                    Exit Sub
                                Else

                                    lblRecTitle.Text = dsInfo.Tables("RETENTION").Rows(0)("SERIESTITLE")
                                    lblRecSeriesDescValue.Text = dsInfo.Tables("RETENTION").Rows(0)("SERIESDESC")
                                    lblRecSeriesDescValue.ToolTip = dsInfo.Tables("RETENTION").Rows(0)("SERIESDESC")
                                    lblBasedateVaule.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("BASEDATE") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("BASEDATE"))
                                    lblDispDateValue.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("DISPOSITIONDATE") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("DISPOSITIONDATE"))

                                    lblRTNDurationValue.Text = dsInfo.Tables("RETENTION").Rows(0)("YEARLABEL")
                                    lblRTNVolumeValue.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("VOLUME") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("VOLUME"))
                                    lblRTNCOUser.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("CHECKOUTUSER") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("CHECKOUTUSER"))
                                    lblHoldTypeValue.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("HOLDTYPENAME") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("HOLDTYPENAME"))
                                    lblHoldTypeValue.ToolTip = lblHoldTypeValue.Text
                                    lblHoldReasonValue.Text = IIf(dsInfo.Tables("RETENTION").Rows(0)("HOLDREASON") Is DBNull.Value, "", dsInfo.Tables("RETENTION").Rows(0)("HOLDREASON"))

                                    ' The base-date caption comes from BASEDATELABEL with a colon
                                    ' appended, so its width varies; the value label is moved
                                    ' beside it at the end of this case.
                                    lblBasedate.Text = dsInfo.Tables("RETENTION").Rows(0)("BASEDATELABEL") & ":"


                                    ' Custom fields are prepared read-only in a fixed order: the
                                    ' connection is set, editing is turned off and the dataset is
                                    ' created. Display-only mode follows, then lookup data for the
                                    ' item's ID or the folder id, and finally the display fill
                                    ' with an empty argument.
                                    CustomFieldsMain.CF_Connection(strUserId, connectionString)
                                    CustomFieldsMain.AllowEdit = False
                                    CustomFieldsMain.createDSFl_CF()
                                    CustomFieldsMain.DisplayOnly = True


                                    If strfolder = "" Then


                                        CustomFieldsMain.GetLookupData(CType(gvActiveView.GetFocusedRowCellValue("ID"), String), False, False)
                                    Else

                                        CustomFieldsMain.GetLookupData(strfolder, False, False)
                                    End If


                                    CustomFieldsMain.setFiledetailspCFdata("")
                                    TabInformation_GridSetting(strTab)
                                End If
                            Else
                                lblRecTitle.Text = ""
                                lblRecSeriesDescValue.Text = ""
                                lblBasedateVaule.Text = ""
                                lblDispDateValue.Text = ""
                                lblRTNDurationValue.Text = ""
                                lblRTNVolumeValue.Text = ""
                                lblHoldTypeValue.Text = ""
                                lblHoldReasonValue.Text = ""
                                lblRTNCOUser.Text = ""
                                CustomFieldsMain.ClearCFValues()
                            End If
                        End If
                    Else
                        lblRecTitle.Text = ""
                        lblRecSeriesDescValue.Text = ""
                        lblBasedateVaule.Text = ""
                        lblDispDateValue.Text = ""
                        lblRTNDurationValue.Text = ""
                        lblRTNVolumeValue.Text = ""
                        lblHoldTypeValue.Text = ""
                        lblHoldReasonValue.Text = ""
                        lblRTNCOUser.Text = ""
                        CustomFieldsMain.ClearCFValues()
                    End If
                    ' Runs for every retention outcome except the empty-result return, and also
                    ' when RETENTION is already cached. It places the value label 5 pixels right
                    ' of its caption: a caption at Left 10 with Width 80 puts it at 95.
                    lblBasedateVaule.Left = lblBasedate.Left + lblBasedate.Width + 5

            End Select


        Catch ex As Exception
            ' Any exception is logged with its full text and shown in a message box only when
            ' show_error is set. The tabs are left in whatever state they had reached.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

#End Region

End Class
