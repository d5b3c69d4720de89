' Shows a picker dialog that renders the typed initials and full name in ten handwriting-style
' fonts and lets the user choose one row, whose images are exposed through imginitial and imgsign.
' Load builds a two-column DataTable of images, binds it to the grid and preselects row 0.
' CreatepicviewerImage draws the current text box text with whatever font is in the shared field
' sfont, so every caller assigns sfont just before calling it. The text-change handlers rebuild
' one column of images, a grid click moves the selection, and the unbound-column handler copies
' the selected row's images into the public fields.
Imports DVCommon
Public Class frmSelectSign
    ''' <summary>
    ''' Grid row handle of the selected row, kept so a click can repaint both the old and the new
    ''' row.
    ''' </summary>
    Dim PrevCheckedRow As Integer
    ''' <summary>
    ''' Row object of the selected row, compared by reference in the unbound-column handler.
    ''' </summary>
    Dim CheckedRow
    Public imgsign As System.Drawing.Image
    Public imginitial As System.Drawing.Image
    ''' <summary>
    ''' Parallel arrays indexed by table row: font name, initials size and signature size. They hold
    ''' eleven entries, but the loops only build and refresh ten rows.
    ''' </summary>
    Dim fontcol() As String
    Dim fontsizeini() As Single
    Dim fontsizesig() As Single
    ''' <summary>
    ''' Font state shared with CreatepicviewerImage, which reads its name and size and replaces it
    ''' with the size it ends up drawing at.
    ''' </summary>
    Dim sfont As System.Drawing.Font
    Dim myTable As New DataTable 'datatable to hold the data
    ''' <summary>
    ''' Scratch canvases that are disposed and recreated on each CreatepicviewerImage call.
    ''' </summary>
    Private main_bmp_initials As Bitmap
    Private main_bmp_signatures As Bitmap

    Private Sub frmSelectrSign_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            LoadApplicationIcon(Me)

            fontcol = {"ALWAYS  FOREVER", "DANIEL", "DARK ROAST", "DAWNING OF A NEW DAY", "JENNIFER LYNNE", "JEY", "MCKENNA", "PWSIGNATURETWO", "SIMPLY*GLAMOROUS", "SWEETLY BROKEN", "DUMMYJOY_LIKE_SUNSHINE"}
            fontsizeini = {48, 48, 48, 38, 48, 48, 48, 54, 48, 54, 48}
            fontsizesig = {38, 28, 38, 38, 38, 38, 38, 44, 38, 44, 38}
            ' This first font is replaced inside the loop before any image is drawn.
            sfont = CustomFont_selectSign.GetInstance(fontcol(0), 34, FontStyle.Regular)

            myTable.Columns.Add("Initials", Type.GetType("System.Object"))
            myTable.Columns.Add("Signature", Type.GetType("System.Object"))
            'loop to add data into the table
            For a As Integer = 1 To 10
                Dim myRow As DataRow = myTable.NewRow()
                ' Row a uses font a-1, with separate sizes for initials and signatures. For
                ' example, row 4 draws initials at 38 and signatures at 38, and
                ' CreatepicviewerImage then doubles both sizes.
                sfont = CustomFont_selectSign.GetInstance(fontcol(a - 1), fontsizeini(a - 1), FontStyle.Regular)
                myRow("Initials") = CreatepicviewerImage("Initials")
                sfont = CustomFont_selectSign.GetInstance(fontcol(a - 1), fontsizesig(a - 1), FontStyle.Regular)
                myRow("Signature") = CreatepicviewerImage("Signatures")
                myTable.Rows.Add(myRow)
            Next

            ' Column order here fixes the item(0)/item(1) indexes that the unbound-column handler
            ' reads.
            gdSelecSign.DataSource = myTable 'binding the table with grid control
            'Add two repository items and attach them to their corresponding columns, namely, Initials, Signature
            Dim RepItemImage_Initials As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            Dim RepItemImage_Signature As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
            gdSelecSign.RepositoryItems.Add(RepItemImage_Initials)
            gdSelecSign.RepositoryItems.Add(RepItemImage_Signature)

            gvSelectSign.Columns("Initials").ColumnEdit = RepItemImage_Initials
            gvSelectSign.Columns("Signature").ColumnEdit = RepItemImage_Signature
            gvSelectSign.Columns("Signature").Width = 225


            ' The image columns take no edits or focus, so selection is driven only by the click
            ' handler.
            gvSelectSign.Columns("Initials").OptionsColumn.AllowEdit = False
            gvSelectSign.Columns("Initials").OptionsColumn.AllowFocus = False
            gvSelectSign.Columns("Signature").OptionsColumn.AllowEdit = False
            gvSelectSign.Columns("Signature").OptionsColumn.AllowFocus = False

            ' Selection starts on row 0, matching CheckedRow below.
            PrevCheckedRow = 0

            RepItemImage_Initials.NullText = " "
            ' Squeeze leaves an image at its own size when it fits the cell and shrinks it
            ' proportionally when it does not.
            RepItemImage_Initials.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze

            RepItemImage_Signature.NullText = " "
            RepItemImage_Signature.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze

            CheckedRow = gvSelectSign.GetRow(0)
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds a font of the requested size from sfont's name, then measures the text box text
    ''' selected by strsign ("sign" or "init") and truncates the result to a whole-pixel Size. The
    ''' font and bitmap are local to this function, so the field sfont is untouched. If an exception
    ''' is caught, the function falls through and returns an empty Size, and that zero width ends
    ''' the caller's shrinking loop.
    ''' </summary>
    Private Function getcorrectfontsize(ByVal fontsz As Single, ByVal sfont As Font, ByVal txtsigntext As String, ByVal strsign As String) As Size
        Try
            If strsign = "sign" Then
                sfont = CustomFont_selectSign.GetInstance(sfont.Name, fontsz, FontStyle.Regular)
                Using text_image As New Bitmap(400, 164)
                    ' Create graphics object for measuring and drawing.
                    Using gr As Graphics = Graphics.FromImage(text_image)
                        gr.DrawString(txtSign.Text, sfont, Brushes.Black, 0, 0)
                        Return gr.MeasureString(txtSign.Text, sfont).ToSize
                    End Using
                End Using
            ElseIf strsign = "init" Then
                sfont = CustomFont_selectSign.GetInstance(sfont.Name, fontsz, FontStyle.Regular)
                Using text_image As New Bitmap(300, 300)
                    ' Create graphics object for measuring and drawing.
                    Using gr As Graphics = Graphics.FromImage(text_image)
                        gr.DrawString(txtInitials.Text, sfont, Brushes.Black, 0, 0)
                        Return gr.MeasureString(txtInitials.Text, sfont).ToSize
                    End Using
                End Using
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns a new bitmap for "Initials" or "Signatures". With text present, the font size starts
    ''' at double sfont's size and drops by 2 until the measured width is under the limit (208 for
    ''' initials, 520 for signatures). The bitmap is then cropped to the text size. For example, a
    ''' signature at size 38 is first measured at 76. If that measures 600 wide, sizes 74, 72 and so
    ''' on are tried until one measures below 520. Any other type value, or a caught exception,
    ''' returns Nothing.
    ''' </summary>
    Private Function CreatepicviewerImage(ByVal type As Object) As Bitmap
        Try
            If type = "Initials" Then

                If main_bmp_initials IsNot Nothing Then main_bmp_initials.Dispose()
                main_bmp_initials = New Bitmap(300, 300)
                Dim gr As Graphics = Graphics.FromImage(main_bmp_initials)
                gr.Clear(Color.FromArgb(0, 255, 255, 255))
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                gr.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                If txtInitials.Text <> "" Then

                    ' Doubling compounds on the shared font, so sfont must be reassigned before
                    ' every call, as the load loop and the change handlers do.
                    sfont = CustomFont_selectSign.GetInstance(sfont.Name, sfont.Size * 2, FontStyle.Regular)
                    ' Measure the text.
                    gr.DrawString(txtInitials.Text, sfont, Brushes.Black, 0, 0)

                    Dim text_size As SizeF = gr.MeasureString(txtInitials.Text, sfont)
                    Dim fontsz As Single = sfont.Size
                    ' Each step measures again through getcorrectfontsize at a fresh size; drawing
                    ' onto gr here has no effect on the returned image.
                    While (text_size.Width >= 208)
                        fontsz -= 2
                        text_size = getcorrectfontsize(fontsz, sfont, txtInitials.Text, "init")
                    End While
                    ' If the loop never ran, fontsz is still the doubled size, so this recreates
                    ' the same font; sfont keeps this size after the call.
                    sfont = CustomFont_selectSign.GetInstance(sfont.Name, fontsz, FontStyle.Regular)
                    ' The padding of 2 pixels keeps antialiased glyph edges from being clipped.
                    ' The result holds only the text on a transparent background.
                    Dim text_image As New Bitmap(CInt(text_size.Width + 2), CInt(text_size.Height + 2))
                    ' Create graphics object for measuring and drawing.
                    Dim gr2 As Graphics = Graphics.FromImage(text_image)
                    gr2.Clear(Color.FromArgb(0, 255, 255, 255))
                    gr2.DrawString(txtInitials.Text, sfont, Brushes.Black, 0, 0)
                    gr2.Flush()
                    gr2.Dispose()
                    gr.Flush()
                    gr.Dispose()
                    Return text_image
                Else
                    ' With no text, a copy of the field bitmap is returned with a faint background and
                    ' the placeholder word instead of a cropped text image (the next call disposes the
                    ' field's bitmap while a grid row still shows what this one returned).
                    gr.Clear(Color.FromArgb(50, 255, 255, 255))
                    gr.DrawString("Initials", sfont, Brushes.Black, 0, 0)
                    gr.Flush()
                    gr.Dispose()
                    Return New Bitmap(main_bmp_initials)
                End If
            ElseIf type = "Signatures" Then
                If main_bmp_signatures IsNot Nothing Then main_bmp_signatures.Dispose()
                ' The canvas width matches the 520-pixel width limit used below.
                main_bmp_signatures = New Bitmap(520, 208)
                Dim gr As Graphics = Graphics.FromImage(main_bmp_signatures)
                gr.Clear(Color.FromArgb(0, 255, 255, 255))
                gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                gr.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                gr.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                If txtSign.Text <> "" Then
                    sfont = CustomFont_selectSign.GetInstance(sfont.Name, sfont.Size * 2, FontStyle.Regular)
                    ' Measure the text.
                    gr.DrawString(txtSign.Text, sfont, Brushes.Black, 0, 0)
                    Dim text_size As SizeF = gr.MeasureString(txtSign.Text, sfont)
                    Dim fontsz As Single = sfont.Size
                    While (text_size.Width >= 520)
                        fontsz -= 2
                        text_size = getcorrectfontsize(fontsz, sfont, txtSign.Text, "sign")
                    End While
                    sfont = CustomFont_selectSign.GetInstance(sfont.Name, fontsz, FontStyle.Regular)

                    ' The signature image gets 5 pixels of extra width against 2 for initials.
                    Dim text_image As New Bitmap(CInt(text_size.Width + 5), CInt(text_size.Height + 2))
                    ' Create graphics object for measuring and drawing.
                    Dim gr2 As Graphics = Graphics.FromImage(text_image)
                    gr2.Clear(Color.FromArgb(0, 255, 255, 255))
                    gr2.DrawString(txtSign.Text, sfont, Brushes.Black, 0, 0)
                    gr2.Flush()
                    gr2.Dispose()
                    gr.Flush()
                    gr.Dispose()
                    Return text_image

                Else
                    ' Same placeholder path as the initials branch: the scratch canvas is given a
                    ' faint background and the placeholder word, and a copy is returned.
                    gr.Clear(Color.FromArgb(50, 255, 255, 255))
                    gr.DrawString("Signature", sfont, Brushes.Black, 0, 0)
                    gr.Flush()
                    gr.Dispose()
                    Return New Bitmap(main_bmp_signatures)
                End If
            End If
        Catch ex As Exception
            WriteLogError(ModMain.LogLocation.Client, ex)
        End Try
    End Function

    ''' <summary>
    ''' The mouse's screen position is converted to grid client coordinates for hit testing. Only
    ''' clicks in a row cell of a different row change the selection. Both the old and the new row
    ''' are refreshed, so the unbound check column is queried again for each.
    ''' </summary>
    Private Sub gvSelectSign_Click(sender As Object, e As EventArgs) Handles gvSelectSign.Click
        Try
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim info = View.CalcHitInfo(View.GridControl.PointToClient(MousePosition))
            If info.InRowCell Then
                If info.RowHandle <> PrevCheckedRow Then
                    CheckedRow = View.GetRow(info.RowHandle)
                    View.RefreshRow(PrevCheckedRow)
                    PrevCheckedRow = info.RowHandle
                    View.RefreshRow(PrevCheckedRow)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Supplies the value of the unbound column "UnboundChecked": True only for the row that is the
    ''' same object as CheckedRow. Whenever the grid asks about the selected row, its images are
    ''' copied into the public fields, and that is how a new selection reaches the caller.
    ''' </summary>
    Private Sub gvSelectSign_CustomUnboundColumnData(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs) Handles gvSelectSign.CustomUnboundColumnData
        Try
            If e.Column.FieldName = "UnboundChecked" Then
                If e.IsGetData Then
                    e.Value = (e.Row Is CheckedRow)
                End If
                If e.Row Is CheckedRow Then
                    ' item(1) is the Signature column and item(0) is Initials, following the order
                    ' the columns were added at load.
                    imgsign = CType(e.Row.item(1), System.Drawing.Image)
                    imginitial = CType(e.Row.item(0), System.Drawing.Image)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Redraws the signature image in all ten rows whenever the name text changes. Text that is
    ''' empty or only whitespace leaves the current images in place. The null check skips events
    ''' raised before Load has filled the font arrays.
    ''' </summary>
    Private Sub txtSign_EditValueChanged(sender As Object, e As EventArgs) Handles txtSign.EditValueChanged
        Try
            If txtSign.Text.Trim <> "" Then
                If fontcol IsNot Nothing Then
                    For a As Integer = 0 To 9
                        sfont = CustomFont_selectSign.GetInstance(fontcol(a), fontsizesig(a), FontStyle.Regular)
                        Dim oldImg As Object = myTable.Rows(a)("Signature")
                        myTable.Rows(a)("Signature") = CreatepicviewerImage("Signatures")
                        ' If the replaced image was the one already handed out in imgsign, the
                        ' field is moved to the new image before the old one is disposed.
                        If oldImg Is imgsign Then imgsign = TryCast(myTable.Rows(a)("Signature"), System.Drawing.Image)
                        If TypeOf oldImg Is IDisposable Then DirectCast(oldImg, IDisposable).Dispose()
                    Next
                    ' Commits the cell assignments so the table keeps no pending row changes, and
                    ' the repaint shows the new images.
                    DirectCast(gdSelecSign.DataSource, DataTable).AcceptChanges()
                    gdSelecSign.Invalidate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub txtSign_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles txtSign.EditValueChanging
    End Sub

    ''' <summary>
    ''' Restores the grey italic placeholder word when a box is left empty. Setting the text raises
    ''' EditValueChanged, so the placeholder word itself is then rendered into the image column.
    ''' </summary>
    Private Sub txtInitials_Leave(sender As Object, e As EventArgs) Handles txtInitials.Leave, txtSign.Leave
        Try
            Dim ctr As DevExpress.XtraEditors.TextEdit
            ctr = CType(sender, DevExpress.XtraEditors.TextEdit)
            If ctr.Text.Trim = "" Then
                ctr.Font = New Font("Verdana", 8.25!, FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
                ctr.ForeColor = Color.LightGray
                If ctr Is txtInitials Then
                    ctr.Text = "Initials"
                ElseIf ctr Is txtSign Then
                    ctr.Text = "Signature"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub


    Private Sub txtInitials_Enter(sender As Object, e As EventArgs) Handles txtInitials.Enter, txtSign.Enter
        Try
            Dim ctr As DevExpress.XtraEditors.TextEdit
            ctr = CType(sender, DevExpress.XtraEditors.TextEdit)
            ' Only the box's own placeholder word is cleared. Clearing it raises EditValueChanged
            ' with empty text, and that handler ignores it, so the images stay as they were.
            If (ctr Is txtInitials And ctr.Text = "Initials") Or (ctr Is txtSign And ctr.Text = "Signature") Then
                ctr.Text = ""
                ctr.Font = New Font("Verdana", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Dim objskin As DevExpress.Skins.Skin
                objskin = DevExpress.Skins.CommonSkins.GetSkin(objMain.repmruSearch.LookAndFeel)
                ' The text colour is taken from the skin of a control on objMain, so typed text
                ' matches the current theme.
                ctr.ForeColor = setskincolor(objskin)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    Private Sub txtInitials_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles txtInitials.EditValueChanging

    End Sub

    ''' <summary>
    ''' Treats the placeholder words the same as empty text and checks initials before the name.
    ''' Setting DialogResult closes a dialog shown with ShowDialog, and the caller then reads
    ''' imginitial and imgsign.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If txtInitials.Text = "Initials" Or txtInitials.Text = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, "Please enter initials", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtInitials.Focus()
                Exit Sub
            ElseIf txtSign.Text = "Signature" Or txtSign.Text = "" Then
                DevExpress.XtraEditors.XtraMessageBox.Show(Me, "Please enter full name", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtSign.Focus()
                Exit Sub
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the signature handler for the Initials column. Here every row uses a fixed size of
    ''' 42, which CreatepicviewerImage doubles to 84, instead of the fontsizeini values used at
    ''' load.
    ''' </summary>
    Private Sub txtInitials_EditValueChanged(sender As Object, e As EventArgs) Handles txtInitials.EditValueChanged
        Try
            If txtInitials.Text.Trim <> "" Then
                If fontcol IsNot Nothing Then
                    For a As Integer = 0 To 9
                        sfont = CustomFont_selectSign.GetInstance(fontcol(a), 42, FontStyle.Regular)
                        Dim oldImg As Object = myTable.Rows(a)("Initials")
                        myTable.Rows(a)("Initials") = CreatepicviewerImage("Initials")
                        ' Keeps imginitial pointing at a live image when the selected row's old
                        ' initials image is about to be disposed.
                        If oldImg Is imginitial Then imginitial = TryCast(myTable.Rows(a)("Initials"), System.Drawing.Image)
                        If TypeOf oldImg Is IDisposable Then DirectCast(oldImg, IDisposable).Dispose()
                    Next
                    DirectCast(gdSelecSign.DataSource, DataTable).AcceptChanges()
                    gdSelecSign.Invalidate()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then
                MessageBox.Show(ex.ToString())
            End If
        End Try

    End Sub
End Class
