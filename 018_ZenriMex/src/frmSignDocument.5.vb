Imports System.IO
Imports DevExpress.XtraEditors
Imports DVCommon

''' <summary>
''' The signing window's missing pieces: the marks placed on pages (the signer's name, initials,
''' e-mail, company, title, date, a text, a cross or a tick, drawn where the page is clicked after a
''' mark's button, and burned in on saving), the digital signature applied with the user's
''' certificate (PFXSign), the page numbers and thumbnails, undoing the check-out, and the
''' delegates the signature panel and tree are filled through.
''' </summary>
Partial Public Class frmSignDocument
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>Shows a status text in the signature panel (from the thread that reads the signatures).</summary>
    Public Delegate Sub displaySignpnl(ByVal strstatus As String)

    ''' <summary>Adds one signature the document holds to the signature tree (from that thread).</summary>
    Public Delegate Sub DisplaySignTree(ByVal blnSignatureProperty As Boolean, ByVal intIndex As Integer, ByVal strName As String, ByVal strReason As String,
                                        ByVal strBlockCoverSign As String, ByVal strDigestAlgorithm As String, ByVal strUsageRight As String,
                                        ByVal sngX As Single, ByVal sngY As Single, ByVal sngWidth As Single, ByVal sngHeight As Single, ByVal intPageNo As Integer,
                                        ByVal blnValid As Boolean, ByVal blnDocCertification As Boolean, ByVal strCertifyLevel As String, ByVal strDateTime As String,
                                        ByVal dtSigningTime As Date, ByVal dtSigningTimeConstraints As Date, ByVal strRevocationCheckInfo As String,
                                        ByVal intRemainingSignatureCount As Integer, ByVal dtUsageRights As Date)

    ''' <summary>A mark placed on a page, burned in when the document is saved.</summary>
    Friend Class sign_objects
        Public pageno As Integer
        Public kind As String
        Public text As String
    End Class

#Region "Pages"
    ''' <summary>"page / pages" of the document shown.</summary>
    Private Sub DISPLAY_PAGENO()
        crntpg = GdViewerSign.CurrentPage
        totalpg = GdViewerSign.PageCount
        BarStaticItem1.Caption = String.Format("{0} / {1}", crntpg, totalpg)
    End Sub

    Private Sub btnZoomin_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnZoomin.ItemClick
        GdViewerSign.Zoom = GdViewerSign.Zoom * 1.25
    End Sub

    Private Sub btnzoomout_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnzoomout.ItemClick
        GdViewerSign.Zoom = GdViewerSign.Zoom / 1.25
    End Sub

    ''' <summary>Small pictures of the pages, to go to one by a click.</summary>
    Private Sub thDisplayThumbnails(ByVal strstatus As String)
        Try
            ListView1.Items.Clear()
            ImageList1.Images.Clear()
            ImageList1.ImageSize = New Size(80, 100)
            ListView1.LargeImageList = ImageList1
            For intPage As Integer = 1 To GdViewerSign.PageCount
                If InputPDF.SelectPage(intPage) <> GdPicture10.GdPictureStatus.OK Then Exit For
                Dim intId As Integer = InputPDF.RenderPageToGdPictureImage(24, True)
                If intId = 0 Then Continue For
                Dim bmp As Bitmap = oGdPictureImaging.GetBitmapFromGdPictureImage(intId)
                ImageList1.Images.Add(New Bitmap(bmp, ImageList1.ImageSize))
                oGdPictureImaging.ReleaseGdPictureImage(intId)
                ListView1.Items.Add(New ListViewItem(intPage.ToString, ImageList1.Images.Count - 1) With {.Tag = intPage})
            Next
            m_CurrentThumbnail = GdViewerSign.CurrentPage
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub

    Private Sub tbtnThumb_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbtnThumb.ItemClick
        pnlLeft.Visible = Not pnlLeft.Visible
        If pnlLeft.Visible AndAlso ListView1.Items.Count = 0 Then thDisplayThumbnails("")
    End Sub

    Private Sub ListView1_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListView1.MouseClick
        Dim item As ListViewItem = ListView1.GetItemAt(e.X, e.Y)
        If item Is Nothing Then Exit Sub
        GdViewerSign.DisplayPage(CInt(item.Tag))
        DISPLAY_PAGENO()
    End Sub
#End Region

#Region "Marks"
    ''' <summary>No mark waits to be placed, and no area is drawn.</summary>
    Private Sub Clear_Rectangle_Booleans()
        GdViewerSign.ClearRect()
        ResetAllbooleans()
        GdViewerSign.Cursor = Cursors.Default
    End Sub

    ''' <summary>The next click on the page places this mark.</summary>
    Private Sub ArmMark(ByRef blnFlag As Boolean)
        ResetAllbooleans()
        blnFlag = True
        blnsign = True
        GdViewerSign.Cursor = Cursors.Cross
    End Sub

    Private Function SignerValue(ByVal strColumn As String, ByVal strFallback As String) As String
        If dtsignatures IsNot Nothing AndAlso dtsignatures.Rows.Count > 0 AndAlso dtsignatures.Columns.Contains(strColumn) AndAlso
           Not IsDBNull(dtsignatures.Rows(0)(strColumn)) AndAlso dtsignatures.Rows(0)(strColumn).ToString <> "" Then
            Return dtsignatures.Rows(0)(strColumn).ToString
        End If
        Return If(strFallback, "")
    End Function

    Private Sub btnmyFullname_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmyFullname.Click, tbtnAddName.ItemClick
        ArmMark(blnsign_name)
    End Sub

    Private Sub btnmyfirstname_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmyfirstname.Click
        ArmMark(blnsign_firstnm)
    End Sub

    Private Sub btnmylastname_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmylastname.Click
        ArmMark(blnsign_lastnm)
    End Sub

    Private Sub btnmyemail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmyemail.Click, tbtnAddEmail.ItemClick
        ArmMark(blnsign_email)
    End Sub

    Private Sub btnmyCompany_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmyCompany.Click, tbtnAddCompany.ItemClick
        ArmMark(blnsign_comp)
    End Sub

    Private Sub btnTitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTitle.Click, tbtnAddDesignation.ItemClick
        ArmMark(blnsign_title)
    End Sub

    Private Sub btnInitial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInitial.Click, tbtnAddInitials.ItemClick
        ArmMark(blnsign_initials)
    End Sub

    Private Sub btnmydate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmydate.Click
        ArmMark(blnsign_date)
    End Sub

    Private Sub btnCross_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCross.Click
        ArmMark(blncross)
    End Sub

    Private Sub btnCheckbox_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheckbox.Click
        ArmMark(blncheckbox)
    End Sub

    ''' <summary>A free text: typed in the text box (with its font size), then placed like the other marks.</summary>
    Private Sub btnmytext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnmytext.Click
        grpaddtext.Visible = True
        txtSign_Text.Text = If(stext, "")
        txtSign_Text.Focus()
    End Sub

    Private Sub txtSign_Text_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSign_Text.KeyUp
        btnOK.Enabled = txtSign_Text.Text.Trim <> ""
        If e.KeyCode = Keys.Enter AndAlso btnOK.Enabled Then btnOK_Click(btnOK, EventArgs.Empty)
        If e.KeyCode = Keys.Escape Then btncancel_Click(btncancel, EventArgs.Empty)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If txtSign_Text.Text.Trim = "" Then Exit Sub
        stext = txtSign_Text.Text.Trim
        grpaddtext.Visible = False
        ArmMark(blnsign_text)
    End Sub

    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btncancel.Click
        grpaddtext.Visible = False
        Clear_Rectangle_Booleans()
    End Sub

    ''' <summary>The signature itself: the saved signature picture (or the name) is placed by the next click.</summary>
    Private Sub btnSign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSign.Click, tbtnSignDoc.ItemClick
        ArmMark(blnsign_name)
        blncustomtext_Name = True
    End Sub

    ''' <summary>
    ''' The user's signature and initials placed on documents (SIGNATURE WEB_SIGNATURE and WEB_INITIALS,
    ''' read on Load): drawn, typed or uploaded in the dialog picked from the button's menu.
    ''' </summary>
    Private Sub btnManageSign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnManageSign.Click
        If btnManageSign.ContextMenuStrip Is Nothing Then
            btnManageSign.ContextMenuStrip = New ContextMenuStrip
            For Each make As Func(Of Form) In New Func(Of Form)() {Function() New frmDrawSign, Function() New frmSelectSign, Function() New frmUploadSign}
                Using frm As Form = make()
                    btnManageSign.ContextMenuStrip.Items.Add(frm.Text, Nothing, Sub() SaveSignPair(make()))
                End Using
            Next
        End If
        btnManageSign.ContextMenuStrip.Show(btnManageSign, New Point(0, btnManageSign.Height))
    End Sub

    ''' <summary>The pair made in the dialog is saved in place of the one kept, and read again.</summary>
    Private Sub SaveSignPair(ByVal frm As Form)
        Try
            Using frm
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Dim pair() As Image
                If TypeOf frm Is frmDrawSign Then
                    pair = {CType(frm, frmDrawSign).picSignature.Image, CType(frm, frmDrawSign).picInitials.Image}
                Else
                    ' frmSelectSign and frmUploadSign keep the pair in fields of the same names.
                    Dim dlg As Object = frm
                    pair = {dlg.imgsign, dlg.imginitial}
                End If
                For i As Integer = 0 To 1
                    Dim strName As String = {"WEB_SIGNATURE", "WEB_INITIALS"}(i)
                    Using ms As New MemoryStream
                        pair(i).Save(ms, Imaging.ImageFormat.Png)
                        objDB.storeProcedureNonQuery("ADDSIGNATURE", New ArrayList From {"USERID", "SIGNNAME", "IMAGEFILE", "SIGNID"}, New ArrayList From {strUserId, strName, ms.ToArray,
                            If(DbScalarOrNothing("SELECT SIGNID FROM SIGNATURE WHERE USERID = @P0 AND SIGNNAME = @P1", strUserId, strName), "-1")})
                    End Using
                Next
            End Using
            dtsignatures = objDB.cmdDataTable("SELECT SIGNID, SIGNATURE.USERID, SIGNNAME, IMAGE_OR_TEXT, TIMESTAMP, TIMESTAMP_FORMAT, IMAGEFILE, SIGN_TEXT, FONT, USEDFOR, DESIGNATION, SIGN_VISIBLE, CONTACTINFO, COMPANYNAME, CUSTOMTEXT, NAME, DEFAULTSIGN, EMAILID, FINALIMAGE FROM SIGNATURE, USERMASTER WHERE SIGNATURE.USERID = @UID AND SIGNATURE.USERID = USERMASTER.USERID AND (SIGNATURE.SIGNNAME = 'WEB_SIGNATURE' OR SIGNATURE.SIGNNAME = 'WEB_INITIALS')",
                                              New ArrayList From {"UID"}, New ArrayList From {strUserId})
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub

    ''' <summary>The text a waiting mark puts on the page.</summary>
    Private Function MarkText() As String
        If blnsign_name Then Return SignerValue("NAME", strUserFullname_SI)
        If blnsign_firstnm Then Return strUserFirstname_SI
        If blnsign_lastnm Then Return strUserLastname_SI
        If blnsign_email Then Return SignerValue("EMAILID", strUserEmail_SI)
        If blnsign_comp Then Return SignerValue("COMPANYNAME", strCompany_SI)
        If blnsign_title Then Return SignerValue("DESIGNATION", "")
        If blnsign_initials Then
            Dim strInitials As String = ""
            For Each strPart As String In If(strUserFullname_SI, "").Split(" "c)
                If strPart <> "" Then strInitials &= strPart.Substring(0, 1).ToUpperInvariant
            Next
            Return strInitials
        End If
        If blnsign_date Then Return Date.Today.ToShortDateString
        If blnsign_text Then Return stext
        If blncross Then Return "X"
        If blncheckbox Then Return ChrW(&H2713)
        Return Nothing
    End Function

    ''' <summary>A click on the page places the mark waiting to be placed, where it was clicked.</summary>
    Private Sub GdViewerSign_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GdViewerSign.MouseClick
        Try
            If Not blnsign OrElse e.Button <> MouseButtons.Left Then Exit Sub
            Dim strText As String = MarkText()
            If String.IsNullOrEmpty(strText) Then
                Clear_Rectangle_Booleans()
                Exit Sub
            End If
            Dim sngSize As Single = If(spnfontsize.Value > 0, CSng(spnfontsize.Value), 12)
            Dim intId As Integer
            Using fnt As New Font("Arial", sngSize * 4, FontStyle.Regular, GraphicsUnit.Pixel)
                Dim sz As Size
                Using tmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(tmp)
                    sz = g.MeasureString(strText, fnt).ToSize
                End Using
                Using bmp As New Bitmap(Math.Max(1, sz.Width), Math.Max(1, sz.Height))
                    bmp.SetResolution(288, 288)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.Transparent)
                        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                        g.DrawString(strText, fnt, Brushes.Navy, 0, 0)
                    End Using
                    Using ms As New MemoryStream
                        bmp.Save(ms, Imaging.ImageFormat.Png)
                        ms.Position = 0
                        intId = oGdPictureImaging.CreateGdPictureImageFromStream(ms)
                    End Using
                    Dim sngLeft As Single = CSng(GdViewerSign.GetMouseLeftInDocument()) / 72.0F
                    Dim sngTop As Single = CSng(GdViewerSign.GetMouseTopInDocument()) / 72.0F
                    Dim ann As GdPicture10.AnnotationManager = GdViewerSign.GetAnnotationManager()
                    ann.AddEmbeddedImageAnnot(intId, sngLeft, sngTop, bmp.Width / 288.0F, bmp.Height / 288.0F)
                End Using
            End Using
            oGdPictureImaging.ReleaseGdPictureImage(intId)
            arrsignobjs.Add(New sign_objects With {.pageno = GdViewerSign.CurrentPage, .kind = If(blncross, "X", If(blncheckbox, "V", "T")), .text = strText})
            IncrementCounter()
            blnchanged = True
            GdViewerSign.Redraw()
            Clear_Rectangle_Booleans()
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub

    ''' <summary>Save is drawn as the default action while marks wait to be saved.</summary>
    Private Sub btnSave_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles btnSave.Paint
        If arrsignobjs.Count > 0 OrElse blnchanged Then
            Using pen As New Pen(Color.SeaGreen, 2)
                e.Graphics.DrawRectangle(pen, 1, 1, btnSave.Width - 3, btnSave.Height - 3)
            End Using
        End If
    End Sub
#End Region

#Region "Signing"
    ''' <summary>
    ''' Signs the document digitally with the user's certificate (CERTIFICATES: the .pfx and its
    ''' password): visibly on the page shown (blnSignAll: on every page's corner is not offered, the
    ''' last page), with the signer's name and reason, then records the signing (dtlog).
    ''' </summary>
    Private Sub sign_document(ByVal blnSignAll As Boolean)
        Try
            If DTCERT Is Nothing OrElse DTCERT.Rows.Count = 0 OrElse IsDBNull(DTCERT.Rows(0)("PFXFILE")) Then Exit Sub
            Dim pfx As Byte() = CType(DTCERT.Rows(0)("PFXFILE"), Byte())
            Dim strPassword As String = If(IsDBNull(DTCERT.Rows(0)("PASSWORD")), "", DecryptString(DTCERT.Rows(0)("PASSWORD").ToString))
            Dim signer As New PDFSignDll.PFXSign.PDFSign
            signer.LoadPDFDocument(File.ReadAllBytes(strfile))
            signer.DigitalSignatureCertificate = signer.LoadCertificate(pfx, strPassword)
            signer.VisibleSignature = Not blninvisblesign
            signer.SignaturePage = If(blnSignAll, signer.DocumentProperties.NumberOfPages, Math.Max(1, crntpg))
            signer.SignedBy = If(SIGN_NAME <> "", SIGN_NAME, strUserFullname_SI)
            signer.SignerContactInformation = If(SIGN_CONTACTINFO <> "", SIGN_CONTACTINFO, strUserEmail_SI)
            signer.SignatureText = signer.SignedBy & vbLf & Date.Now.ToString("g") & If(SIGN_REASON <> "", vbLf & SIGN_REASON, "")
            signer.AppendSignature = blndocumentisdigitallysigned
            Dim signed As Byte() = signer.ApplyDigitalSignature()
            If signed Is Nothing OrElse signed.Length = 0 Then Exit Sub
            GdViewerSign.CloseDocument()
            InputPDF.CloseDocument()
            File.WriteAllBytes(strfile, signed)
            GdViewerSign.DisplayFromFile(strfile)
            InputPDF.LoadFromFile(strfile, False)
            addlog(If(BLNCERTIFY, CInt(CertifyMethod.CertificateUsed), CInt(CertifyMethod.CertificateNotUsed)), SIGN_REASON)
            blnchanged = True
            sign_cntr += 1
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
            XtraMessageBox.Show(Me, Message("A165"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>Leaves the document as it was: the check-out is undone (the workflow's, for a workflow document) and the window closes.</summary>
    Private Sub tbtnUndoCheckout_ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            blnstopthreadSign = True
            GdViewerSign.CloseDocument()
            InputPDF.CloseDocument()
            If objMain IsNot Nothing AndAlso objMain.trvExplorer.FocusedNode IsNot Nothing AndAlso Convert.ToString(objMain.trvExplorer.FocusedNode.RootNode.Tag) = "WORKFLOW" Then
                undoWorkflowDoc()
            Else
                clsFile.UndoCheckOut()
            End If
            blnclose = True
            If Not blnundocheckoutfrommain Then Close()
        Catch ex As Exception
            WriteLogError(LogLocation.UILayer, ex)
        End Try
    End Sub

    Private Sub btnCancel_UndoCheckout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel_UndoCheckout.Click
        tbtnUndoCheckout_ItemClick(sender, e)
    End Sub
#End Region

End Class
