' A field that can be placed, selected and dragged on a surface. Date, name, email, company and
' title fields use a single-line editor, "Text" fields use a multi-line memo, and "Sign" and
' "Initials" fields show an image. The control does not reposition itself: mouse handlers raise
' MoveControl, SIGNCONTROL_CLICK and closebtn_click tagged with MyID for the host to act on, while
' the flags set here record the drag and resize state. The IsSelected property controls the resize
' grip and which border PanelControl1 paints, and Zoomlevel scales the image field sizes.
Imports DevExpress.XtraEditors

Public Class SignatureControl
    Dim bmp As New Bitmap(100, 40)
    Dim _type As String
    Dim blnisSelected As Boolean

    Dim _myid As String

    Public Event closebtn_click(ByVal MyID As String)
    Public Event MoveControl(ByVal MYID As String, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event SIGNCONTROL_CLICK(ByVal MYID As String)

    Dim blnresize As Boolean = False
    Dim blnmove As Boolean = False
    Dim blnmousedown As Boolean = False
    Dim _zoomlevel As Double = 1

    Public Property Type_of() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
        End Set
    End Property

    Public Property Zoomlevel() As Double
        Get
            Return _zoomlevel
        End Get
        Set(ByVal value As Double)
            _zoomlevel = value
        End Set
    End Property

    Public Property Resize_me() As Boolean
        Get
            Return blnresize
        End Get
        Set(ByVal value As Boolean)
            blnresize = value
        End Set
    End Property

    Public Property Move_me() As Boolean
        Get
            Return blnmove
        End Get
        Set(ByVal value As Boolean)
            blnmove = value
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            Return blnisSelected
        End Get
        Set(ByVal value As Boolean)
            blnisSelected = value
            ' Deselecting clears both drag flags and hides the grip. Selecting shows the grip only
            ' for "Text" and "Sign"; for other types it is left as it was.
            If blnisSelected = False Then
                blnresize = False
                blnmove = False
                btnresize.Visible = False
            Else
                If _type = "Text" Or _type = "Sign" Then
                    btnresize.Visible = True
                End If
            End If

            ' Forces PanelControl1_Paint to run again so the border matches the new selection
            ' state.
            PanelControl1.Invalidate()
        End Set
    End Property

    Public Property MyID() As String
        Get
            Return _myid
        End Get
        Set(ByVal value As String)
            _myid = value
            ' Keeps the control's Name equal to its ID.
            Me.Name = value
        End Set
    End Property

    Public Sub New(txt As String, type As String)
        InitializeComponent()
        _type = type

        If type = "Date" Or type = "Name" Or type = "Email" Or type = "FName" Or type = "LName" Or type = "Comp" Or type = "Title" Then
            PictureEdit1.Visible = False
            TextEdit1.Visible = True
            MemoEdit1.Visible = False
            TextEdit1.Text = txt
            blnmove = True
            btnresize.Visible = False

            ' _zoomlevel still holds its field default of 1 here, so this constructor always uses
            ' 10-point text.
            TextEdit1.Font = New Font("Arial", CSng(10 * _zoomlevel))

            ' The bitmap serves only as a surface for MeasureString; it is disposed right after.
            Dim display As Bitmap = New Bitmap(250, 100)
            Dim g As Graphics = Graphics.FromImage(display)
            If Not txt.Trim = "" Then
                Using f As New Font("Arial", CSng(10 * _zoomlevel))
                    Dim sizestring As Object = g.MeasureString(txt, f)
                    ' sizestring is typed Object, so Width is late-bound and the Single result is
                    ' rounded to an Integer. For example, a measured 87.6 sets Width to 88. Text
                    ' that is blank after trimming keeps the designer width.
                    Me.Width = sizestring.Width
                End Using
            End If
            g.Dispose()
            display.Dispose()
            ' The 12 pixels of height leave room around the editor inside the bordered panel.
            Me.Height = TextEdit1.Height + 12

        ElseIf type = "Text" Then
            PictureEdit1.Visible = False
            TextEdit1.Visible = False
            MemoEdit1.Visible = True
            MemoEdit1.Text = txt
            blnmove = True
            btnresize.Visible = True

            TextEdit1.Font = New Font("Arial", CSng(10 * _zoomlevel))

            Dim display As Bitmap = New Bitmap(250, 100)
            Dim g As Graphics = Graphics.FromImage(display)
            If Not txt.Trim = "" Then
                Using f As New Font("Arial", CSng(10 * _zoomlevel))
                    Dim sizestring As Object = g.MeasureString(txt, f)
                    Me.Width = sizestring.Width
                End Using
            End If
            g.Dispose()
            display.Dispose()
            Me.Height = MemoEdit1.Height + 12
        End If

    End Sub

    Public Sub New(bmp As System.Drawing.Image, type As String, zoomlevel As Double)
        Dim s As String = ""
        InitializeComponent()

        _zoomlevel = zoomlevel
        _type = type

        PictureEdit1.Visible = True
        MemoEdit1.Visible = False
        TextEdit1.Visible = False

        If type = "Sign" Then
            blnmove = True
            ' The control is sized from the zoom and not from the image. At zoom 1.5 it becomes
            ' 162 by 108 times 48 scaled, that is 162 by 72; the picture editor shows the image
            ' inside that area.
            Me.Size = New Size(108 * _zoomlevel, 48 * _zoomlevel)

            ' The timestamp comes from the local clock; it reads "-1" if formatting fails.
            s = GetDateTimeFromServer()

            Dim h, w As Integer
            h = bmp.Height
            w = bmp.Width
            ' The footer is drawn on a copy of the same size, so the caller's image is left
            ' unchanged.
            Dim special As New Bitmap(w, h)
            Dim g As Graphics = Graphics.FromImage(special)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
            g.DrawImage(bmp, 0, 0, bmp.Width, bmp.Height)
            Dim brush As SolidBrush = New SolidBrush(Color.FromArgb(255, 166, 166, 166))
            Dim pen As Pen = New Pen(Color.FromArgb(255, 166, 166, 166))
            Dim br As SolidBrush = New SolidBrush(Color.FromArgb(255, 51, 51, 51))
            Dim br1 As SolidBrush = New SolidBrush(Color.FromArgb(255, 255, 51, 0))
            Dim fontX As New Font("Arial", 12, FontStyle.Bold)
            Dim font12 As New Font("Arial", 12)
            Dim font14 As New Font("Arial", 14)
            ' The footer rows are measured up from the bottom edge. For an image 150 pixels tall,
            ' the "X" is at y 106, the rule at 122, and the timestamp and caption at 128.
            g.DrawString("X", fontX, brush, New Point(0, h - 44))
            g.DrawLine(pen, 0, h - 28, w, h - 28)
            g.DrawString(s, font12, br, New Point(2, h - 22))
            Dim SizeF_part1 As Drawing.SizeF
            Dim SizeF_part2 As Drawing.SizeF
            SizeF_part1 = g.MeasureString("Paper", font14)
            SizeF_part2 = g.MeasureString("Safe", font14)
            ' The two-part caption is right-aligned. The second word ends 6 pixels from the right
            ' edge, the first word sits directly before it, and the dash sits 8 pixels before
            ' that.
            g.DrawString("-", font14, br, New Point(w - SizeF_part1.Width - SizeF_part2.Width - 8, h - 22))
            g.DrawString("Paper", font14, br1, New Point(w - SizeF_part1.Width - SizeF_part2.Width, h - 22))
            g.DrawString("Safe", font14, br, New Point(w - SizeF_part2.Width - 6, h - 22))
            fontX.Dispose()
            font12.Dispose()
            font14.Dispose()
            brush.Dispose()
            pen.Dispose()
            br.Dispose()
            br1.Dispose()
            g.Dispose()

            ' The composed bitmap is given to the editor and not disposed here, because the editor
            ' still uses it.
            PictureEdit1.Image = special
        ElseIf type = "Initials" Then
            blnmove = True
            Me.Size = New Size(48 * _zoomlevel, 48 * _zoomlevel)
            PictureEdit1.Image = bmp
            btnresize.Visible = False
            ' With a control only 48 wide, the close button is moved to x 35 so it stays visible.
            btnclose.Location = New Point(35, -2)

            Dim img As Bitmap = New Bitmap(100, 140)
            Dim g As Graphics = Graphics.FromImage(img)

            g.DrawImage(bmp, 0, 0, 100, 100)
            g.DrawLine(Pens.Gray, 0, 100, 100, 100)
        End If

    End Sub

    ''' <summary>
    ''' Called after Zoomlevel changes to resize image fields using the same formulas as the
    ''' constructor. Text fields keep their current size.
    ''' </summary>
    Public Function redrawcontrol()
        If _type = "Sign" Then
            Me.Size = New Size(108 * _zoomlevel, 48 * _zoomlevel)
            Me.Invalidate()

        ElseIf _type = "Initials" Then
            Me.Size = New Size(48 * _zoomlevel, 48 * _zoomlevel)
            Me.Invalidate()
        End If
    End Function

    Private Sub btnclose_Click(sender As Object, e As EventArgs) Handles btnclose.Click
        Try
            ' The control does not remove itself; the host handles the event using the ID.
            RaiseEvent closebtn_click(MyID)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all three editors, so a click on whichever one is visible selects the
    ''' field.
    ''' </summary>
    Private Sub PictureEdit1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseClick, TextEdit1.MouseClick, MemoEdit1.MouseClick
        Try
            IsSelected = True
            RaiseEvent SIGNCONTROL_CLICK(MyID)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PanelControl1_Paint(sender As Object, e As PaintEventArgs) Handles PanelControl1.Paint
        Try
            If blnisSelected = True Then
                ' Both branches turn off the panel's own border so that only the rectangle drawn
                ' here shows.
                PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                Dim p As New Pen(Color.FromArgb(255, 9, 154, 220), 3)
                Dim rect As PanelControl = sender
                ' Using Width - 2 and Height - 2 keeps the right and bottom edges of the rectangle
                ' inside the panel's visible area. A 3-pixel blue frame marks a selected field.
                e.Graphics.DrawRectangle(p, 0, 0, rect.Width - 2, rect.Height - 2)
                p.Dispose()
            Else
                PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                Dim rect As PanelControl = sender
                ' An unselected field gets a faint 1-pixel dotted outline, so it stays visible on
                ' the surface.
                Dim p As New Pen(Color.FromArgb(255, 204, 204, 204), 1)
                p.DashCap = Drawing2D.DashCap.Round
                p.DashStyle = Drawing2D.DashStyle.Dot
                e.Graphics.DrawRectangle(p, 0, 0, rect.Width - 2, rect.Height - 2)
                p.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PictureEdit1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseDown, TextEdit1.MouseDown, MemoEdit1.MouseDown
        Try
            IsSelected = True
            ' blnmousedown is what lets MouseMove raise drag events; MouseUp clears it.
            blnmousedown = True
            RaiseEvent SIGNCONTROL_CLICK(MyID)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub PictureEdit1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseMove, TextEdit1.MouseMove, MemoEdit1.MouseMove
        Try
            If blnmousedown = True Then
                blnmove = True
                ' The event arguments pass through unchanged, so their coordinates are relative to
                ' the editor that received the event, not to this control.
                RaiseEvent MoveControl(MyID, e)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PanelControl1 is also handled, so releasing the button over the border ends the drag as
    ''' well. Releasing also clears the blnmove flag that the constructors set.
    ''' </summary>
    Private Sub PictureEdit1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureEdit1.MouseUp, TextEdit1.MouseUp, MemoEdit1.MouseUp, PanelControl1.MouseUp
        Try
            If blnmove = True Then
                blnmove = False
            End If
            blnmousedown = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub TextEdit1_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles TextEdit1.EditValueChanging
        Try
            ' The measuring bitmap is scaled by the zoom, but only the font size affects the
            ' result.
            Using display As Bitmap = New Bitmap(Convert.ToInt32(250 * _zoomlevel), Convert.ToInt32(100 * _zoomlevel))
                Using g As Graphics = Graphics.FromImage(display)
                    ' NewValue is an Object, so Trim is late-bound. An empty or blank new value
                    ' keeps the current width, so clearing the text does not collapse the control.
                    If e.NewValue.Trim <> "" Then
                        Using f As New Font("Arial", CSng(10 * _zoomlevel))
                            Dim sizestring As Object = g.MeasureString(e.NewValue.Trim, f)
                            Me.Width = sizestring.Width
                        End Using
                    End If
                End Using
            End Using
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnresize_MouseHover(sender As Object, e As EventArgs) Handles btnresize.MouseHover
        ' The diagonal cursor is set on the whole control, not only on the grip.
        Me.Cursor = Cursors.SizeNWSE
    End Sub

    Private Sub btnresize_MouseDown(sender As Object, e As MouseEventArgs) Handles btnresize.MouseDown
        Try
            IsSelected = True
            ' Pressing the grip selects the field and raises the flag exposed by Resize_me.
            ' Resizing itself is not done in this control.
            blnresize = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Public Function GetDateTimeFromServer() As String
        Try
            Dim dtm As Date = System.DateTime.Now
            ' The short date and short time use the current culture's formats and are joined by a
            ' single space.
            Return dtm.ToShortDateString & " " & dtm.ToShortTimeString
        Catch ex As Exception
            Return "-1"
        End Try
    End Function


End Class
