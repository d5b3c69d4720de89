Imports System.Threading
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Layout
Imports ZenriMex.MainModule

''' <summary>Updates the size labels from the values the size thread gathered.</summary>
Public Delegate Sub Display_Size()

Partial Public Class frmEditCabinetFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ' The properties dialog of a cabinet, folder or file (the focused row of the main grid or tree):
    ' General (name, description, location, size, dates, owner, icon, section, document id, OCR),
    ' the profiles offered in a folder, its own index values, security, audit settings, the columns
    ' shown, the e-mail alert, the sections of a cabinet and its workflow. OK and Apply save what
    ' changed (frmEditCabinetFolder.8).

    Private blnLoading As Boolean
    Private blnCabinet As Boolean
    Private strParentID As String = ""
    Private strSecurityID As String = ""
    Private strAuditID As String = ""
    Private strOwnerID As String = ""
    Private strProfileTemplate As String = ""

#Region "Load"
    Private Sub frmEditCabinetFolder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        blnLoading = True
        Try
            LoadApplicationIcon(Me)
            pnlIcon.Visible = False
            blnfolder = Not strFileFolderID.StartsWith("FL", StringComparison.OrdinalIgnoreCase)
            FillGeneral()
            tabpagProf.PageVisible = blnfolder
            tabColumnChoser.PageVisible = blnfolder
            tabEmailAlert.PageVisible = blnfolder
            tabSection.PageVisible = blnCabinet
            tpWorkflow.PageVisible = blnfolder AndAlso ShowWorkFlow
            pnlTemplate.Visible = blnCabinet
            grpDociD.Visible = blnCabinet
            grpSectionAssign.Visible = Not blnCabinet
            hlFolderUsage.Visible = blnfolder
            chkDisplayProf.Visible = blnCabinet
            For Each ctl As Control In {CType(lblOCRStatus, Control), lblOCRStatusVal, chkReOCR, lblDigitalSign, lblDigitalSignStatus}
                ctl.Visible = Not blnfolder
            Next
            cmdNewProfile.Visible = False
            ' Cabinets have no parent to take settings from.
            For Each rdo As RadioGroup In {rdoProfileOption, rdoSecurityOption, rdoAuditOption}
                rdo.Properties.Items(0).Enabled = Not blnCabinet
            Next
            ProfileProperties1.GetLookupData(strFileFolderID, True, False)
            If blnfolder Then
                LoadProfiles()
                LoadColumns()
                LoadAlert()
                If blnCabinet Then LoadSections()
                If ShowWorkFlow Then LoadWorkflow()
            End If
            LoadSecurity()
            LoadAudit()
            ApplyRights()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        Finally
            blnLoading = False
            CmdApply.Enabled = False
        End Try
    End Sub

    ''' <summary>What the user may change here follows his rights on the item.</summary>
    Private Sub ApplyRights()
        Dim blnWrite As Boolean = FileFolderRight(strFileFolderID, MainModule.RIGHT.OVERWRITEANDDELETE)
        txtName.Properties.ReadOnly = Not blnWrite OrElse txtName.Properties.ReadOnly
        txtDescr.Properties.ReadOnly = Not blnWrite
        Dim blnSecurity As Boolean = FileFolderRight(strFileFolderID, MainModule.RIGHT.CHANGESECURITY)
        For Each ctl As Control In {CType(gdRight, Control), cmdAdd, cmdEdit, cmdRemove, rdoSecurityOption, lkupSecurityTemplate, chkSubsettingSecurity}
            ctl.Enabled = blnSecurity
        Next
        HypChangeOwner.Enabled = FileFolderRight(strFileFolderID, MainModule.RIGHT.CHANGEOWNER)
        HypChangeOwnership.Enabled = HypChangeOwner.Enabled
        tabpagProf.PageEnabled = FileFolderRight(strFileFolderID, MainModule.RIGHT.SETAVAILABLEPROFILE)
        tabpageAud.PageEnabled = Applicationright(APPRIGHT.SETAUDITSETTINGS)
        tabSection.PageEnabled = Applicationright(APPRIGHT.CREATESECTIONS)
    End Sub

    ''' <summary>The General page from the item's row in FOLDERSTRUCTURE or CONTAINER.</summary>
    Private Sub FillGeneral()
        Dim dt As DataTable
        If blnfolder Then
            dt = objDB.cmdDataTable("SELECT FOLDERNAME AS NAME, FOLDERDESC AS DESCR, FOLDERHEADER AS HEADER, OWNERID, FOLDERCREATEDATE AS CREATED, " &
                "FOLDERMODIFIEDDATE AS MODIFIED, FOLDERACCESSEDDATE AS ACCESSED, CHECKOUTBY, SECURITYID, AUDITID, PROFILEID, SECTIONID, ICONID FROM FOLDERSTRUCTURE WHERE FOLDERID = @ID",
                New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
        Else
            dt = objDB.cmdDataTable("SELECT FILENAME AS NAME, FILEDESC AS DESCR, FOLDERID AS HEADER, OWNERID, FILECREATEDDATE AS CREATED, " &
                "FILEMODIFIEDDATE AS MODIFIED, FILEACCESSEDDATE AS ACCESSED, CHECKOUTBY, SECURITYID, AUDITID, VERSIONNOTE, VERSIONS, FILESIZE, " &
                "SECTIONID, OCR_FLAG, LINKTO FROM CONTAINER WHERE FILEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
        End If
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        txtName.Text = dr("NAME").ToString
        strOldObjectName = txtName.Text
        txtDescr.Text = dr("DESCR").ToString
        strParentID = dr("HEADER").ToString.Trim
        blnCabinet = blnfolder AndAlso strParentID = ""
        strOwnerID = dr("OWNERID").ToString.Trim
        strOwnID = strOwnerID
        strSecurityID = dr("SECURITYID").ToString.Trim
        strAuditID = dr("AUDITID").ToString.Trim
        txtUnqID.Text = strFileFolderID
        Dim strPath() As String = If(GetPath(strFileFolderID, "N"), "").Split(">"c)
        lblLoc.Text = openVaultMainNodeName & If(strPath.Length > 1 AndAlso strPath(1).Contains("\"), "\" & strPath(1).Substring(0, strPath(1).LastIndexOf("\"c)), "")
        lblLoc.Properties.ReadOnly = True
        lblCrt.Text = dr("CREATED").ToString
        lblModify.Text = dr("MODIFIED").ToString
        lblAccess.Text = dr("ACCESSED").ToString
        lblCkOut.Text = UserName(dr("CHECKOUTBY").ToString)
        lblOwnerName.Text = UserName(strOwnerID)
        If blnfolder Then
            lblFile.Text = If(blnCabinet, "Cabinet", "Folder")
            lblbyte.Text = ""
            lblFileFol.Text = ""
            lblVersion.Visible = False
            txtVer.Visible = False
            hkLinkTo.Visible = False
            strProfileTemplate = dr("PROFILEID").ToString.Trim
            If Not IsDBNull(dr("ICONID")) Then ShowIcon(PictIcon, CInt(dr("ICONID")))
            If blnCabinet Then
                Dim strDoc As Object = objDB.cmdExecuteScalar("SELECT DOCID FROM FOLDERDOCID WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, True)
                txtDocid.Text = If(strDoc, "").ToString
                STRDOCID = txtDocid.Text
                Dim dtR As DataTable = objDB.cmdDataTable("SELECT TEMPLATEID, ICONID FROM CABINETRESTRICTION WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID})
                FillFolderTemplates()
                If dtR.Rows.Count > 0 Then
                    lkupFolderTemplate.EditValue = dtR.Rows(0)("TEMPLATEID").ToString.Trim
                    If Not IsDBNull(dtR.Rows(0)("ICONID")) Then ShowIcon(PictIconFolder, CInt(dtR.Rows(0)("ICONID")))
                End If
            End If
            If IsCheckOut(strFileFolderID) Then txtName.Properties.ReadOnly = True
        Else
            lblFile.Text = IO.Path.GetExtension(txtName.Text).TrimStart("."c).ToUpperInvariant & " file"
            lblFileFol.Visible = False
            lblContain.Visible = False
            hlFolderUsage.Visible = False
            Dim lngSize As Long = If(IsDBNull(dr("FILESIZE")), 0, CLng(dr("FILESIZE")))
            lblbyte.Text = SizeText(lngSize)
            txtVer.Text = dr("VERSIONNOTE").ToString
            lblVersion.Text = "Version " & dr("VERSIONS").ToString & ":"
            txtVer.Properties.ReadOnly = Not FileFolderRight(strFileFolderID, MainModule.RIGHT.CREATEVERSION)
            Dim intOcr As Integer = If(IsDBNull(dr("OCR_FLAG")), 0, CInt(dr("OCR_FLAG")))
            lblOCRStatusVal.Text = CType(intOcr, OCR).ToString
            chkReOCR.Enabled = intOcr = OCR.OCRed OrElse intOcr = OCR.Failure
            ' A shortcut shows where its document is instead of a version note.
            If LinkFileId <> "" Then
                Dim strTarget() As String = If(GetPath(LinkFileId, "N"), "").Split(">"c)
                lblVersion.Text = "Target:"
                txtVer.Properties.ReadOnly = True
                txtVer.Text = openVaultMainNodeName & If(strTarget.Length > 1, "\" & strTarget(1), "")
            End If
            hkLinkTo.Visible = CInt(objDB.cmdExecuteScalar("SELECT COUNT(*) FROM CONTAINER WHERE LINKTO = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, False)) > 0
            If IsCheckOut(strFileFolderID) Then txtName.Properties.ReadOnly = True
        End If
        FillSectionLookup(dr("SECTIONID").ToString.Trim)
        lbltempate.Visible = lbltempateval.Text <> ""
        lbltempateval.Visible = lbltempate.Visible
    End Sub

    Private Function UserName(ByVal strID As String) As String
        If strID.Trim = "" Then Return ""
        Return If(objDB.cmdExecuteScalar("SELECT USERNAME FROM USERMASTER WHERE USERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strID.Trim}, True), "").ToString
    End Function

    ''' <summary>"1.5 MB (1,572,864 bytes)".</summary>
    Private Shared Function SizeText(ByVal lngBytes As Long) As String
        Dim units() As String = {"bytes", "KB", "MB", "GB", "TB"}
        Dim dbl As Double = lngBytes
        Dim i As Integer = 0
        While dbl >= 1024 AndAlso i < units.Length - 1
            dbl /= 1024
            i += 1
        End While
        Return If(i = 0, lngBytes & " bytes", dbl.ToString("0.##") & " " & units(i) & "  (" & lngBytes.ToString("N0") & " bytes)")
    End Function

    ''' <summary>The sections of the cabinet the item is in (not for a cabinet itself).</summary>
    Private Sub FillSectionLookup(ByVal strSectionID As String)
        If blnCabinet Then Exit Sub
        Dim strCabinet As String = If(GetPath(strFileFolderID, "N"), "").Split(">"c)(0).Split("\"c)(0).Trim
        Dim dt As DataTable = objDB.cmdDataTable("SELECT SECTIONID, SECTIONNAME FROM SECTION WHERE FOLDERID = @ID ORDER BY ORDERID",
            New ArrayList From {"ID"}, New ArrayList From {strCabinet})
        lkupSection.Properties.Columns.Clear()
        lkupSection.Properties.DataSource = dt
        lkupSection.Properties.DisplayMember = "SECTIONNAME"
        lkupSection.Properties.ValueMember = "SECTIONID"
        lkupSection.Properties.Columns.Add(New LookUpColumnInfo("SECTIONNAME", My.Resources.Section_Cap_Name))
        lkupSection.EditValue = If(strSectionID = "", Nothing, strSectionID)
        grpSectionAssign.Enabled = dt.Rows.Count > 0
    End Sub

    Private Sub FillFolderTemplates()
        Dim dt As DataTable = objDB.cmdDataTable("SELECT TEMPLATEID, TEMPLATENAME FROM FOLDERTEMPLATEMASTER ORDER BY TEMPLATENAME")
        lkupFolderTemplate.Properties.Columns.Clear()
        lkupFolderTemplate.Properties.DataSource = dt
        lkupFolderTemplate.Properties.DisplayMember = "TEMPLATENAME"
        lkupFolderTemplate.Properties.ValueMember = "TEMPLATEID"
        lkupFolderTemplate.Properties.Columns.Add(New LookUpColumnInfo("TEMPLATENAME", My.Resources.Cap_Name))
    End Sub

    ''' <summary>Any change makes Apply available.</summary>
    Private Sub Changed()
        If Not blnLoading Then CmdApply.Enabled = True
    End Sub

    Private Sub General_Changed(sender As Object, e As EventArgs) Handles txtName.EditValueChanged, txtDescr.EditValueChanged, txtVer.EditValueChanged,
        chkDisplayProf.EditValueChanged, chkReOCR.EditValueChanged, lkupSection.EditValueChanged, lkupFolderTemplate.EditValueChanged
        If blnLoading Then Exit Sub
        blnGeneral = True
        Changed()
    End Sub

    ''' <summary>New profile belongs to the Profiles page.</summary>
    Private Sub tabctrlNew_MouseUp(sender As Object, e As MouseEventArgs) Handles tabctrlNew.MouseUp
        tabctrlNew_SelectedPageChanged(sender, Nothing)
    End Sub

    Private Sub tabctrlNew_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabctrlNew.SelectedPageChanged
        cmdNewProfile.Visible = tabctrlNew.SelectedTabPage Is tabpagProf AndAlso rdoProfileOption.SelectedIndex = 2
    End Sub

    Private Sub frmEditCabinetFolder_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        blnStopFileSizeThread = True
        If objDBSize IsNot Nothing Then objDBSize.closeConnection()
    End Sub
#End Region

#Region "Size"
    ''' <summary>Counts what the folder holds on a thread of its own with a connection of its own.</summary>
    Private Sub hlFolderUsage_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles hlFolderUsage.OpenLink
        e.Handled = True
        If sizeThread IsNot Nothing AndAlso sizeThread.IsAlive Then Exit Sub
        lblbyte.Text = "..."
        blnStopFileSizeThread = False
        sizeThread = New Thread(AddressOf CountSize) With {.IsBackground = True}
        sizeThread.Start()
    End Sub

    Private Sub CountSize()
        Try
            If objDBSize Is Nothing Then objDBSize = New clsSQLDBOperation(connectionStringSize)
            Dim dt As DataTable = objDBSize.storeProcedureDataTable("FOLDERSIZE", New ArrayList From {"FLID"}, New ArrayList From {strFileFolderID})
            If blnStopFileSizeThread OrElse dt.Rows.Count = 0 Then Exit Sub
            totalSize = CLng(dt.Rows(0)("SIZE4"))
            fldCount = Math.Max(CLng(dt.Rows(0)("FDNT")), 0)
            fleCount = CLng(dt.Rows(0)("FLNT"))
            If Not blnStopFileSizeThread AndAlso IsHandleCreated Then Me.BeginInvoke(display)
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    Private Sub DisplaySize()
        lblbyte.Text = SizeText(totalSize)
        lblFileFol.Text = fleCount & " Files, " & fldCount & " Folders"
    End Sub
#End Region

#Region "Icons"
    Private Sub ShowIcon(ByVal pic As PictureEdit, ByVal intIconID As Integer)
        Dim img As Object = objDB.cmdExecuteScalar("SELECT ICON FROM ICONMASTER WHERE ICONID = @ID", New ArrayList From {"ID"}, New ArrayList From {intIconID}, True)
        If img Is Nothing OrElse IsDBNull(img) Then Exit Sub
        pic.Properties.PictureStoreMode = PictureStoreMode.ByteArray
        pic.EditValue = img
        pic.Tag = intIconID
    End Sub

    Private Sub HypChangeIcon_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HypChangeIcon.OpenLink
        e.Handled = True
        _IconType = If(blnfolder, "D", "F")
        OpenIcons()
    End Sub

    ''' <summary>The icon the folders of a restricted cabinet get.</summary>
    Private Sub lnkChangeIconFolder_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles lnkChangeIconFolder.OpenLink
        e.Handled = True
        _IconType = "R"
        OpenIcons()
    End Sub

    Private Sub hylClearIcon_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles hylClearIcon.OpenLink
        e.Handled = True
        PictIconFolder.EditValue = Nothing
        PictIconFolder.Tag = Nothing
        blnIconChangeFolder = True
        Changed()
    End Sub

    Private Sub OpenIcons()
        Try
            Dim dsIcn As New DataSet
            objDB.cmdDataset("SELECT ICONID, ICON FROM ICONMASTER WHERE ICONTYPE = '" & If(_IconType = "F", "F", "D") & "' ORDER BY ICONID", dsIcn, Nothing)
            gdIcon.DataSource = dsIcn.Tables(0)
            layoutIcon.PopulateColumns(dsIcn.Tables(0))
            RepoPict.PictureStoreMode = PictureStoreMode.ByteArray
            RepoPict.ShowMenu = False
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns("ICON").ColumnEdit = RepoPict
            layoutIcon.Columns("ICONID").Visible = False
            pnlIcon.Visible = True
            pnlIcon.BringToFront()
            layoutIcon.Focus()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub ChangeIcon()
        If layoutIcon.FocusedRowHandle < 0 Then Exit Sub
        Dim pic As PictureEdit = If(_IconType = "R", PictIconFolder, PictIcon)
        pic.Properties.PictureStoreMode = PictureStoreMode.ByteArray
        pic.EditValue = layoutIcon.GetFocusedRowCellValue("ICON")
        pic.Tag = layoutIcon.GetFocusedRowCellValue("ICONID")
        If _IconType = "R" Then blnIconChangeFolder = True Else blnIconChange = True
        pnlIcon.Visible = False
        Changed()
    End Sub

    Private Sub cmdIconOk_Click(sender As Object, e As EventArgs) Handles cmdIconOk.Click
        ChangeIcon()
    End Sub

    Private Sub layoutIcon_DoubleClick(sender As Object, e As EventArgs) Handles layoutIcon.DoubleClick
        ChangeIcon()
    End Sub

    Private Sub cmdIconClose_Click(sender As Object, e As EventArgs) Handles cmdIconClose.Click
        pnlIcon.Visible = False
    End Sub

    ''' <summary>The icon list closes when the user clicks elsewhere.</summary>
    Private Sub pnlIcon_LostFocus(sender As Object, e As EventArgs) Handles pnlIcon.LostFocus
        If Not pnlIcon.ContainsFocus Then pnlIcon.Visible = False
    End Sub

    Private Sub layoutIcon_CustomDrawCardFieldValue(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        If layoutIcon.IsRowSelected(e.RowHandle) Then
            Using pen As New Pen(Color.Blue, 2)
                e.Graphics.DrawRectangle(pen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
            End Using
        End If
    End Sub

    Private Sub hypAddRemove_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles hypAddRemove.OpenLink
        e.Handled = True
        If Not Applicationright(APPRIGHT.CUSTOMIZEFLAGS_ICONS) Then
            XtraMessageBox.Show(Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Using frm As New FrmIcon(MainModule.enumMode.Add)
            frm.ShowDialog(Me)
        End Using
        OpenIcons()
    End Sub
#End Region

#Region "Owner, links, document id"
    Private Sub HypChangeOwner_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HypChangeOwner.OpenLink
        e.Handled = True
        Try
            frmobjchown = New frmChangeOwner(strOwnerID, strFileFolderID)
            frmobjchown.Text = strDVTitleClient & " - Change Owner"
            If frmobjchown.ShowDialog(Me) = DialogResult.OK Then
                strOwnerID = frmobjchown.strOwnIDr.Trim
                strOwnID = strOwnerID
                lblOwnerName.Text = frmobjchown.strOwnr
                blnOwnerChange = True
            End If
            frmobjchown.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>The folder's ownership override (FOLDEROWNERSHIP): who owns what is put into it, shown beside the link.</summary>
    Private Sub HypChangeOwnership_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles HypChangeOwnership.OpenLink
        e.Handled = True
        Using frm As New FrmOwnership(strFileFolderID, objDB.cmdExecuteScalar("SELECT OWNERID FROM FOLDEROWNERSHIP WHERE FOLDERID = @ID", New ArrayList From {"ID"}, New ArrayList From {strFileFolderID}, True))
            If frm.ShowDialog(Me) = DialogResult.OK Then lblOwnershipText.Text = frm.strOwnershipName
        End Using
    End Sub

    ''' <summary>The owner's name and the ownership text wrap: the link follows their width.</summary>
    Private Sub lblOwnerName_Resize(sender As Object, e As EventArgs) Handles lblOwnerName.Resize, lblOwnershipText.Resize
        HypChangeOwner.Left = lblOwnerName.Right + 8
        HypChangeOwnership.Left = lblOwnershipText.Right + 8
    End Sub

    Private Sub hkLinkTo_OpenLink(sender As Object, e As OpenLinkEventArgs) Handles hkLinkTo.OpenLink
        e.Handled = True
        Using frm As New frmLinkFiles(strFileFolderID, txtName.Text)
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>Copies the item's unique id, by which it can be found again.</summary>
    Private Sub picDVRL_Click(sender As Object, e As EventArgs) Handles picDVRL.Click
        Clipboard.SetText(strFileFolderID)
        ToolTipController1.ShowHint(strFileFolderID, Control.MousePosition)
    End Sub

    ''' <summary>The document id control of the cabinet wizard, shown in a dialog of its own.</summary>
    Private Sub btnEditDocid_Click(sender As Object, e As EventArgs) Handles btnEditDocid.Click
        Try
            Using dlg As New XtraForm With {.Text = grpDociD.Text, .StartPosition = FormStartPosition.CenterParent, .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False}
                dlg.ClientSize = New Size(Math.Max(dvdocid1.Width, 420), Math.Max(dvdocid1.Height, 260) + 40)
                Dim ok As New SimpleButton With {.Text = "OK", .DialogResult = DialogResult.OK}
                Dim cancel As New SimpleButton With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                ok.SetBounds(dlg.ClientSize.Width - 170, dlg.ClientSize.Height - 32, 75, 23)
                cancel.SetBounds(dlg.ClientSize.Width - 85, dlg.ClientSize.Height - 32, 75, 23)
                dvdocid1.Location = Point.Empty
                dvdocid1.Size = New Size(dlg.ClientSize.Width, dlg.ClientSize.Height - 40)
                dlg.Controls.AddRange(New Control() {dvdocid1, ok, cancel})
                dlg.AcceptButton = ok
                dlg.CancelButton = cancel
                If dlg.ShowDialog(Me) = DialogResult.OK Then
                    Dim strDoc As String = CStr(dvdocid1.DocID)
                    ' "<<FALSE>>" is the control's answer for an id it cannot use.
                    If strDoc <> "<<FALSE>>" Then
                        STRDOCID = If(strDoc = "<<BLANK>>", "", strDoc)
                        startingposition = CInt(Val(dvdocid1.StartingAt))
                        txtDocid.Text = STRDOCID
                        blnGeneral = True
                        Changed()
                    End If
                End If
                dlg.Controls.Remove(dvdocid1)
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnDeleteDocid_Click(sender As Object, e As EventArgs) Handles btnDeleteDocid.Click
        txtDocid.Text = ""
        STRDOCID = ""
        blnGeneral = True
        Changed()
    End Sub

    Private Sub grpDociD_MouseMove(sender As Object, e As MouseEventArgs) Handles grpDociD.MouseMove
        ToolTipController1.ShowHint(If(txtDocid.Text = "", "No document id is set for this cabinet.", txtDocid.Text), grpDociD.PointToScreen(e.Location))
    End Sub
#End Region

End Class
