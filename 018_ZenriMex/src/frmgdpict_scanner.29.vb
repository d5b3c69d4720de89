' Supports a scanning form: editing scan settings, switching scan option controls on and off,
' rolling back recorded changes, and moving between documents. Undo entries live in dtChanges, and
' the dropdown, grid lookup and grid all read them through one shared DataView. Each picker stores
' the chosen PKID in ilkpUnDo and calls Undo_LKP. Undo_LKP marks rows as undone, reloads either a
' page's image file or a saved dataset snapshot, then refreshes the import buttons. Most methods
' catch every exception, pass it to WriteLog, and show it in a message box when show_error is set.
Imports System.ComponentModel
Imports GdPicture
Imports GdPicture.AnnotationXMLParams
Imports DevExpress.XtraGrid
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList.Nodes
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils
Imports GdPicture.WIA
Imports GdPicture.ActiveX
Imports System.Xml

Partial Public Class frmgdpict_scanner
  Inherits DevExpress.XtraEditors.XtraForm

  ''' <summary>
  ''' BestFitVisibleOnly limits the width measurement to nodes currently visible, so the first
  ''' column fits what the expand has just revealed.
  ''' </summary>
  Private Sub trvBatLocation_AfterExpand(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs)
    Try
      trvBatLocation.BestFitVisibleOnly = True
      trvBatLocation.Columns(0).BestFit()
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' One handler serves the toolbar button and both hyperlinks. Only the batch hyperlink reads the
  ''' batch lookup; every other sender, including the toolbar, edits the simple lookup's setting.
  ''' </summary>
  Private Sub hypAddEditScanSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbtnScanSettings.ItemClick, hypsimAddEditScanSetting.Click, hypAddEditScanSetting.Click
    Try
      Dim SCANID As String

      If sender Is hypAddEditScanSetting Then
        SCANID = lkpBatScanSettings.EditValue
      Else
        SCANID = lkpSimScanSettings.EditValue
      End If

      ' This row is found before the dialog runs, so the lookup can be put back to it if the
      ' dialog reports scanid "-1".
      Dim r As DataRow = dsScan_Setting.Tables(0).Rows.Find(SCANID)
      objNewScanSettings = New frmScanSettings(SCANID, dsScan_Setting.Tables(0), dtADR)
      ' The dialog result is ignored, so the steps below run whether the dialog was confirmed or
      ' cancelled.
      If objNewScanSettings.ShowDialog() = DialogResult.OK Then
      End If
      ' Commits any rows the dialog added or changed in the shared settings table, so later Find
      ' calls see them as unchanged rows.
      dsScan_Setting.Tables(0).AcceptChanges()
      ' A scanid of "-1" only restores the originating lookup from the row captured earlier. Exit
      ' Try still runs Finally, so the dialog is disposed on this path too.
      If objNewScanSettings.scanid = "-1" Then
        If Not r Is Nothing Then
          If sender Is hypAddEditScanSetting Then
            lkpBatScanSettings.EditValue = r(0)
          ElseIf sender Is hypsimAddEditScanSetting Then
            lkpSimScanSettings.EditValue = r(0)
          End If
        End If
        Exit Try
      End If
      ' A Nothing scanid keeps the id that was passed to the dialog.
      If (Not objNewScanSettings.scanid Is Nothing) Then
        SCANID = objNewScanSettings.scanid
      End If
      lkpBatScanSettings.EditValue = SCANID
      lkpSimScanSettings.EditValue = SCANID

      ' Settings are applied to the side that opened the dialog, and to the other side only when
      ' both lookups hold the same id. A sender that is neither hyperlink reaches neither branch,
      ' so only the lookups change.
      Dim r1 As DataRow = dsScan_Setting.Tables(0).Rows.Find(SCANID)
      If Not r1 Is Nothing Then
        If sender Is hypAddEditScanSetting Then
          SetScannerSettings("Batch", r1)
          If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then SetScannerSettings("Simple", r1)
        ElseIf sender Is hypsimAddEditScanSetting Then
          SetScannerSettings("Simple", r1)
          If lkpSimScanSettings.EditValue = lkpBatScanSettings.EditValue Then SetScannerSettings("Batch", r1)
        End If
      End If
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    Finally
      ' Finally disposes the dialog on every exit path, including the early Exit Try.
      objNewScanSettings.Dispose()
    End Try
  End Sub

  ''' <summary>
  ''' Index 0 enables only the threshold spinner. Any other index disables it and enables brightness
  ''' and contrast instead.
  ''' </summary>
  Private Sub cmbBatscanmode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Dim scanmode As DevExpress.XtraEditors.ComboBoxEdit = CType(sender, DevExpress.XtraEditors.ComboBoxEdit)
      If scanmode.SelectedIndex = 0 Then
        spnThres.Enabled = True
        spnBrig.Enabled = False
        spnContrast.Enabled = False
      Else
        spnThres.Enabled = False
        spnBrig.Enabled = True
        spnContrast.Enabled = True
      End If
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Shared by both checkboxes. Checking one disables that side's paper size, scan mode and quality
  ''' combos; unchecking re-enables them.
  ''' </summary>
  Private Sub chkBatUI_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
    Try
      If sender Is chkBatUI Then 'For Batch scan
        If chkBatUI.Checked = True Then
          cmbBatPaperSize.Enabled = False
          cmbBatscanmode.Enabled = False
          cmbBatQuality.Enabled = False
        Else
          cmbBatPaperSize.Enabled = True
          cmbBatscanmode.Enabled = True
          cmbBatQuality.Enabled = True
        End If
      ElseIf sender Is chkScanUI Then ' for Simple image button scanning
        If chkScanUI.Checked = True Then
          cmbPaperSize.Enabled = False
          cmbScanMode.Enabled = False
          cmbQuality.Enabled = False
        Else
          cmbPaperSize.Enabled = True
          cmbScanMode.Enabled = True
          cmbQuality.Enabled = True
        End If
      End If
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' With i = 0 the method can only disable buttons, and only when CHILD is empty. Any other i can
  ''' only enable them, and only when CHILD has rows. Example: i = 1 with an empty CHILD changes
  ''' nothing. rdgScanner index 0 selects the simple import button; any other index selects the
  ''' three batch buttons.
  ''' </summary>
  Private Sub enable_Disable_Import(ByVal i As Integer)
    Try
      ' AcceptChanges removes rows marked Deleted, which Rows.Count would otherwise still include.
      dsscan.Tables("CHILD").AcceptChanges()
      If i = 0 Then
        If dsscan.Tables("CHILD").Rows.Count = 0 Then

          If rdgScanner.SelectedIndex = 0 Then
            btnSimImport.Enabled = False
          Else
            btnBatImport.Enabled = False
            btnBatImportSel.Enabled = False
            btnFileDocs.Enabled = False
          End If
        End If
      ElseIf dsscan.Tables("CHILD").Rows.Count > 0 Then
        If rdgScanner.SelectedIndex = 0 Then
          btnSimImport.Enabled = True
        Else
          btnBatImport.Enabled = True
          btnBatImportSel.Enabled = True
          btnFileDocs.Enabled = True
        End If
      End If
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' The editor is reset to -1 afterwards, so choosing the same entry again raises this event
  ''' again.
  ''' </summary>
  Private Sub repLkupUndo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles repLkupUndo.EditValueChanged
    Try
      Dim mylookupedit As DevExpress.XtraEditors.LookUpEdit = CType(sender, DevExpress.XtraEditors.LookUpEdit)
      ilkpUnDo = mylookupedit.EditValue
      If ilkpUnDo <> -1 Then
        Undo_LKP()
      End If

      mylookupedit.EditValue = -1
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Rolls back every active entry whose PKID is at least ilkpUnDo, walking dtChanges from the
  ''' newest row. The walk stops at the first row with a lower PKID. Example: with PKIDs 1 to 5 and
  ''' a target of 3, rows 5, 4 and 3 are handled, and the loop exits at 2. Column 4 is 0 for active
  ''' rows and 1 for undone ones. Column 2 picks the restore kind, column 5 holds the file and
  ''' column 6 the page id.
  ''' </summary>
  Private Sub Undo_LKP()
    Dim iRow As DataRow
    Dim i As Integer
    Dim j As Integer
    Dim ubd_i As Integer
    Dim strnt As String
    Dim dr As DataRow
    Dim ubd_lkp As Integer
    Dim dr1 As DataRow
    Dim strrxml As String
    Try
      blnundoaction = True
      Dim iFrom As Integer = dtChanges.Rows.Count - 1
      For i = iFrom To 0 Step -1
        iRow = dtChanges.Rows(i)
        If iRow("PKID") >= ilkpUnDo Then
          ' Rows already undone are skipped without ending the walk.
          If iRow.Item(4) = 0 Then
            If iRow.Item(2) = 1 Then
              ubd_i = i
              ' iundocntr is decremented only for entries of kind 1.
              iundocntr = iundocntr - 1
              iRow.Item(4) = 1
              ubd_lkp = iRow.Item("PKID")
              If Not (iRow("PKID") Is System.DBNull.Value) Then iCurrtentPageID = iRow.Item(6)
              strCurrentfilename = iRow.Item(5).ToString
              dtChanges.AcceptChanges()
              ' Non-delete actions point the page's CHILD row back at its stored file and
              ' redisplay it. The previous GdPicture image is released first, and the viewer is
              ' updated only when loading returned a non-zero id.
              If Not iRow("ACTIONID") = ActionId.DeletePage Then
                dr1 = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
                dr1("FILENAME") = strCurrentfilename

                If Not Main_image_id = 0 Then
                  oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                If Not strCurrentfilename = "" Then
                  Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                  If Not Main_image_id = 0 Then
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                  End If
                End If
                dsscan.Tables("CHILD").AcceptChanges()
                dvScan.SetPageFocus(dr1("DOCID"), dr1("PAGEID"))
              Else
                ' A deleted page can only return by reloading an earlier snapshot. The search
                ' takes the DSNAME of the nearest earlier active row with a different PKID,
                ' marking same-PKID rows undone along the way. When nothing is found, or this is
                ' row 0, the base Scannerxml_0.xml is used and Undo is disabled. Example: row 0
                ' (PKID 1, a.xml), rows 1 and 2 (PKID 2); undoing row 2 marks row 1 undone and
                ' loads a.xml.
                If i = 0 Then
                  strrxml = "Scannerxml_0.xml"
                  tbtnUndo.Enabled = False
                Else

                  strrxml = ""
                  For j = i - 1 To 0 Step -1
                    If dtChanges.Rows(j).Item(4) = 0 Then
                      If dtChanges.Rows(j).Item("PKID") = ubd_lkp Then
                        dtChanges.Rows(j).Item(4) = 1
                        If j = 0 Then
                          strrxml = "Scannerxml_0.xml"
                        End If
                      Else
                        strrxml = dtChanges.Rows(j).Item("DSNAME")

                        Exit For
                      End If
                    End If
                  Next


                  If strrxml = "" Then
                    strrxml = "Scannerxml_0.xml"
                    tbtnUndo.Enabled = False
                  End If
                End If
                dtChanges.AcceptChanges()
                ' Thumbnails are released before the dataset is replaced. The page row is then
                ' looked up again in the reloaded CHILD table.
                dvScan.ReleaseThumnailMemory()
                deserialisedataset(strrxml)
                dr = dsscan.Tables("CHILD").Rows.Find(iCurrtentPageID)
                dr("FILENAME") = strCurrentfilename
                If Not Main_image_id = 0 Then
                  oGdPictureImaging.ReleaseGdPictureImage(Main_image_id)
                End If
                If Not strCurrentfilename = "" Then
                  Main_image_id = oGdPictureImaging.CreateGdPictureImageFromFile(strCurrentfilename)
                  If Not Main_image_id = 0 Then
                    GdViewer1.DisplayFromGdPictureImage(Main_image_id)
                  End If
                End If
                dsscan.Tables("CHILD").AcceptChanges()
                dvScan.SetPageFocus(dr("DOCID"), dr("PAGEID"))
              End If
              tbtnPageView.Checked = True
              tbtnThumbnail.Checked = False


            ElseIf iRow.Item(2) = 0 Then
              tbtnPageView.Checked = False
              ubd_i = i
              tbtnThumbnail.Checked = True
              iRow.Item(4) = 1
              ubd_lkp = iRow.Item("PKID")
              If Not (iRow("PKID") Is System.DBNull.Value) Then iCurrtentPageID = iRow.Item(6)
              strCurrentfilename = iRow.Item(5).ToString
              If i = 0 Then
                strnt = "Scannerxml_0.xml"
                tbtnUndo.Enabled = False
              Else

                For k As Integer = i - 1 To 0 Step -1
                  If dtChanges.Rows(k).Item(4) = 0 Then
                    If dtChanges.Rows(k).Item("PKID") = ubd_lkp Then
                      dtChanges.Rows(k).Item(4) = 1
                      If k = 0 Then
                        strnt = "Scannerxml_0.xml"
                      End If
                    Else
                      strnt = dtChanges.Rows(k).Item("DSNAME")

                      Exit For
                    End If
                  End If
                Next


                If strnt = "" Then
                  strnt = "Scannerxml_0.xml"
                  tbtnUndo.Enabled = False
                End If
              End If
              dtChanges.AcceptChanges()
              ' The snapshot is loaded only for the row whose PKID equals the target, so in a
              ' multi-entry undo the oldest entry decides the final state.
              If iRow("PKID") = ilkpUnDo Then
                dvScan.ReleaseThumnailMemory()
                deserialisedataset(strnt)
              End If
            End If
          End If
        Else
          Exit For
        End If
      Next
      ' ubd_i is still 0 when no row was handled or when the last handled row was row 0; either
      ' way nothing is left to undo.
      If ubd_i = 0 Then tbtnUndo.Enabled = False
      ' Passing 1 can only enable the import buttons, and does so if the restored CHILD table has
      ' rows.
      enable_Disable_Import(1)
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' The dropdown, grid lookup and grid are all bound to dtChanges.DefaultView. Its filter and sort
  ''' therefore apply to all three: only active entries are shown, newest first, displaying ACTION
  ''' NAME with PKID as the value.
  ''' </summary>
  Private Sub Update_Dataview_LkpUNDO()
    Dim LkpCols As DevExpress.XtraEditors.Controls.LookUpColumnInfoCollection
    Dim lkpFName As DevExpress.XtraEditors.Controls.LookUpColumnInfo
    Try

      chng_dataview = dtChanges.DefaultView
      chng_dataview.RowFilter = "UndoFlag='0'"
      chng_dataview.Sort = "PKID DESC"
      repLkupUndo.DataSource = chng_dataview
      repLkupUndo.Properties.DisplayMember = "ACTION NAME"
      repLkupUndo.Properties.ValueMember = "PKID"
      LkpCols = repLkupUndo.Properties.Columns
      lkpFName = New LookUpColumnInfo("ACTION NAME", 0)
      LkpCols.Add(lkpFName)
      RepoGridLookUp_Undo.DataSource = chng_dataview
      gdUndo.DataSource = chng_dataview
      Dim dcCol As DataColumn
      For Each dcCol In chng_dataview.Table.Columns
        ' Expects gvUndo to already hold a column for every table column, and hides all of them
        ' except ACTION NAME.
        If dcCol.ColumnName <> "ACTION NAME" Then gvUndo.Columns(dcCol.ColumnName).Visible = False
      Next
      repLkupUndo.Properties.SortColumnIndex = 0
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' Text that matches no entry is discarded by resetting the editor to -1.
  ''' </summary>
  Private Sub repLkupUndo_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles repLkupUndo.ProcessNewValue
    Try
      Dim mylookupedit As DevExpress.XtraEditors.LookUpEdit = CType(sender, DevExpress.XtraEditors.LookUpEdit)
      mylookupedit.EditValue = -1
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' Selects everything from the top row to the focused row. Because the list is sorted newest
  ''' first, the highlight covers every entry an undo to that row would roll back.
  ''' </summary>
  Private Sub RepositoryItemGridLookUpEdit1View_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles RepositoryItemGridLookUpEdit1View.FocusedRowChanged
    Dim luView As GridView = CType(sender, GridView)
    Try
      luView.ClearSelection()
      luView.SelectRows(0, e.FocusedRowHandle)
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  Private Sub RepoGridLookUp_Undo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepoGridLookUp_Undo.EditValueChanged
    Try
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' A click records the focused PKID, or -1 for a non-data row. It then sends F4, the DevExpress
  ''' popup key, so the popup closes and QueryCloseUp performs the undo.
  ''' </summary>
  Private Sub RepositoryItemGridLookUpEdit1View_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RepositoryItemGridLookUpEdit1View.MouseUp
    Dim luView As GridView = CType(sender, GridView)
    Try
      luView.ClearSelection()
      luView.SelectRows(0, luView.FocusedRowHandle)
      If luView.FocusedRowHandle >= 0 Then
        ilkpUnDo = luView.GetRowCellValue(luView.FocusedRowHandle, "PKID")
      Else
        ilkpUnDo = -1
      End If
      System.Windows.Forms.SendKeys.Send("{F4}")
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' ilkpUnDo is cleared afterwards, so a later close without a click undoes nothing.
  ''' </summary>
  Private Sub RepoGridLookUp_Undo_QueryCloseUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles RepoGridLookUp_Undo.QueryCloseUp
    Try
      If ilkpUnDo <> -1 Then
        Undo_LKP()
      End If
      ilkpUnDo = -1
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' In the grid, clicking a data row performs the undo at once, without a close step.
  ''' </summary>
  Private Sub gvUndo_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gvUndo.MouseUp

    Try
      If gvUndo.FocusedRowHandle >= 0 Then
        ilkpUnDo = gvUndo.GetRowCellValue(gvUndo.FocusedRowHandle, "PKID")
        If ilkpUnDo <> -1 Then
          Undo_LKP()
        End If
      End If

    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' Hovering shows the same newest-to-row range that the dropdown highlights.
  ''' </summary>
  Private Sub gvUndo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvUndo.MouseMove
    Try
      Dim hi As GridHitInfo = gvUndo.CalcHitInfo(e.X, e.Y)
      If hi.InRow Then
        gvUndo.ClearSelection()
        gvUndo.SelectRows(0, hi.RowHandle)
      End If
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' Returns the 1-based position of the MASTER row with this DOCID. Example: for DOCIDs 7, 9 and
  ''' 12, DOCID 9 gives 2. A missing DOCID leaves i at the row count, so the result is count + 1 (1
  ''' for an empty table). An exception returns 0.
  ''' </summary>
  Private Function CurrentDocIndx(ByVal idocid As Integer) As Integer
    Dim i As Integer = 0
    Dim iIndx As Integer
    Try
      Dim iFrom As Integer = 0
      Dim ITo As Integer = dsscan.Tables("MASTER").Rows.Count - 1
      For i = iFrom To ITo
        If dsscan.Tables("MASTER").Rows(i).Item("DOCID") = idocid Then Exit For
      Next
      iIndx = i + 1
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
    Return iIndx
  End Function

  ''' <summary>
  ''' More than one selected document gives the first resource text at width 120 and x 151;
  ''' otherwise the second text is used at width 91 and x 171.
  ''' </summary>
  Private Sub dvScan_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dvScan.MouseUp
    Try
      If dvScan.GetSelectedDocInfo.Count > 1 Then
        btnApplyToAll.Text = My.Resources.Scanner_btnApplyToAll_Text
        btnApplyToAll.Width = 120
        btnApplyToAll.Location = New Point(151, btnApplyToAll.Location.Y)
      Else
        btnApplyToAll.Text = My.Resources.Scanner_btnApplyToAll_Text1
        btnApplyToAll.Width = 91
        btnApplyToAll.Location = New Point(171, btnApplyToAll.Location.Y)
      End If

    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try

  End Sub
  Private Sub tbtnNextDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnNextDoc.ItemClick
    Try
      NextDoc(True)
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub

  Private Sub tbtnPrevDoc_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnPrevDoc.ItemClick
    Try
      PrevDoc(True)
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' blnupdatingTracker is True only while the six trackbars are being reset to 0.
  ''' </summary>
  Private Sub ResetTrackers()
    Try
      blnupdatingTracker = True

      ttBarContrast.EditValue = 0
      ttbarGamma.EditValue = 0
      ttbarbrightness.EditValue = 0
      ttbargreen.EditValue = 0
      ttbarRed.EditValue = 0
      ttbarblue.EditValue = 0

      blnupdatingTracker = False
    Catch ex As Exception
      WriteLog(ex.ToString)
      If show_error Then MessageBox.Show(ex.ToString)
    End Try
  End Sub
End Class
