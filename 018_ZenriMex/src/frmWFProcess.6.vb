Imports System.IO
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DVCommon

''' <summary>
''' The step window's next action (as a check box for one transition, a list of options for up to
''' four, a drop-down for more), the transition picked, the documents of a comment and the
''' document menu of the run's and the step's documents.
''' </summary>
Partial Public Class frmWFProcess
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>The transition the user picked in the shown next-action control ("" when none).</summary>
    Private ReadOnly Property SelectedTransID As String
        Get
            Select Case _nextactionmode
                Case NextActionMode.Checkbox
                    Return If(chkAction.Checked, Convert.ToString(chkAction.Tag), "")
                Case NextActionMode.RadioOption
                    If rdAction.SelectedIndex < 0 Then Return ""
                    Return Convert.ToString(rdAction.Properties.Items(rdAction.SelectedIndex).Value)
                Case Else
                    Return If(cmbAction.EditValue Is Nothing, "", cmbAction.EditValue.ToString)
            End Select
        End Get
    End Property

    ''' <summary>Whether the picked transition asks for the user's password (set by ShowAttachment).</summary>
    Private ReadOnly Property PasswordRequired As Boolean
        Get
            Return _PasswordRequired
        End Get
    End Property

    ''' <summary>Digital certificates are in use: the company certificate (UR0000) has been made and is valid.</summary>
    Private ReadOnly Property ShowDigitalCertificate As Boolean
        Get
            Return CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CERTIFICATES WHERE USERID='UR0000' AND STATUS=0", False)) > 0
        End Get
    End Property

    ''' <summary>
    ''' Shows the step's transitions (in their order) in the control that fits their number and
    ''' picks the one the window was opened with; a single transition is ticked at once.
    ''' </summary>
    Public Sub PopulateNextAction()
        Try
            wfTrans = objWFSteps.STEPTRANSITIONS
            Dim lstTrans As List(Of MelranexBL.MelranexWorkflow.WFStepTransitions) = wfTrans.OrderBy(Function(o) o.ORDERNO).ToList
            Dim strPreset As String = If(TransID Is Nothing OrElse TransID = "DELEGATE", "", TransID)
            pnlCheckBox.Visible = False
            pnlRadio.Visible = False
            pnlDropDown.Visible = False
            If lstTrans.Count = 1 Then
                _nextactionmode = NextActionMode.Checkbox
                chkAction.Text = lstTrans(0).ACTIONNAME
                chkAction.Tag = lstTrans(0).TRANSID
                chkAction.Checked = True
                pnlCheckBox.Visible = True
                ShowAttachment(lstTrans(0).TRANSID)
            ElseIf lstTrans.Count > 1 AndAlso lstTrans.Count <= 4 Then
                _nextactionmode = NextActionMode.RadioOption
                rdAction.Properties.Items.Clear()
                For Each item As MelranexBL.MelranexWorkflow.WFStepTransitions In lstTrans
                    rdAction.Properties.Items.Add(New RadioGroupItem(item.TRANSID, item.ACTIONNAME))
                Next
                rdAction.SelectedIndex = lstTrans.FindIndex(Function(t) t.TRANSID = strPreset)
                pnlRadio.Visible = True
            ElseIf lstTrans.Count > 4 Then
                _nextactionmode = NextActionMode.DropDown
                Dim dt As New DataTable
                dt.Columns.Add("TRANSID")
                dt.Columns.Add("ACTIONNAME")
                For Each item As MelranexBL.MelranexWorkflow.WFStepTransitions In lstTrans
                    dt.Rows.Add(item.TRANSID, item.ACTIONNAME)
                Next
                cmbAction.Properties.DataSource = dt
                cmbAction.Properties.PopulateColumns()
                cmbAction.Properties.DisplayMember = "ACTIONNAME"
                cmbAction.Properties.ValueMember = "TRANSID"
                cmbAction.Properties.Columns("TRANSID").Visible = False
                cmbAction.Properties.ShowHeader = False
                cmbAction.EditValue = If(strPreset = "", Nothing, strPreset)
                pnlDropDown.Visible = True
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A document typed in from the computer as a next-action attachment is added to the vault,
    ''' beside the run's first document (in the run's folder when the run is on a folder). The new
    ''' file's id is given back ("" when it could not be added).
    ''' </summary>
    Private Function CreateNewAttachmentFile(ByVal strPath As String) As String
        Try
            If String.IsNullOrEmpty(strPath) OrElse Not File.Exists(strPath) Then Return ""
            Dim strFirst As String = objWFInstance.DocIDs.Split(","c)(0).Trim
            Dim strFolder As String = strFirst
            If strFirst.StartsWith("FL") Then
                strFolder = Convert.ToString(objDB.cmdExecuteScalar("SELECT FOLDERID FROM CONTAINER WHERE FILEID=@FID", New ArrayList From {"FID"}, New ArrayList From {strFirst}, True))
            End If
            If strFolder = "" Then Return ""
            Dim data() As Byte = File.ReadAllBytes(strPath)
            Dim strFileID As String = GETMAXNO("CONTAINER", "FL", 10)
            objDB.cmdExecuteNonQuery("INSERT INTO CONTAINER (FILEID, FILENAME, FOLDERID, OWNERID, FILECREATEDDATE, FILEMODIFIEDDATE, FILEACCESSEDDATE, FILESIZE, VERSIONS, DOCUMENT, DOCUMENTTYPE, SECURITYID) " &
                                     "SELECT @FILEID, @FILENAME, FOLDERID, @OWNERID, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, CURRENT_TIMESTAMP, @FILESIZE, 1, @DOCUMENT, 0, SECURITYID FROM FOLDERSTRUCTURE WHERE FOLDERID=@FOLDERID",
                                     New ArrayList From {"FILEID", "FILENAME", "OWNERID", "FILESIZE", "DOCUMENT", "FOLDERID"},
                                     New ArrayList From {strFileID, Path.GetFileName(strPath), strUserId, data.Length, data, strFolder})
            AddEvent(strFileID, AuditEvent.Import, "", AuditAccess.Access)
            Return strFileID
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
            Return ""
        End Try
    End Function

#Region "Documents of a comment"
    ''' <summary>
    ''' A click on a comment's attachment mark lists that comment's documents under the mark
    ''' (double-click one to open it); a click elsewhere hides the list.
    ''' </summary>
    Private Sub gdNotes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles gdNotes.Click
        Try
            Dim hInfo As GridHitInfo = gvNotes.CalcHitInfo(HitPoint)
            If Not hInfo.InRowCell OrElse hInfo.Column Is Nothing OrElse hInfo.Column.FieldName <> "ATTACHDOCSNAME" Then
                lbDocuments.Visible = False
                Exit Sub
            End If
            Dim objIds As Object = gvNotes.GetRowCellValue(hInfo.RowHandle, "ATTACHDOCSID")
            If objIds Is Nothing OrElse IsDBNull(objIds) Then
                lbDocuments.Visible = False
                Exit Sub
            End If
            documents.Clear()
            lbDocuments.Items.Clear()
            For Each strId As String In objIds.ToString.Split(","c)
                If strId.Trim = "" OrElse Not IsFileFolderExist(strId.Trim) Then Continue For
                Dim arrPath() As String = GetPath(strId.Trim, "N").Split(">"c)
                If arrPath.Length < 2 Then Continue For
                Dim strName As String = Path.GetFileName(arrPath(1))
                documents.Add(arrPath(0))
                lbDocuments.Items.Add(New ImageListBoxItem(strName, GetIconIDX(If(strId.Trim.StartsWith("FL"), Path.GetExtension(strName), ""))))
            Next
            If documents.Count = 0 Then
                lbDocuments.Visible = False
                Exit Sub
            End If
            lbDocuments.Location = cellLocation
            lbDocuments.BringToFront()
            lbDocuments.Visible = True
            lbDocuments.Focus()
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub gdNotes_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdNotes.MouseDown
        HitPoint = e.Location
    End Sub

    ''' <summary>The right button keeps the list shut (the grid has no menu of its own).</summary>
    Private Sub gdNotes_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gdNotes.MouseUp
        If e.Button = MouseButtons.Right Then lbDocuments.Visible = False
    End Sub

    Private Sub gdNotes_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles gdNotes.LostFocus
        If Not lbDocuments.Focused Then lbDocuments.Visible = False
    End Sub

    Private Sub gvNotes_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvNotes.FocusedRowChanged
        lbDocuments.Visible = False
    End Sub

    Private Sub lbDocuments_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lbDocuments.Leave
        lbDocuments.Visible = False
    End Sub
#End Region

#Region "Document menu"
    ''' <summary>Which list's menu was opened last (the menu items work on its focused document).</summary>
    Private blnMenuOnRefDocs As Boolean

    Private Function MenuItemId() As String
        Dim item As dvAttachment.dvAttachment.FocusArg = If(blnMenuOnRefDocs, dvAttachRefDoc.GetFocusedItem, dvAttachDocs.GetFocusedItem)
        Return If(item Is Nothing, "", item.AttachmentID)
    End Function

    Private Function MenuItemName() As String
        Dim item As dvAttachment.dvAttachment.FocusArg = If(blnMenuOnRefDocs, dvAttachRefDoc.GetFocusedItem, dvAttachDocs.GetFocusedItem)
        Return If(item Is Nothing, "", Path.GetFileName(item.AttachmentName))
    End Function

    ''' <summary>The document as the check-out class takes it: ID, NAME, LINKTO, PATH (its id path).</summary>
    Private Function MenuItemRow() As DataRow
        Dim strId As String = MenuItemId()
        Dim arrPath() As String = GetPath(strId, "N").Split(">"c)
        Dim dt As New DataTable
        For Each strCol As String In New String() {"ID", "NAME", "LINKTO", "PATH"}
            dt.Columns.Add(strCol)
        Next
        Return dt.Rows.Add(strId, If(arrPath.Length > 1, Path.GetFileName(arrPath(1)), MenuItemName()), DBNull.Value, arrPath(0))
    End Function

    ''' <summary>
    ''' The run's documents offer the document commands (check out/in, undo, properties, sign, edit,
    ''' refresh); the step's reference documents only view, open with and open location.
    ''' </summary>
    Private Sub dvAttachDocs_ShowItemContext(ByVal e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachDocs.ShowItemContext
        ShowDocumentMenu(False, e)
    End Sub

    Private Sub dvAttachRefDoc_ShowItemContext(ByVal e As dvAttachment.dvAttachment.FocusArg) Handles dvAttachRefDoc.ShowItemContext
        ShowDocumentMenu(True, e)
    End Sub

    Private Sub ShowDocumentMenu(ByVal blnRefDocs As Boolean, ByVal e As dvAttachment.dvAttachment.FocusArg)
        Try
            blnMenuOnRefDocs = blnRefDocs
            Dim blnFile As Boolean = e.AttachmentID.StartsWith("FL")
            Dim vDoc As BarItemVisibility = If(Not blnMenuOnRefDocs AndAlso blnFile, BarItemVisibility.Always, BarItemVisibility.Never)
            miCheckOut.Visibility = vDoc
            miCheckIN.Visibility = vDoc
            miUndoCheckOut.Visibility = vDoc
            miEditInMelranex.Visibility = vDoc
            miSignDoc.Visibility = If(vDoc = BarItemVisibility.Always AndAlso e.AttachmentName.ToUpper(Cl_En).EndsWith(".PDF"), BarItemVisibility.Always, BarItemVisibility.Never)
            miProperty.Visibility = If(blnMenuOnRefDocs, BarItemVisibility.Never, BarItemVisibility.Always)
            miRefresh.Visibility = If(blnMenuOnRefDocs, BarItemVisibility.Never, BarItemVisibility.Always)
            If blnFile Then
                Dim blnOut As Boolean = IsCheckOut(e.AttachmentID)
                miCheckOut.Enabled = Not blnOut
                miCheckIN.Enabled = blnOut AndAlso IsCheckoutByMe(e.AttachmentID)
                miUndoCheckOut.Enabled = miCheckIN.Enabled
                miEditInMelranex.Enabled = Not blnOut OrElse miCheckIN.Enabled
            End If
            popupDoc.ShowPopup(MousePosition)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub dvAttachDocs_DoubleClickItem(ByVal e As EventArgs) Handles dvAttachDocs.DoubleClickItem
        blnMenuOnRefDocs = False
        miView_ItemClick(Nothing, Nothing)
    End Sub

    Private Sub dvAttachRefDoc_DoubleClickItem(ByVal e As EventArgs) Handles dvAttachRefDoc.DoubleClickItem
        blnMenuOnRefDocs = True
        miView_ItemClick(Nothing, Nothing)
    End Sub

    Private Sub miView_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miView.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If strId = "" Then Exit Sub
            WaitCursor()
            If strId.StartsWith("FL") Then
                FileOpenCommon(strId, MenuItemName(), False, True)
            ElseIf OpenLocation(strId) Then
                Me.DialogResult = DialogResult.Cancel
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub miOpenwith_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miOpenwith.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If Not strId.StartsWith("FL") Then Exit Sub
            WaitCursor()
            FileOpenCommon(strId, MenuItemName(), True, False)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        Finally
            DefaultCursorSB()
        End Try
    End Sub

    Private Sub popupOpenLoc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles popupOpenLoc.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If strId <> "" AndAlso OpenLocation(strId) Then Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miCheckOut_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckOut.ItemClick
        Try
            If Not MenuItemId().StartsWith("FL") Then Exit Sub
            If IsCheckOut(MenuItemId()) Then
                XtraMessageBox.Show(Me, Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim objCheck As New CLSCHECKINCHECKOUT(False, "", "")
            objCheck.SETCHECKOUTPARAMETER(False, False, False)
            blnGlbCheckRights = True
            If objCheck.CHECKOUT(MenuItemRow()) AndAlso blnGlbCheckRights Then objMain.mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miCheckIN_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miCheckIN.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If Not strId.StartsWith("FL") OrElse Not IsCheckoutByMe(strId) Then Exit Sub
            Using frm As New frmCheckin_new(strId, frmCheckin_new.OpenMode.Append)
                frm.blnaddinCheckin = "1"
                If frm.ShowDialog(Me) = DialogResult.OK Then objMain.mnuRefresh_ItemClick(Nothing, Nothing)
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miUndoCheckOut_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miUndoCheckOut.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If Not strId.StartsWith("FL") OrElse Not IsCheckoutByMe(strId) Then Exit Sub
            If XtraMessageBox.Show(Me, Message("A313"), strDVTitleClient, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
            If New CLSCHECKINCHECKOUT(False, "", "").UNDOCHECKOUT(MenuItemRow()) Then objMain.mnuRefresh_ItemClick(Nothing, Nothing)
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miProperty_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miProperty.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If strId = "" Then Exit Sub
            Using frm As New frmEditProfile(strId)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>The run's PDF is signed (its local copy, saved back as a new version by the sign window).</summary>
    Private Sub miSignDoc_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miSignDoc.ItemClick
        Try
            Dim strId As String = MenuItemId()
            If Not strId.StartsWith("FL") OrElse Not MenuItemName().ToUpper(Cl_En).EndsWith(".PDF") Then Exit Sub
            If IsCheckOut(strId) AndAlso Not IsCheckoutByMe(strId) Then
                XtraMessageBox.Show(Me, Message("A137"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim strDir As String = Path.Combine(strDownloadPath, "Sign", Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(strDir)
            Dim strLocal As String = Path.Combine(strDir, MenuItemName())
            If Not DownloadFile(strLocal, strId, False, False, Nothing, True, False) Then Exit Sub
            Using frm As New frmSignDocument(strLocal, "0", strId)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    Private Sub miEditInMelranex_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miEditInMelranex.ItemClick
        Try
            Dim dr As DataRow = MenuItemRow()
            If Not CStr(dr("ID")).StartsWith("FL") Then Exit Sub
            Dim dt As DataTable = objDB.cmdDataTable("SELECT SECURITYID, OWNERID FROM CONTAINER WHERE FILEID=@FID", New ArrayList From {"FID"}, New ArrayList From {dr("ID")})
            If dt.Rows.Count = 0 Then Exit Sub
            clsFile.EditInMelranex(CStr(dr("ID")), CStr(dr("NAME")), Convert.ToString(dt.Rows(0)("SECURITYID")), Convert.ToString(dt.Rows(0)("OWNERID")), Path.GetDirectoryName(CStr(dr("PATH"))))
        Catch ex As Exception
            WriteLogError(LogLocation.Client, ex)
        End Try
    End Sub

    ''' <summary>The step is read again (documents, participants, comments, actions).</summary>
    Private Sub miRefresh_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles miRefresh.ItemClick
        FormLoad()
    End Sub
#End Region

End Class
