' Lets a user create or edit one signature and saves it through the ADDSIGNATURE stored procedure.
' A signature is either an image (an uploaded file or a blank canvas) or typed text drawn in a
' chosen handwriting font. The constructor picks new or edit mode. Load reads the user's
' certificate name and signature count, then either fills the controls from the edit row or
' prepares a blank canvas and the first font. Typing and the font size and style buttons all
' redraw the preview through CreatepicviewerImage, which rebuilds the shared main_bmp. Save takes
' its image bytes from the uploaded file, the viewer, or a fresh render of the typed text, and
' passes every field as parallel lists.
Imports System.Drawing.Imaging
Imports GdPicture10
Imports DevExpress.Utils.Menu
Imports System.Drawing.Drawing2D
Imports DVCommon

Public Class frmAddSignature

    ''' <summary>
    ''' SIGNID of the row being edited, filled by FILLSIGNATURE_DATA. Save reads the id from
    ''' dreditrow instead.
    ''' </summary>
    Dim strsignid As String = ""
    Private Sub frmAddSignature_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The GdPicture licence is registered first, before any GdPicture object in the form
            ' is used.
            Dim rgBase10LicenseManager As GdPicture10.LicenseManager = New GdPicture10.LicenseManager()
            rgBase10LicenseManager.RegisterKEY("YOUR-GDPICTURE-LICENSE-KEY")
            ' fontcol must be filled before any SignFont call, since both branches below index
            ' into it. The style buttons only move between index 0 and 9 of it.
            fontcol = {"DAWNING OF A NEW DAY", "ALWAYS  FOREVER", "DANIEL", "DARK ROAST", "JENNIFER LYNNE", "JEY", "MCKENNA", "PWSIGNATURETWO", "SIMPLY*GLAMOROUS", "SWEETLY BROKEN", "DUMMYJOY_LIKE_SUNSHINE"}
            LoadApplicationIcon(Me)

            ' Doubling single quotes keeps the user id inside the SQL literal. The name found here
            ' is what NAME stores when chkname is checked; a user without a certificate has none.
            lblname.Text = CStr(objDB.cmdExecuteScalar("SELECT COMMONNAME FROM CERTIFICATES WHERE USERID='" & Replace(strUserId, "'", "''") & "' AND STATUS=0", True))
            ' Counts every SIGNATURE row of the user with no name filter, unlike the default-sign
            ' query below. The result must be set before FILLSIGNATURE_DATA runs, because that
            ' method checks it.
            cntSign = CInt(objDB.cmdExecuteScalar("SELECT COUNT(SIGNID) FROM SIGNATURE WHERE USERID='" & Replace(strUserId, "'", "''") & "'", False))

            ' In new mode the viewer starts as a white canvas the size of picviewer.
            If blneditmode = False Then
                main_bmp = New Bitmap(picviewer.Width, picviewer.Height)
                Dim g As Graphics = Graphics.FromImage(main_bmp)
                g.Clear(Color.White)

                picviewer.Image = main_bmp
                g.Flush()
                g.Dispose()
                ' A user's first signature is forced to be the default and cannot be unticked.
                If cntSign = 0 Then
                    chkDefSign.Checked = True
                    chkDefSign.Properties.ReadOnly = True
                End If

            End If
            Me.picviewer.Cursor = System.Windows.Forms.Cursors.IBeam
            If blneditmode = True Then
                Me.Text = My.Resources.frmaddSign_title
            Else
                Me.Text = My.Resources.frmaddSign_title2
            End If
            ' In edit mode the controls come from the row passed to the constructor. If this is
            ' the user's only signature, it stays locked as the default.
            If blneditmode = True Then
                FILLSIGNATURE_DATA(dreditrow)
                If cntSign = 1 Then
                    chkDefSign.Checked = True
                    chkDefSign.Properties.ReadOnly = True
                End If
            Else
                ' Looks for an existing default signature of the user, leaving out the
                ' WEB_SIGNATURE and WEB_INITIALS rows. When there is none, the new one is
                ' pre-ticked as default but, unlike the first-signature case, left editable.
                Dim dt As DataTable = objDB.cmdDataTable("SELECT  SIGNID ,SIGNATURE.USERID, SIGNNAME, IMAGE_OR_TEXT, TIMESTAMP, TIMESTAMP_FORMAT, IMAGEFILE, SIGN_TEXT, FONT, USEDFOR, DESIGNATION, SIGN_VISIBLE, " & _
                                 " CONTACTINFO, COMPANYNAME, CUSTOMTEXT, NAME, DEFAULTSIGN FROM " & _
                                 " SIGNATURE, USERMASTER " & _
                                 " WHERE SIGNATURE.USERID= '" & Replace(strUserId, "'", "''") & "' AND SIGNATURE.USERID=USERMASTER.USERID AND DEFAULTSIGN='1' AND SIGNATURE.SIGNNAME<>'WEB_SIGNATURE' AND SIGNATURE.SIGNNAME<>'WEB_INITIALS'")
                If dt.Rows.Count = 0 Then
                    chkDefSign.Checked = True
                End If

                ' New text signatures start on the first font at size 36, so there is no previous
                ' style to step back to.
                ifont = 0
                sfont = SignFont(fontcol(0), 36, System.Drawing.FontStyle.Regular)
                btnPrevStyle.Enabled = False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Set only by the two-argument constructor. It decides the title, whether the controls are
    ''' filled from dreditrow, and which SIGNID is sent on save.
    ''' </summary>
    Dim blneditmode As Boolean = False
    Dim dtImg_Signature As New DataTable
    Dim dreditrow As DataRow
    Private WithEvents repchk As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Dim repimg As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    ''' <summary>
    ''' Copies one SIGNATURE row into the controls and into the shared preview state (main_bmp,
    ''' sText, sfont, ifont), so that a save with no changes writes the same values back.
    ''' </summary>
    Private Sub FILLSIGNATURE_DATA(ByVal dr As DataRow)
        Try
            chkDefSign.Checked = dr("DEFAULTSIGN")
            strsignid = dr("SIGNID").ToString
            txtSignName.Text = dr("SIGNNAME").ToString
            ' Setting SelectedIndex can raise SelectedIndexChanged, which clears blnupload and the
            ' viewer. That is why blnupload is assigned after it and the stored image is loaded
            ' further down. For image signatures, blnupload = True makes save reuse the viewer
            ' image.
            If dr("IMAGE_OR_TEXT").ToString = "False" Then
                rgdSign.SelectedIndex = 0
                blnupload = True
            Else
                rgdSign.SelectedIndex = 1
                blnupload = False
            End If
            ' The stored image is copied into a new Bitmap so the memory stream can be closed. An
            ' image read straight from a stream needs that stream for its whole lifetime.
            Dim img_Array As Byte() = dr("IMAGEFILE")

            Dim ms As New System.IO.MemoryStream(img_Array)
            Using streamImg As System.Drawing.Image = System.Drawing.Image.FromStream(ms)
                main_bmp = New Bitmap(streamImg)
            End Using
            ms.Close()
            ms.Dispose()
            picviewer.Image = main_bmp

            If dr("TIMESTAMP").ToString = "1" Then
                cmbDate.Enabled = True
                lbldate.Enabled = True
                cmbTime.Enabled = True
                lbltime.Enabled = True
            End If

            ' TIMESTAMP_FORMAT holds the date and time formats joined by "♠", the same way save
            ' writes them. For example "X♠Y" puts X in cmbDate and Y in cmbTime.
            If dr("TIMESTAMP_FORMAT").ToString <> "" Then
                Dim arrtimestamp As Array = dr("TIMESTAMP_FORMAT").ToString.Split("♠")
                cmbDate.EditValue = arrtimestamp(0)
                cmbTime.EditValue = arrtimestamp(1)
            End If
            txtDesignation.Text = dr("DESIGNATION").ToString
            txtName.Text = dr("SIGN_TEXT").ToString
            sText = txtName.Text.Trim
            txtCompNm.Text = dr("COMPANYNAME").ToString
            txtContactInfo.Text = dr("CONTACTINFO").ToString
            ' A non-empty stored NAME means the certificate name was included, so the checkbox is
            ' restored from that.
            If dr("NAME").ToString <> "" Then
                chkname.Checked = True
            Else
                chkname.Checked = False
            End If

            txtCustomText.Text = dr("CUSTOMTEXT").ToString
            ' FONT is "index♠size" as written by save. For example "3♠36" selects fontcol(3) at
            ' size 36.
            Dim arr As String() = dr("FONT").ToString.Split(("♠"))

            sfont = SignFont(fontcol(arr(0)), CInt(arr(1)), System.Drawing.FontStyle.Regular)

            ifont = arr(0)
            ' Keeps the style buttons consistent with the loaded index at either end of the 0 to 9
            ' range.
            If ifont = 0 Then
                btnPrevStyle.Enabled = False
            End If
            If ifont = 9 Then
                btnNextStyle.Enabled = False
            End If
            setlblStyle()
            If cntSign = 1 Then
                chkDefSign.Checked = True
                chkDefSign.Properties.ReadOnly = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub setlblStyle()
        Try
            ' Shows the style position as one-based out of 10. For example, ifont 0 passes 1 and
            ' 10 to the DC_Style format.
            lblStyle.Text = String.Format(My.Resources.DC_Style, ifont + 1, 10)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Index 0 shows the image panel and drops any typed text. Index 1 shows the text panel and the
    ''' style controls. Both branches reset the viewer to a blank canvas, which also clears
    ''' blnupload.
    ''' </summary>
    Private Sub rgdSign_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgdSign.SelectedIndexChanged
        Try
            If rgdSign.SelectedIndex = 0 Then
                blnupload = False
                pnlImage.Visible = True
                pnltext.Visible = False
                btnClearViewer.Visible = True
                btnPrevStyle.Visible = False
                btnNextStyle.Visible = False
                lblStyle.Visible = False
                txtName.Text = ""
                sText = ""

                btnClearGDViewer_Click(btnClearViewer, e)
            Else
                pnlImage.Visible = False
                pnltext.Visible = True
                btnClearViewer.Visible = False
                btnPrevStyle.Visible = True
                btnNextStyle.Visible = True
                lblStyle.Visible = True

                btnClearGDViewer_Click(btnClearViewer, e)

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub
    Private Sub LabelControl1_Click(sender As Object, e As EventArgs) Handles LabelControl1.Click

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Only the signature name is required. If an exception is caught, the function falls through
    ''' and returns the default False, so save does nothing.
    ''' </summary>
    Private Function validation() As Boolean
        Try
            If txtSignName.Text.Trim = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A408"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' arrImage stays Nothing unless one of the two branches below fills it. The check after
        ' them relies on that.
        Dim mstream As New System.IO.MemoryStream
        Dim arrImage() As Byte


        Try


            If validation() Then
                ' blnupload is set by an upload or by editing an image signature. It takes
                ' precedence over text mode.
                If blnupload = True Then
                    ' When a file was chosen, it is re-read from disk so the stored bytes come
                    ' from the file, not from the viewer. Either source is written as PNG.
                    If strfilename <> "" Then
                        MAINIMG = System.Drawing.Image.FromFile(strfilename)
                    Else
                        MAINIMG = picviewer.Image
                    End If
                    MAINIMG.Save(mstream, System.Drawing.Imaging.ImageFormat.Png)
                    If strfilename <> "" Then
                        MAINIMG.Dispose()
                    End If
                    ' The VB array bound is inclusive, so the bound is one less than the PNG
                    ' length.
                    ReDim arrImage(mstream.Length - 1)
                    mstream.Position = 0
                    mstream.Read(arrImage, 0, Convert.ToInt32(mstream.Length))
                    mstream.Close()

                ElseIf rgdSign.SelectedIndex = 1 And txtName.Text.Trim <> "" Then
                    ' Text mode renders the text again at its measured size, so the stored image
                    ' fits the text instead of the viewer. The background is white with alpha 125.
                    Dim g As Graphics = Graphics.FromImage(main_bmp)
                    Dim s As SizeF = g.MeasureString(txtName.Text, sfont)


                    Dim nBMP = New Bitmap(CInt(s.Width), CInt(s.Height))
                    Dim nGrap = Graphics.FromImage(nBMP)
                    nGrap.Clear(Color.FromArgb(125, 255, 255, 255))
                    nGrap.DrawString(txtName.Text.Trim, sfont, Brushes.Black, 0, 0)

                    g.Flush()
                    nGrap.Flush()
                    nBMP.Save(mstream, System.Drawing.Imaging.ImageFormat.Png)
                    ReDim arrImage(mstream.Length - 1)
                    mstream.Position = 0
                    mstream.Read(arrImage, 0, Convert.ToInt32(mstream.Length))
                    mstream.Close()
                    g.Dispose()
                    nGrap.Dispose()
                End If
                ' Reached with no image when nothing was uploaded or loaded and, in text mode, the
                ' name box is blank. The user gets A411 and nothing is saved.
                If arrImage Is Nothing Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A411"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' Each field below adds exactly one entry to each of the name, value, type, length
                ' and nullable lists. The same index therefore describes the same parameter, and
                ' adding or removing a field must touch all five.
                Dim arrksfield As New ArrayList
                Dim arrvalue As New ArrayList
                Dim arrdbtype As New ArrayList
                Dim arrlen As New ArrayList
                Dim arrnullable As New ArrayList

                Dim arrafterinsert As New ArrayList
                arrksfield.Add("USERID")
                arrvalue.Add(strUserId)
                arrdbtype.Add(SqlDbType.Char)
                arrlen.Add(6)
                arrnullable.Add(1)
                arrksfield.Add("SIGNNAME")
                arrvalue.Add(txtSignName.Text.Trim)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrnullable.Add(1)
                arrlen.Add(50)
                arrksfield.Add("IMAGE_OR_TEXT")
                If rgdSign.SelectedIndex = 0 Then
                    arrvalue.Add(False)
                Else
                    arrvalue.Add(True)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.Bit)
                arrlen.Add(1)
                arrksfield.Add("TIMESTAMP")
                ' Either format being set counts as a timestamp.
                If cmbDate.EditValue <> Nothing Or cmbTime.EditValue <> Nothing Then
                    arrvalue.Add(True)
                Else
                    arrvalue.Add(False)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.Bit)
                arrlen.Add(1)
                arrksfield.Add("TIMESTAMP_FORMAT")
                ' Written as date♠time, the form FILLSIGNATURE_DATA splits back.
                If cmbDate.EditValue <> Nothing Or cmbTime.EditValue <> Nothing Then
                    arrvalue.Add(cmbDate.EditValue & "♠" & cmbTime.EditValue)
                Else
                    arrvalue.Add("")
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(30)
                arrksfield.Add("IMAGEFILE")
                If arrImage Is Nothing Then
                    arrvalue.Add(arrImage)
                    arrlen.Add(0)
                Else
                    arrvalue.Add(arrImage)
                    arrlen.Add(arrImage.Length)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.VarBinary)
                arrksfield.Add("SIGN_TEXT")
                If rgdSign.SelectedIndex = 0 Then
                    arrvalue.Add("")
                    arrlen.Add(1)
                Else
                    arrvalue.Add(txtName.Text.Trim)
                    arrlen.Add(txtName.Text.Trim.Length)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrksfield.Add("FONT")
                ' Font index and size are joined as in FILLSIGNATURE_DATA. The length is that of
                ' the joined text, for example "3♠36" gives 4.
                arrvalue.Add(ifont & "♠" & sfont.Size)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add((ifont & "♠" & sfont.Size).Length)
                arrksfield.Add("USEDFOR")
                arrvalue.Add("SIGN")
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(4)
                arrksfield.Add("DESIGNATION")
                arrvalue.Add(txtDesignation.Text.Trim)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(txtDesignation.Text.Trim.Length)
                arrksfield.Add("SIGN_VISIBLE")
                arrvalue.Add(True)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.Bit)
                arrlen.Add(1)
                arrksfield.Add("COMPANYNAME")
                arrvalue.Add(txtCompNm.Text.Trim)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(txtCompNm.Text.Trim.Length)
                arrksfield.Add("CUSTOMTEXT")
                arrvalue.Add(txtCustomText.Text.Trim)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(txtCustomText.Text.Trim.Length)
                arrksfield.Add("NAME")
                ' The certificate name from Load is stored only when chkname is ticked. An empty
                ' NAME is how FILLSIGNATURE_DATA later leaves chkname unticked.
                If chkname.Checked = True Then
                    arrvalue.Add(lblname.Text.Trim)
                Else
                    arrvalue.Add("")
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(lblname.Text.Trim.Length)
                arrksfield.Add("CONTACTINFO")
                arrvalue.Add(txtContactInfo.Text.Trim)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(txtContactInfo.Text.Trim.Length)
                arrksfield.Add("SIGNID")

                ' An edit sends the existing SIGNID, and a new signature sends "-1".
                If blneditmode Then
                    arrvalue.Add(dreditrow.Item("SIGNID").ToString)
                    arrlen.Add(10)
                Else
                    arrvalue.Add("-1")
                    arrlen.Add(2)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrksfield.Add("DEFAULTSIGN")

                If chkDefSign.Checked = True Then
                    arrvalue.Add(True)
                Else
                    arrvalue.Add(False)
                End If
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.Bit)
                arrlen.Add(1)
                arrksfield.Add("EMAILID")
                arrvalue.Add("")
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.NVarChar)
                arrlen.Add(0)
                arrksfield.Add("FINALIMAGE")
                arrvalue.Add(System.DBNull.Value)
                arrnullable.Add(1)
                arrdbtype.Add(SqlDbType.VarBinary)
                arrlen.Add(0)
                ' The lists are cleared after the call. The dialog then closes with OK so the
                ' caller can tell a save from a cancel.
                objDB.storeProcedureNonQuery("ADDSIGNATURE", arrksfield, arrvalue, arrnullable, arrafterinsert, arrdbtype, arrlen)
                arrksfield.Clear()
                arrvalue.Clear()
                arrdbtype.Clear()
                arrlen.Clear()
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the previous canvas before replacing it. blnupload is cleared so a later save does
    ''' not treat the blank canvas as an uploaded image.
    ''' </summary>
    Private Sub btnClearGDViewer_Click(sender As Object, e As EventArgs) Handles btnClearViewer.Click
        Try
            blnupload = False
            If main_bmp IsNot Nothing Then
                main_bmp.Dispose()
            End If

            main_bmp = New Bitmap(picviewer.Width, picviewer.Height)
            Dim g As Graphics = Graphics.FromImage(main_bmp)
            g.Clear(Color.White)
            picviewer.Image = main_bmp

            g.Dispose()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)

            End If
        End Try
    End Sub

    Private Sub btnupload_Click(sender As Object, e As EventArgs) Handles btnupload.Click
        Try
            ' Only the path is kept in strfilename. Save reads the file again from it.
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                blnupload = True
                strfilename = OpenFileDialog1.FileName

                ' The old canvas is disposed before being replaced by the file's bitmap, which
                ' keeps the file open while it is shown.
                If main_bmp IsNot Nothing Then
                    main_bmp.Dispose()
                End If

                main_bmp = System.Drawing.Bitmap.FromFile(strfilename)
                picviewer.Image = main_bmp

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Parameterless form opens in new mode.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Edit mode. dredit must carry the SIGNATURE columns that FILLSIGNATURE_DATA reads.
    ''' </summary>
    Public Sub New(blnedit As Boolean, dredit As DataRow)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        blneditmode = blnedit
        dreditrow = dredit

    End Sub
    Dim penclr As Color
    Dim POS_INDICATOR As String = " " & Chr(182)
    ''' <summary>
    ''' Point where CreatepicviewerImage draws the text onto main_bmp.
    ''' </summary>
    Dim loca As Point = New Point(20, 20)
    ''' <summary>
    ''' Mirror of the typed signature text that the preview is drawn from. KeyPress and LostFocus
    ''' keep it up to date.
    ''' </summary>
    Dim sText As String
    Dim FontStyle As GdPicture10.FontStyle

    Dim nFontHeight As Integer
    Dim oGdPictureImaging As New GdPicture10.GdPictureImaging
    Dim blnpainttext As Boolean = False
    Dim strfilename As String = ""
    ''' <summary>
    ''' True when the viewer holds an image to be saved as is, from an upload or a loaded image
    ''' signature.
    ''' </summary>
    Dim blnupload As Boolean = False
    Dim MAINIMG As Image

    Dim editbyte() As Byte
    Dim logoimg As Image
    ''' <summary>
    ''' Shared canvas that several methods dispose and recreate. Each replacement disposes the
    ''' previous bitmap first.
    ''' </summary>
    Dim main_bmp As Bitmap
    Dim arPoints(2, 2) As Integer
    Dim nHits As Integer
    ''' <summary>
    ''' Current signature font. Its size is changed in steps of 2 by the size buttons.
    ''' </summary>
    Dim sfont As Font
    ''' <summary>
    ''' Index into fontcol for the current style.
    ''' </summary>
    Dim ifont As Integer
    Dim cntSign As Integer

    ''' <summary>
    ''' KeyPress fires before the box updates, so sText tracks typing by hand. Backspace
    ''' drops one character, or three when the last one is a carriage return.
    ''' </summary>
    Private Sub txtName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtName.KeyPress
        Try
            ' With "abc" & vbCr, the last character is a carriage return, so backspace leaves "a".
            ' A text of three or fewer characters ending that way becomes empty.
            If Asc(e.KeyChar) = Keys.Back Then
                If Len(sText) > 0 Then
                    If Mid(sText, Len(sText)) = vbCr Then
                        If Len(sText) - 3 > 0 Then
                            sText = Mid(sText, 1, Len(sText) - 3)
                        Else
                            sText = ""
                        End If
                    Else
                        sText = Mid(sText, 1, Len(sText) - 1)
                    End If

                End If

            Else
                sText = sText + e.KeyChar.ToString

            End If
            ' Every keystroke redraws the preview from sText.
            CreatepicviewerImage()
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub
    Dim imgsize As SizeF
    ''' <summary>
    ''' Rebuilds main_bmp on every call. When there is text, it is drawn on main_bmp at loca, but
    ''' the viewer shows a separate bitmap one pixel larger than the measured text. The previous
    ''' preview is disposed unless it is main_bmp itself.
    ''' </summary>
    Private Sub CreatepicviewerImage()
        Try
            If main_bmp IsNot Nothing Then
                main_bmp.Dispose()
            End If
            main_bmp = New Bitmap(picviewer.Width, picviewer.Height)

            Dim g As Graphics = Graphics.FromImage(main_bmp)
            g.Clear(Color.White)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = PixelOffsetMode.HighQuality

            If sText <> "" Then
                g.DrawString(sText, sfont, Brushes.Black, loca)
                imgsize = g.MeasureString(sText, sfont)


                Dim nBMP = New Bitmap(CInt(imgsize.Width + 1), CInt(imgsize.Height + 1))
                Dim nGrap = Graphics.FromImage(nBMP)
                nGrap.Clear(Color.FromArgb(125, 255, 255, 255))
                nGrap.DrawString(sText, sfont, Brushes.Black, 0, 0)
                nGrap.Flush()
                nGrap.Dispose()
                Dim oldPreview As Image = picviewer.Image
                picviewer.Image = nBMP
                If oldPreview IsNot Nothing AndAlso oldPreview IsNot main_bmp Then
                    oldPreview.Dispose()
                End If

                picviewer.Invalidate()

                g.Flush()
                g.Dispose()

            Else
                g.Dispose()
                main_bmp.Dispose()
                main_bmp = New Bitmap(picviewer.Width, picviewer.Height)
                Dim gEmpty As Graphics = Graphics.FromImage(main_bmp)
                gEmpty.Clear(Color.FromArgb(125, 255, 255, 255))

                Dim oldPreview As Image = picviewer.Image
                picviewer.Image = main_bmp
                If oldPreview IsNot Nothing AndAlso oldPreview IsNot main_bmp Then
                    oldPreview.Dispose()
                End If
                gEmpty.Flush()
                gEmpty.Dispose()
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub
    Private Sub btnsmallfont_Click(sender As Object, e As EventArgs) Handles btnsmallfont.Click
        Try
            btnbigfont.Enabled = True
            ' Steps down by 2 while the size is at least 6. Starting from 36 the sizes go 34, 32
            ' and so on down to 4, and the next click at 4 only disables the button.
            If sfont.Size >= 6 Then
                sfont = SignFont(fontcol(ifont), sfont.Size - 2, System.Drawing.FontStyle.Regular)
                CreatepicviewerImage()
            Else
                btnsmallfont.Enabled = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub

    Private Sub btnbigfont_Click(sender As Object, e As EventArgs) Handles btnbigfont.Click
        Try
            btnsmallfont.Enabled = True
            ' Steps up by 2 while the size is at most 44. From 44 it goes to 46, and the next
            ' click at 46 disables the button.
            If sfont.Size <= 44 Then
                sfont = SignFont(fontcol(ifont), sfont.Size + 2, System.Drawing.FontStyle.Regular)
                CreatepicviewerImage()
            Else
                btnbigfont.Enabled = False
            End If
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub

    Private Sub btnPrevStyle_Click(sender As Object, e As EventArgs) Handles btnPrevStyle.Click
        Try
            ' The decrement happens before the check, so reaching index 0 disables the button
            ' before it could go below 0.
            ifont = ifont - 1
            If ifont = 0 Then
                btnPrevStyle.Enabled = False
                btnNextStyle.Enabled = True
            Else
                btnPrevStyle.Enabled = True
                btnNextStyle.Enabled = True
            End If
            sfont = SignFont(fontcol(ifont), sfont.Size, System.Drawing.FontStyle.Regular)
            CreatepicviewerImage()
            setlblStyle()
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub
    Dim fontcol() As String
    Private Sub btnNextStyle_Click(sender As Object, e As EventArgs) Handles btnNextStyle.Click
        Try
            ' Stops at index 9, which setlblStyle shows as style 10 of 10.
            ifont = ifont + 1
            If ifont = 9 Then
                btnPrevStyle.Enabled = True
                btnNextStyle.Enabled = False
            Else
                btnPrevStyle.Enabled = True
                btnNextStyle.Enabled = True
            End If
            sfont = SignFont(fontcol(ifont), sfont.Size, System.Drawing.FontStyle.Regular)
            CreatepicviewerImage()
            setlblStyle()
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub

    Private Sub txtName_LostFocus(sender As Object, e As EventArgs) Handles txtName.LostFocus
        Try
            ' Re-syncs sText with the box, trimmed, so edits that raise no KeyPress, such as
            ' pasting, still reach the preview.
            sText = txtName.Text.Trim
            CreatepicviewerImage()
        Catch ex As Exception
            WriteLogError(LogLocation.sourceCode, ex)
        End Try
    End Sub
    ''' <summary>
    ''' The handwriting font of that name and size; when the embedded fonts are not there (their
    ''' resources are empty in this checkout) a serif italic of that size, so text signatures can still
    ''' be drawn and sized.
    ''' </summary>
    Private Function SignFont(ByVal fontname As String, ByVal Size As Single, ByVal style As System.Drawing.FontStyle) As Font
        Dim f As Font = CustomFont.GetInstance(fontname, Size, style)
        ' The fallback ignores the style argument but keeps the requested size.
        If f Is Nothing Then f = New Font(FontFamily.GenericSerif, Size, System.Drawing.FontStyle.Italic)
        Return f
    End Function
End Class
